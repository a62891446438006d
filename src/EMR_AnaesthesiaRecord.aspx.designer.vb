Option Strict On
Option Explicit On


Partial Public Class EMR_AnaesthesiaRecord

    '''<summary>
    '''ScriptManager1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ScriptManager1 As Global.System.Web.UI.ScriptManager

    '''<summary>
    '''updateProgress1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents updateProgress1 As Global.System.Web.UI.UpdateProgress

    '''<summary>
    '''IPDateSelDiv control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents IPDateSelDiv As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''hidDeptCode control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hidDeptCode As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hdnChanged control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hdnChanged As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hidSurgenCode control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hidSurgenCode As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hidAssistantsCode control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hidAssistantsCode As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hidTechniqueCode control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hidTechniqueCode As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hidMedicationCode control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hidMedicationCode As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hidAnaesthasiologistCode control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hidAnaesthasiologistCode As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hidAnaesthasiaCode control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hidAnaesthasiaCode As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hidIvAccessCode control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hidIvAccessCode As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hidImplantsCode control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hidImplantsCode As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hidWoundCode control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hidWoundCode As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''btnotcode control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnotcode As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''hidPreparedByCode control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hidPreparedByCode As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hidSurCode control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hidSurCode As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hidNurCode control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hidNurCode As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hidBloodGroup control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hidBloodGroup As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hidProcedureCOde control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hidProcedureCOde As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hdnScrollTop control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hdnScrollTop As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''lblTitle control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents lblTitle As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''hidCode control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hidCode As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hdnMinitorSlno control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hdnMinitorSlno As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''hdnNew control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents hdnNew As Global.System.Web.UI.HtmlControls.HtmlInputHidden

    '''<summary>
    '''txtDate control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtDate As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''ddlORNo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddlORNo As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''txtNPOStatus control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtNPOStatus As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''ddlPhysical control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddlPhysical As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''TxtSurgeon control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtSurgeon As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''BtnSurgeon control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents BtnSurgeon As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''DivSurgeonsDet control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DivSurgeonsDet As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''rptSurgeon control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents rptSurgeon As Global.System.Web.UI.WebControls.Repeater

    '''<summary>
    '''TxtAnaesthasia control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtAnaesthasia As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''BtnAnaesthasia control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents BtnAnaesthasia As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''RptAnaesthasia control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents RptAnaesthasia As Global.System.Web.UI.WebControls.Repeater

    '''<summary>
    '''txtNameofProcedure control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtNameofProcedure As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''BtnNameofProcd control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents BtnNameofProcd As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''rptProcedure control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents rptProcedure As Global.System.Web.UI.WebControls.Repeater

    '''<summary>
    '''TxtAssistants control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtAssistants As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''BtnAssistants control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents BtnAssistants As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''DivAnesthetistDet control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DivAnesthetistDet As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''RptAssistants control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents RptAssistants As Global.System.Web.UI.WebControls.Repeater

    '''<summary>
    '''TxtImplants control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtImplants As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''TxtSize control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents TxtSize As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''BtnImplants control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents BtnImplants As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''RptImplants control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents RptImplants As Global.System.Web.UI.WebControls.Repeater

    '''<summary>
    '''txtLaryngoscopy control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtLaryngoscopy As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''txtPack control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtPack As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''DivAirwayDet control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DivAirwayDet As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''txtTechnique control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtTechnique As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''txtMedication control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtMedication As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''btnRegional control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnRegional As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''rptRegional control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents rptRegional As Global.System.Web.UI.WebControls.Repeater

    '''<summary>
    '''txtRegionalDetails control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtRegionalDetails As Global.System.Web.UI.HtmlControls.HtmlTextArea

    '''<summary>
    '''DivRegionalAnaesthesiaDet control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DivRegionalAnaesthesiaDet As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''txtIVAccess control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtIVAccess As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''btnIVAccess control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents btnIVAccess As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''DivIVAccessDet control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DivIVAccessDet As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''rptIVAccess control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents rptIVAccess As Global.System.Web.UI.WebControls.Repeater

    '''<summary>
    '''txtEstimated control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtEstimated As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''ddlEstimated control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddlEstimated As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''txtDurationSurgery control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtDurationSurgery As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''ddlDurationSurgery control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddlDurationSurgery As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''txtDurationAnaesthesia control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtDurationAnaesthesia As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''ddlDurationAnaesthesia control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ddlDurationAnaesthesia As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''txtIntraoperative control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtIntraoperative As Global.System.Web.UI.HtmlControls.HtmlTextArea

    '''<summary>
    '''DivIntraoperativeDet control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DivIntraoperativeDet As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''txtoldMedication control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtoldMedication As Global.System.Web.UI.HtmlControls.HtmlTextArea

    '''<summary>
    '''divOldMedicationDet control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents divOldMedicationDet As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''txtInvestigations control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtInvestigations As Global.System.Web.UI.HtmlControls.HtmlTextArea

    '''<summary>
    '''DivIntraoperativeInvestigationsDet control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DivIntraoperativeInvestigationsDet As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''txtSpecialInstructions control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtSpecialInstructions As Global.System.Web.UI.HtmlControls.HtmlTextArea

    '''<summary>
    '''DivSpecialInstructionsDet control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DivSpecialInstructionsDet As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''txtTimeFrom control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtTimeFrom As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''txtTimeTo control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtTimeTo As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''txtPremedication control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtPremedication As Global.System.Web.UI.HtmlControls.HtmlTextArea

    '''<summary>
    '''optIncision control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents optIncision As Global.System.Web.UI.HtmlControls.HtmlInputRadioButton

    '''<summary>
    '''optCLOSURE control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents optCLOSURE As Global.System.Web.UI.HtmlControls.HtmlInputRadioButton

    '''<summary>
    '''chkECG control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkECG As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''chkNIBP control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkNIBP As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''chkARTBP control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkARTBP As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''chkPULSE control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkPULSE As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''chkPNS control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents chkPNS As Global.System.Web.UI.HtmlControls.HtmlInputCheckBox

    '''<summary>
    '''txtVentilator control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtVentilator As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''txtTidalVolume control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtTidalVolume As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''txtFrequency control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtFrequency As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''txtPosition control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtPosition As Global.System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''txtFluids control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtFluids As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''txtUrine control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtUrine As Global.System.Web.UI.HtmlControls.HtmlInputText

    '''<summary>
    '''txtTorniquet control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents txtTorniquet As Global.System.Web.UI.HtmlControls.HtmlTextArea

    '''<summary>
    '''DivMonitoringDDet control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DivMonitoringDDet As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''DivPrevMonitorDet control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DivPrevMonitorDet As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''UpdatePanel1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents UpdatePanel1 As Global.System.Web.UI.UpdatePanel

    '''<summary>
    '''BtnNew control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents BtnNew As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''BtnSave control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents BtnSave As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''BtnDelete control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents BtnDelete As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''BtnPreview control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents BtnPreview As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''BtnCancel control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents BtnCancel As Global.System.Web.UI.HtmlControls.HtmlInputButton

    '''<summary>
    '''UpdatePanel6 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents UpdatePanel6 As Global.System.Web.UI.UpdatePanel

    '''<summary>
    '''form1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''Profile property.
    '''</summary>
    '''<remarks>
    '''Auto-generated property.
    '''</remarks>
    Protected ReadOnly Property Profile() As Global.System.Web.Profile.DefaultProfile
        Get
            Return CType(Me.Context.Profile, Global.System.Web.Profile.DefaultProfile)
        End Get
    End Property

    '''<summary>
    '''ApplicationInstance property.
    '''</summary>
    '''<remarks>
    '''Auto-generated property.
    '''</remarks>
    Protected Shadows ReadOnly Property ApplicationInstance() As Global.ASP.global_asax
        Get
            Return CType(Me.Context.ApplicationInstance, Global.ASP.global_asax)
        End Get
    End Property
End Class
