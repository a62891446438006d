<%@ Page Language="VB" AutoEventWireup="false" CodeBehind="AnaesthesiaRecord.aspx.vb"
    Inherits="EMR_AnaesthesiaRecord" %>

<!DOCTYPE html>
<html>
<head id="head" runat="server">
    <meta http-equiv="Content-Type" content="text/html; charset=utf-8" />
    <title>Anaesthesia Record</title>
    <link rel="stylesheet" href="../jqueryui/css/cupertino/jquery-ui-1.10.0.custom.css" />
    <link rel="stylesheet" href="../css/EMRStyle.css" type="text/css" />
    <link rel="stylesheet" href="../css/EMRPatientRecord.css" type="text/css" />
    <link href="../jqueryui/css/cupertino/jquery-ui-1.10.0.custom.min.css" rel="stylesheet"
        type="text/css" />
    <link href="../CSS/jquery.datetimepicker.css" rel="stylesheet" type="text/css" />
    <script src="../Scripts/jquery-1.10.2.min.js" type="text/javascript"></script>
    <script src="../Scripts/EMR.js" type="text/javascript"></script>

    <script type="text/javascript">
        $(document).ready(function () {
            $('#txtTimeFrom').val('<%=System.DateTime.Now.ToString("hh:mm:ss tt", System.Globalization.CultureInfo.InvariantCulture)%>');
                $('#txtTimeTo').val('<%=System.DateTime.Now.ToString("hh:mm:ss tt", System.Globalization.CultureInfo.InvariantCulture)%>');
            $("#ddlORNo").change(function () {
                $("#" + fn + "").val($(this).find('option:selected').text());
            });
            var url = "";
            if ('<%=Request("OPIP")%>' == "OP") {
                    url = "../EMR/VitalsNew.aspx?Pt_No=" + '<%=Request("Pt_No")%>' + "&PtNo=" + '<%=Request("PtNo")%>' + "&VisitNo=" + '<%=Request("VisitNo")%>' + "&DoCode=" + '<%=Request("DoCode")%>' + "&VisitDate=" + '<%=Request("VisitDate")%>' + "&OPIP=OP&Popup=Y";
                } else {
                    url = "../NS/VitalsNsNew.aspx?Pt_No=" + '<%=Request("Pt_No")%>' + "&IpNo=" + '<%=Request("IpNo")%>' + "&DoCode=" + '<%=Request("DoCode")%>' + "&AdmitDate=" + '<%=Request("AdmitDate")%>' + "&PtNo=" + '<%=Request("PT_NO")%>' + "&DoCode=" + '<%=Request("DoCode")%>' + "&Popup=Y&VisitNo=" + '<%=Request("VisitNo")%>' + '&OPIP=' + '<%=Request("OPIP")%>' + "&IPno=" + '<%=Request("IPno")%>' + "&AnCode=" + $("#hidCode").val() + '&VisitDate=' + '<%=Request("VisitDate")%>';
            }
            $('#btnPrev1').click(function () {
                if (url != "") {
                    openWin(url, "Dialog", 1000, 680, "Y");
                }
            });
            $(document).on("change keydown", "#TxtSurgeon", function () {
                var strsurgeon = $(this).val();
                var strarray = strsurgeon.split("~");
                if (strarray.length > 1) {
                    $("#hidSurgenCode").val(strarray[1]);
                }
            });
            $(document).on("change keydown", "#TxtAnaesthasia", function () {
                var strAnaesthasia = $(this).val();
                var strarray = strAnaesthasia.split("~");
                if (strarray.length > 1) {
                    $("#hidAnaesthasiaCode").val(strarray[1]);
                }
            });
            $(document).on("change keydown", "#TxtAssistants", function () {
                var strAssitants = $(this).val();
                var strarray = strAssitants.split("~");
                if (strarray.length > 1) {
                    $("#hidAssistantsCode").val(strarray[1]);
                }
            });
            $(document).on("change keydown", "#txtTechnique", function () {
                var strTechnique = $(this).val();
                var strarray = strTechnique.split("~");
                if (strarray.length > 1) {
                    $("#hidTechniqueCode").val(strarray[1]);
                }
            });
            $(document).on("change keydown", "#txtMedication", function () {
                var strMedication = $(this).val();
                var strarray = strMedication.split("~");
                if (strarray.length > 1) {
                    $("#hidMedicationCode").val(strarray[1]);
                }
            });
            $("#ddlAnesthetistType").bind("change keydown", function () {
                var strAnaesthasiologist = $(this).val();
                var strarray = strAnaesthasiologist.split("~");
                if (strarray.length > 1) {
                    $("#hidAnaesthasiologistCode").val(strarray[1]);
                }
            });
            $(document).on("change keydown", "#txtIVAccess", function () {
                var strIVAccess = $(this).val();
                var strarray = strIVAccess.split("~");
                if (strarray.length > 1) {
                    $("#hidIvAccessCode").val(strarray[1]);
                }
            });
            $(document).on("change keydown", "#TxtImplants", function () {
                var strImplants = $(this).val();
                var strarray = strImplants.split("~");
                if (strarray.length > 1) {
                    $("#hidImplantsCode").val(strarray[1]);
                }
            });
            $(document).on("change keydown", "#txtNameofProcedure", function () {
                var strProcedure = $(this).val();
                var strarray = strProcedure.split("~");
                if (strarray.length > 1) {
                    $("#hidProcedureCOde").val(strarray[1]);
                }
            });
            $(document).on("click", "#BtnPreview", function () {
                if ($("#hidCode").val() != "")
                    openWin('../EMR/AnaesthesiaRecordPreview.aspx?AnCode=' + $("#hidCode").val() + '&AllDoctor=<%=Request("AllDoctor")%>', "Dialog", 1000, 600, "Y");
                else
                    jAlert("Enter an Anaesthesia Details to Preview");
            });
            $("input,select").bind("focus click keydown select", function () {
                sCurId = $(this).attr("id");
            });
            $(document).on('keyup', "input,select", function () {
                $('#divHelp').hide();
                if ($(this).hasClass("Mandatory") == false) {
                    var sCurWord = $("#" + $(this).attr("id") + "").val();
                    if (sCurWord.length >= 2) {
                        if ($(this).attr("id") == "TxtAssistants") {
                            RequestUrl = "../AjaxRequest.aspx?ReqType=EMR_Anaesthasia&Word=" + escape(sCurWord) + "&ctrlId=" + $(this).attr("id") + "&DoCode=" + '<%=Request("DoCode")%>';
                        }
                        else if ($(this).attr("id") == "txtNameofProcedure") {
                            RequestUrl = "../AjaxRequest.aspx?ReqType=EMR_Anaesthasia&Word=" + escape(sCurWord) + "&ctrlId=" + $(this).attr("id") + "&DoCode=" + '<%=Request("DoCode")%>';
                        }
                        else if ($(this).attr("id") == "TxtAnaesthasia") {
                            RequestUrl = "../AjaxRequest.aspx?ReqType=EMR_Anaesthasia&Word=" + escape(sCurWord) + "&ctrlId=" + $(this).attr("id") + "&DoCode=" + '<%=Request("DoCode")%>';
                        }
                        else if ($(this).attr("id") == "TxtImplants") {
                            RequestUrl = "../AjaxRequest.aspx?ReqType=EMR_Anaesthasia&Word=" + escape(sCurWord) + "&ctrlId=" + $(this).attr("id") + "&DoCode=" + '<%=Request("DoCode")%>' + "&TblFrom=" + '<%=Request("TBLMEDI")%>';
                            }
                            else {
                                RequestUrl = "../AjaxRequest.aspx?ReqType=EMR_Anaesthasia&Word=" + escape(sCurWord) + "&ctrlId=" + $(this).attr("id") + "&TblFrom=" + '<%=Request("TBLMEDI")%>';
                        }
                        showHelpWord(RequestUrl, this);
                    }
                }
            });
            $(document).on("click", "#BtnEdit", function () {
                $('Select,textarea,input').removeAttr('disabled');
                $('#BtnNew,#BtnEdit,#BtnPreview,#BtnDelete').attr('disabled', 'disabled');
                $('#hdnNew').val('E');
            });
            $(document).on("click", "#BtnDelete", function () {
                var anCode = $("#hidCode").val();
                if (anCode == "" || anCode == "0") {
                    jAlert("No Anaesthesia Record to Delete");
                } else if (confirm("Delete this Anaesthesia Record?")) {
                    PageMethod("DeleteAnesthesiaRecord", { AnCode: anCode }, function () {
                        window.location.href = window.location.href;
                    });
                }
            });
            $(document).on("click", "#IPDateSelDiv li", function () {
                $("#hidCode").val($(this).attr("data-OTCode"));
                __doPostBack('BtnCancel', '');
            });
            $(document).on("click", "#btnCloseIPAdmission", function () {
                $("#IPDateSelDiv").hide();
            });
            $(document).on("click", "#imgMenuSelector", function () {
                $("#IPDateSelDiv").show();
            });
            $(document).on("click", "#btnMonitor", function () {
                var paramData = { AN_CODE: $("#hidCode").val(), Slno: $("#hdnMinitorSlno").val() };
                if (paramData.AN_CODE == "" || paramData.AN_CODE == "0") {
                    ShowError('Warning', 'Save the Anaesthesia Record first.');
                    return;
                }
                $.each(MonitorFields, function (key, id) { paramData[key] = $("#" + id).val(); });
                $.each(MonitorChecks, function (key, id) { paramData[key] = $("#" + id).is(":checked") ? "Y" : "N"; });
                PageMethod("SaveMonitoring", paramData, function (slno) {
                    if (slno == "" || slno == "0") {
                        ShowError('Error', 'Failed to Save.');
                        return;
                    }
                    ShowError('Info', 'Data Saved Successfully');
                    $("#hdnMinitorSlno").val("");
                    LoadMonitorList();
                    $("#DivMonitoringDDet input[type=checkbox], #DivMonitoringDDet input[type=radio]").prop("checked", false);
                    $("#DivMonitoringDDet .ClsText, #txtTorniquet, #txtPremedication").val("");
                });
            });
            $(document).on("click", "#DivPrevMonitorDet li", function () {
                PageMethod("GetMonitoring", { AN_CODE: $("#hidCode").val(), Slno: $(this).attr("data-MonitorSlno") }, function (entry) {
                    $.each(MonitorFields, function (key, id) { $("#" + id).val(entry[key]); });
                    $.each(MonitorChecks, function (key, id) { $("#" + id).prop("checked", entry[key] == "Y"); });
                    $("#hdnMinitorSlno").val(entry.Slno);
                    LoadMonitorList();
                });
            });
            LoadMonitorList();
            Sys.WebForms.PageRequestManager.getInstance().add_endRequest(function () {
                $("#hdnMinitorSlno").val("");
                LoadMonitorList();
            });
        });
        var MonitorFields = { TimeFrom: "txtTimeFrom", TimeTo: "txtTimeTo", Medication: "txtPremedication", VENTILATOR: "txtVentilator",
            TIDALVOLUME: "txtTidalVolume", URINE: "txtUrine", FREQUENCY: "txtFrequency", PO_CODE: "txtPosition", FLUIDS: "txtFluids", TORNIQUET: "txtTorniquet" };
        var MonitorChecks = { INCISION: "optIncision", CLOSURE: "optCLOSURE", ECG: "chkECG", NIBP: "chkNIBP", ARTBP: "chkARTBP", PULSE: "chkPULSE", PNS: "chkPNS" };
        function PageMethod(name, paramData, success) {
            $.ajax({ type: "POST", url: "AnaesthesiaRecord.aspx/" + name, contentType: "application/json; charset=utf-8", dataType: "json",
                data: JSON.stringify({ paramData: paramData }), success: function (result) { success(result.d); } });
        }
        function LoadMonitorList() {
            var anCode = $("#hidCode").val();
            if (anCode == "" || anCode == "0") {
                $("#DivPrevMonitorDet").html("");
                return;
            }
            PageMethod("LoadPreviousMonitorData", { AnCode: anCode, Slno: $("#hdnMinitorSlno").val() }, function (html) {
                $("#DivPrevMonitorDet").html(html);
            });
        }
        
    </script>

</head>
<body>
    <form id="form1" runat="server">
    <asp:ScriptManager ID="ScriptManager1" runat="server">
    </asp:ScriptManager>
    <asp:UpdateProgress ID="updateProgress1" runat="server">
        <ProgressTemplate>
            <div class="divLoadStatus" style="top: 40px">
                Working...Please Wait...
            </div>
        </ProgressTemplate>
    </asp:UpdateProgress>
    <div id="IPDateSelDiv" runat="server">
        </div>
    <input type="hidden" id="hidDeptCode" runat="server" />
    <input type="hidden" id="hdnChanged" runat="server" />
    <input type="hidden" id="hidSurgenCode" runat="server" />
    <input type="hidden" id="hidAssistantsCode" runat="server" />
    <input type="hidden" id="hidTechniqueCode" runat="server" />
    <input type="hidden" id="hidMedicationCode" runat="server" />
    <input type="hidden" id="hidAnaesthasiologistCode" runat="server" />
    <input type="hidden" id="hidAnaesthasiaCode" runat="server" />
    <input type="hidden" id="hidIvAccessCode" runat="server" />
    <input type="hidden" id="hidImplantsCode" runat="server" />
    <input type="hidden" id="hidWoundCode" runat="server" />
    <input type="button" id="btnotcode" style="display: none;" runat="server" />
    <input type="hidden" id="hidPreparedByCode" runat="server" />
    <input type="hidden" id="hidSurCode" runat="server" />
    <input type="hidden" id="hidNurCode" runat="server" />
    <input type="hidden" id="hidBloodGroup" runat="server" />
    <input type="hidden" id="hidProcedureCOde" runat="server" />
    <input type="hidden" id="hdnScrollTop" runat="server" />
    <div id="SummaryDiv" style="width: 100%; padding: 3px !important; box-sizing: border-box;
        overflow: auto;">
        <div class="TitleDisplay">
            <img id="imgMenuSelector" src="../Img/menu.png" alt="Records" style="cursor: pointer; display: none;" />
            <label id="lblTitle" runat="server">
                Anaesthesia Record
            </label>
        </div>
        <div id="ContentDetail" style="width: 100%; box-sizing: border-box;">
            <asp:UpdatePanel ID="UpdatePanel1" runat="server">
                <ContentTemplate>
                <input type="hidden" id="hidCode" runat="server"/>
                <input type="hidden" id="hdnMinitorSlno" runat="server" />
                <input type="hidden" id="hdnNew" runat="server" />
                <div style="background-color: rgb(224, 224, 224); padding: 8px; box-sizing: border-box;">
                    <label>
                        Date</label>
                    <input type="text" id="txtDate" runat="server" style="width: 135px;" class="Mandatory"
                        readonly="readonly" />
                    <label>
                        O.R. No.</label>
                    <asp:DropDownList ID="ddlORNo" runat="server" name="ddlORNo" Style="width: 10%;">
                    </asp:DropDownList>
                    <label>
                        NPO Status</label>
                    <input type="text" id="txtNPOStatus" runat="server" style="width: 10%;" maxlength="50" />
                    <label>
                        Physical Status</label>
                    <asp:DropDownList ID="ddlPhysical" runat="server" Style="width: 10%;" name="ddlPhysical">
                        <asp:ListItem Value="">Select</asp:ListItem>
                        <asp:ListItem Value="1">1</asp:ListItem>
                        <asp:ListItem Value="2">2</asp:ListItem>
                        <asp:ListItem Value="3">3</asp:ListItem>
                        <asp:ListItem Value="4">4</asp:ListItem>
                        <asp:ListItem Value="5">5</asp:ListItem>
                        <asp:ListItem Value="6">6</asp:ListItem>
                        <asp:ListItem Value="E">E</asp:ListItem>
                        <asp:ListItem Value="T">T</asp:ListItem>
                    </asp:DropDownList>
                </div>
                <div style="width: 76%; float: left;">
                    <div id="DivSurgeonsDet" runat="server" class="LGBorder">
                        <input type="text" id="TxtSurgeon" runat="server" style="width: 85%"
                            placeholder="Select Surgeon" />
                        <input type="Button" id="BtnSurgeon" runat="server" class="NewButton" value="Add"
                            style="width: 36px" />
                    </div>
                    <div style="width: 100%; height: 80px; overflow: auto;">
                        <asp:Repeater ID="rptSurgeon" runat="server">
                            <HeaderTemplate>
                                <table style="width: 100%;">
                            </HeaderTemplate>
                            <ItemTemplate>
                                <tr class="trsec">
                                    <td>
                                        <%# Container.ItemIndex + 1 %>
                                    </td>
                                    <td>
                                        <asp:Label ID="lblSurgeon" runat="server" Text='<%# Container.DataItem("DOC_NAME") %>'></asp:Label>
                                        <input type="hidden" id="rptSurgeonCode" runat="server" value='<%# Container.DataItem("DO_CODE") %>' />
                                    </td>
                                    <td>
                                        <asp:ImageButton ID="imgDelete" Style="padding: 0px" CssClass="NewButton"
                                            ImageUrl="../Img/boxclose.png" ToolTip="Delete Row" CommandName="DeleteRow" CommandArgument='<%# Container.DataItem("DO_CODE") %>'
                                            runat="server" />
                                    </td>
                                </tr>
                            </ItemTemplate>
                            <FooterTemplate>
                                </table>
                            </FooterTemplate>
                        </asp:Repeater>
                    </div>
                    <div>
                        <table style="width: 100%;">
                            <tr>
                                <td>
                                    <input type="text" id="TxtAnaesthasia" runat="server" style="width: 97%; float: left;"
                                        placeholder="Select Anaesthesia" />
                                </td>
                                <td>
                                    <input type="Button" id="BtnAnaesthasia" runat="server" class="NewButton" value="Add"
                                        style="width: 36px;
                                        float: left;" />
                                </td>
                            </tr>
                        </table>
                    </div>
                    <div style="width: 100%; height: 80px; overflow: auto;">
                        <asp:Repeater ID="RptAnaesthasia" runat="server">
                            <HeaderTemplate>
                                <table style="width: 100%;">
                            </HeaderTemplate>
                            <ItemTemplate>
                                <tr>
                                    <td>
                                        <%# Container.ItemIndex + 1 %>
                                    </td>
                                    <td>
                                        <asp:Label ID="lblAnaesthasia" runat="server" Text='<%# Container.DataItem("AS_DESC") %>'></asp:Label>
                                        <input type="hidden" id="rptAnaesthasiaCode" runat="server" value='<%# Container.DataItem("AS_CODE") %>' />
                                    </td>
                                    <td>
                                        <asp:ImageButton ID="imgDelete" Style="padding: 0px" CssClass="NewButton"
                                            ImageUrl="../Img/boxclose.png" ToolTip="Delete Row" CommandName="DeleteRow" CommandArgument='<%# Container.DataItem("AS_CODE") %>'
                                            runat="server" />
                                    </td>
                                </tr>
                            </ItemTemplate>
                            <FooterTemplate>
                                </table>
                            </FooterTemplate>
                        </asp:Repeater>
                    </div>
                    <div style="height: 80px; overflow: auto; width: 100%;">
                        <input type="text" id="txtNameofProcedure" runat="server" style="width: 85%; float: left;"
                            placeholder="Select Procedure" />
                        <input type="Button" id="BtnNameofProcd" runat="server" class="NewButton" value="Add"
                            style="width: 36px;
                            float: left;" />
                    </div>
                    <div class="ProcName" style="height: 80px; overflow: auto; width: 100%;">
                        <asp:Repeater ID="rptProcedure" runat="server">
                            <HeaderTemplate>
                            </HeaderTemplate>
                            <ItemTemplate>
                                <tr>
                                    <td style="width: 10%;">
                                        <%# Container.ItemIndex + 1 %>
                                    </td>
                                    <td style="width: 80%;">
                                        <asp:Label ID="lblProcedure" runat="server" Text='<%# Container.DataItem("SRC_DESC") %>'></asp:Label>
                                        <input type="hidden" id="HidProcdCode" runat="server" value='<%# Container.DataItem("SR_CODE") %>' />
                                    </td>
                                    <td style="width: 10%;">
                                        <asp:ImageButton ID="imgDelete" Style="padding: 0px" CssClass="NewButton"
                                            ImageUrl="../Img/boxclose.png" ToolTip="Delete Row" CommandName="DeleteRow" CommandArgument='<%# Container.DataItem("SR_CODE") %>'
                                            runat="server" />
                                    </td>
                                </tr>
                            </ItemTemplate>
                            <FooterTemplate>
                            </FooterTemplate>
                        </asp:Repeater>
                    </div>
                    <div id="DivAnesthetistDet" runat="server" class="LGBorder">
                            <input type="text" id="TxtAssistants" runat="server" style="width: 85%" placeholder="Select Anaesthesiologists & Assistants" />
                            <input type="Button" id="BtnAssistants" runat="server" class="NewButton" value="Add"
                                style="width: 36px" />
                        </div>
                        <div style="width: 100%; height: 80px; overflow: auto;">
                            <asp:Repeater ID="RptAssistants" runat="server">
                                <HeaderTemplate>
                                    <table style="width: 100%;">
                                </HeaderTemplate>
                                <ItemTemplate>
                                    <tr class="trsec">
                                        <td>
                                            <%# Container.ItemIndex + 1 %>
                                        </td>
                                        <td>
                                            <asp:Label ID="lblAssistants" runat="server" Text='<%# Container.DataItem("DOC_NAME") %>'></asp:Label>
                                            <input type="hidden" id="rptAssistantsCode" runat="server" value='<%# Container.DataItem("DO_CODE") %>' />
                                        </td>
                                        <td>
                                            <asp:ImageButton ID="imgDelete" Style="padding: 0px" CssClass="NewButton"
                                                ImageUrl="../Img/boxclose.png" ToolTip="Delete Row" CommandName="DeleteRow" CommandArgument='<%# Container.DataItem("DO_CODE") %>'
                                                runat="server" />
                                        </td>
                                    </tr>
                                </ItemTemplate>
                                <FooterTemplate>
                                    </table>
                                </FooterTemplate>
                            </asp:Repeater>
                        </div>
                    <div id="DivAirwayDet" runat="server" class="LGBorder">
                        <table>
                            <tr>
                                <td style="width: 60%;">
                                    <input type="text" id="TxtImplants" runat="server" style="width: 91%" placeholder="Select Airway" />
                                </td>
                                <td style="width: 27%;">
                                    <input type="text" id="TxtSize" maxlength="15" runat="server" style="width: 90%" placeholder="Select Size(C)" />
                                </td>
                                <td style="width: 10%;">
                                    <input type="Button" id="BtnImplants" runat="server" class="NewButton" value="Add"
                                        style="width: 36px" />
                                </td>
                            </tr>
                        </table>
                        <div style="width: 100%; height: 110px; overflow: auto;">
                            <asp:Repeater ID="RptImplants" runat="server">
                                <HeaderTemplate>
                                    </HeaderTemplate>
                                <ItemTemplate>
                                        <tr>
                                            <td style="width: 5%;">
                                                <%# Container.ItemIndex + 1 %>
                                            </td>
                                            <td style="width: 30%;">
                                                <asp:Label ID="lblImplants" runat="server" Text='<%# Container.DataItem("Ai_DESC") %>'></asp:Label>
                                                <input type="hidden" id="rptImplantsCode" runat="server" value='<%# Container.DataItem("Ai_CODE") %>' />
                                            </td>
                                            <td style="width: 27%;">
                                                <asp:Label ID="LblImplantsSize" runat="server" Text='<%# Container.DataItem("AI_SIZE") %>'></asp:Label>
                                            </td>
                                            <td style="width: 10%; padding-left: 14px">
                                                <asp:ImageButton ID="imgDelete" Style="padding: 0px" CssClass="NewButton"
                                                    ImageUrl="../Img/boxclose.png" ToolTip="Delete Row" CommandName="DeleteRow" CommandArgument='<%# Container.DataItem("Ai_CODE") %>'
                                                    runat="server" />
                                            </td>
                                        </tr>
                                    </ItemTemplate>
                                <FooterTemplate>
                                    </FooterTemplate>
                            </asp:Repeater>
                        </div>
                        <table>
                            <tr>
                                <td style="width: 47%;">
                                    <label>
                                        Laryngoscopy</label>
                                    <input type="text" id="txtLaryngoscopy" runat="server" style="width: 90%" maxlength="250" />
                                </td>
                                <td style="width: 10%;">
                                </td>
                                <td style="width: 43%;">
                                    <label>
                                        Pack</label><input type="text" id="txtPack" runat="server" style="width: 90%" maxlength="50" />
                                </td>
                            </tr>
                        </table>
                    </div>
                    <div id="DivRegionalAnaesthesiaDet" runat="server" class="LGBorder">
                        <table>
                            <tr>
                                <td style="width: 60%;">
                                    <input type="text" id="txtTechnique" runat="server" style="width: 91%" placeholder="Select Technique" />
                                </td>
                                <td style="width: 27%;">
                                    <input type="text" id="txtMedication" maxlength="15" runat="server" style="width: 90%"
                                     placeholder="Select Medication" />
                                </td>
                                <td style="width: 10%;">
                                    <input type="Button" id="btnRegional" runat="server" class="NewButton" value="Add"
                                        style="width: 36px" />
                                </td>
                            </tr>
                        </table>
                        <div style="width: 96%; height: 130px; overflow: auto;">
                            <table style="width: 100%;">
                            <asp:Repeater ID="rptRegional" runat="server">
                                <HeaderTemplate>
                                    </HeaderTemplate>
                                <ItemTemplate>
                                        <tr>
                                            <td style="width: 5%;">
                                                <%# Container.ItemIndex + 1 %>
                                            </td>
                                            <td style="width: 30%;">
                                                <asp:Label ID="lblTechnique" runat="server" Text='<%# Container.DataItem("RE_DESCTECH") %>'></asp:Label>
                                                <input type="hidden" id="hdnTechniqueCode" runat="server" value='<%# Container.DataItem("RE_CODETECH") %>' />
                                            </td>
                                            <td style="width: 27%;">
                                                <asp:Label ID="LblMedication" runat="server" Text='<%# Container.DataItem("RE_DESCMED") %>'></asp:Label>
                                                <input type="hidden" id="hdnMedicationCode" runat="server" value='<%# Container.DataItem("RE_CODEMED") %>' />
                                            </td>
                                            <td style="width: 10%; padding-left: 14px">
                                                <asp:ImageButton ID="imgDelete" Style="padding: 0px" CssClass="NewButton"
                                                    ImageUrl="../Img/boxclose.png" ToolTip="Delete Row" CommandName="DeleteRow" CommandArgument='<%# Container.DataItem("RE_CODETECH") %>'
                                                    runat="server" />
                                            </td>
                                        </tr>
                                    </ItemTemplate>
                                <FooterTemplate>
                                    </FooterTemplate>
                            </asp:Repeater>
                            </table>
                        </div>
                        <label style="vertical-align: top;">
                            Details</label>
                        <textarea id="txtRegionalDetails" runat="server" maxlength="250" style="width: 90%;
                            height: 100px;"></textarea>
                    </div>
                    <div id="DivIVAccessDet" runat="server" class="LGBorder">
                        <input type="text" id="txtIVAccess" runat="server" style="width: 85%" placeholder="Select IV Access" />
                        <input type="Button" id="btnIVAccess" runat="server" class="NewButton" value="Add"
                            style="width: 36px" />
                    </div>
                    <div style="width: 100%; height: 150px; overflow: auto;">
                        <asp:Repeater ID="rptIVAccess" runat="server">
                            <HeaderTemplate>
                                <table style="width: 100%;">
                            </HeaderTemplate>
                            <ItemTemplate>
                                <tr class="trsec">
                                    <td>
                                        <%# Container.ItemIndex + 1 %>
                                    </td>
                                    <td>
                                        <asp:Label ID="lblIVAccess" runat="server" Text='<%# Container.DataItem("IV_DESC") %>'></asp:Label>
                                        <input type="hidden" id="hdnIVAccessCode" runat="server" value='<%# Container.DataItem("IV_CODE") %>' />
                                    </td>
                                    <td>
                                        <asp:ImageButton ID="imgDelete" Style="padding: 0px" CssClass="NewButton"
                                            ImageUrl="../Img/boxclose.png" ToolTip="Delete Row" CommandName="DeleteRow" CommandArgument='<%# Container.DataItem("IV_CODE") %>'
                                            runat="server" />
                                    </td>
                                </tr>
                            </ItemTemplate>
                            <FooterTemplate>
                                </table>
                            </FooterTemplate>
                        </asp:Repeater>
                    </div>
                    <table>
                        <tr>
                            <td style="width: 53%;">
                                <input type="text" id="txtEstimated" runat="server" maxlength="25"
                                    style="width: 90%;" />
                            </td>
                            <td style="width: 25%;">
                                <asp:DropDownList ID="ddlEstimated" runat="server" name="ddlEstimated"
                                    Style="width: 90%;">
                                    <asp:ListItem Value="">Select</asp:ListItem>
                                    <asp:ListItem Value="ml">ml</asp:ListItem>
                                </asp:DropDownList>
                            </td>
                            <td style="width: 22%;">
                                <input type="text" id="txtDurationSurgery" runat="server" maxlength="25"
                                    style="width: 90%;" />
                            </td>
                            <td>
                                <asp:DropDownList ID="ddlDurationSurgery" runat="server" name="ddlDurationSurgery"
                                    Style="width: 90%;">
                                    <asp:ListItem Value="">Select</asp:ListItem>
                                    <asp:ListItem Value="Minutes">Minutes</asp:ListItem>
                                    <asp:ListItem Value="Hours">Hours</asp:ListItem>
                                    <asp:ListItem Value="Days">Days</asp:ListItem>
                                </asp:DropDownList>
                            </td>
                            <td style="width: 20%;">
                                <input type="text" id="txtDurationAnaesthesia" runat="server" maxlength="25"
                                    style="width: 90%;" />
                            </td>
                            <td>
                                <asp:DropDownList ID="ddlDurationAnaesthesia" runat="server" name="ddlDurationAnaesthesia"
                                    Style="width: 90%;">
                                    <asp:ListItem Value="">Select</asp:ListItem>
                                    <asp:ListItem Value="Minutes">Minutes</asp:ListItem>
                                    <asp:ListItem Value="Hours">Hours</asp:ListItem>
                                    <asp:ListItem Value="Days">Days</asp:ListItem>
                                </asp:DropDownList>
                            </td>
                        </tr>
                    </table>
                    <div id="DivIntraoperativeDet" runat="server" class="LGBorder">
                        <textarea id="txtIntraoperative" runat="server" maxlength="4000" style="width: 97%;
                            height: 100px;"></textarea>
                    </div>
                    <div id="divOldMedicationDet" runat="server" class="LGBorder">
                        <textarea id="txtoldMedication" runat="server" maxlength="2000" style="width: 95%;height: 100px;margin-left: 4px;"></textarea>
                        </div>
                    <div id="DivIntraoperativeInvestigationsDet" runat="server" class="LGBorder">
                        <textarea id="txtInvestigations" runat="server" maxlength="2000" style="width: 97%;
                            height: 100px;"></textarea>
                    </div>
                    <div id="DivSpecialInstructionsDet" runat="server" class="LGBorder">
                        <textarea id="txtSpecialInstructions" runat="server" maxlength="2000" style="width: 97%;
                            height: 100px;"></textarea>
                    </div>
                        <label>
                            From</label>
                        <input type="text" id="txtTimeFrom" runat="server" style="width: 100px;" />
                        <label>
                            To</label>
                        <input type="text" id="txtTimeTo" runat="server" style="width: 100px;" />
                    <textarea id="txtPremedication" runat="server" maxlength="2000" style="width: 95%;height: 255px;margin-left: 4px;"></textarea>
                    <div id="DivMonitoringDDet" runat="server" class="LGBorder" style="padding: 13px;">
                            <input type="button" id="btnMonitor" class="NewButton" value="Save Monitoring" />
                            <div style="padding: 3px; height: 20px;">
                                <input type="radio" id="optIncision" name="optIncision" runat="server" /><label for="optIncision"
                                    style="margin-left: 3px; cursor: pointer;">INCISION</label>
                                <input type="radio" id="optCLOSURE" name="optIncision" runat="server" /><label for="optCLOSURE"
                                    style="margin-left: 3px; cursor: pointer;">CLOSURE</label></div>
                        <table>
                            <tr>
                                <td colspan="5">
                                <input type="checkbox" id="chkECG" runat="server" /><label for="chkECG" style="margin-left: 3px;
                                    cursor: pointer;">ECG</label>
                                <input type="checkbox" id="chkNIBP" runat="server" /><label for="chkNIBP" style="margin-left: 3px;
                                    cursor: pointer;">NIBP</label>
                                <input type="checkbox" id="chkARTBP" runat="server" /><label for="chARTBP" style="margin-left: 3px;
                                    cursor: pointer;">ART BP</label>
                                <input type="checkbox" id="chkPULSE" runat="server" /><label for="chkPULSE" style="margin-left: 3px;
                                    cursor: pointer;">PULSE</label>
                                <input type="checkbox" id="chkPNS" runat="server" /><label for="chkPNS" style="margin-left: 3px;
                                        cursor: pointer;">PNS</label>
                                </td>
                                <td style="width: 5%;">
                                </td>
                                <td style="width: 31%;">
                                    <label>
                                        Ventilator</label>
                                    <input type="text" id="txtVentilator" runat="server" class="ClsText" style="width: 90%;"
                                        maxlength="50" />
                                </td>
                            </tr>
                            <tr>
                                <td style="width: 5%;">
                                </td>
                                <td style="width: 8%;">
                                </td>
                                <td style="width: 15%">
                                </td>
                                <td style="width: 7%;">
                                </td>
                                <td style="width: 29%;">
                                </td>
                                <td style="width: 5%;">
                                </td>
                                <td style="width: 31%;">
                                    <label>
                                        Tidal Volume</label>
                                    <input type="text" id="txtTidalVolume" runat="server" class="ClsText" style="width: 90%;"
                                        maxlength="50" />
                                </td>
                            </tr>
                            <tr>
                                <td style="width: 5%;">
                                </td>
                                <td style="width: 8%;">
                                </td>
                                <td style="width: 15%">
                                </td>
                                <td style="width: 7%;">
                                </td>
                                <td style="width: 29%;">
                                </td>
                                <td style="width: 5%;">
                                </td>
                                <td style="width: 31%;">
                                    <label>
                                        Frequency</label>
                                    <input type="text" id="txtFrequency" runat="server" class="ClsText" style="width: 90%;"
                                        maxlength="50" />
                                </td>
                            </tr>
                            <tr>
                                <td style="width: 5%;">
                                </td>
                                <td style="width: 8%;">
                                </td>
                                <td style="width: 15%">
                                </td>
                                <td style="width: 7%;">
                                </td>
                                <td style="width: 29%;">
                                </td>
                                <td style="width: 5%;">
                                </td>
                                <td style="width: 31%;">
                                    <label>
                                        Position</label>
                                    <asp:DropDownList ID="txtPosition" runat="server" name="txtPosition" Style="width: 92%;">
                                    </asp:DropDownList>
                                </td>
                            </tr>
                            <tr>
                                <td style="width: 5%;">
                                </td>
                                <td style="width: 8%;">
                                </td>
                                <td style="width: 15%">
                                </td>
                                <td style="width: 7%;">
                                </td>
                                <td style="width: 29%;">
                                </td>
                                <td style="width: 5%;">
                                </td>
                                <td style="width: 31%;">
                                    <label>
                                        Fluids</label>
                                    <input type="text" id="txtFluids" runat="server" maxlength="50" class="ClsText" style="width: 90%;" />
                                </td>
                            </tr>
                            <tr>
                                <td style="width: 5%;">
                                </td>
                                <td style="width: 8%;">
                                </td>
                                <td style="width: 15%">
                                </td>
                                <td style="width: 7%;">
                                </td>
                                <td style="width: 29%;">
                                </td>
                                <td style="width: 5%;">
                                </td>
                                <td style="width: 31%;">
                                    <label>
                                        Urine</label>
                                    <input type="text" id="txtUrine" runat="server" maxlength="4" onkeypress="return numDotOnly(event);"
                                        class="ClsText" style="width: 90%;" />
                                </td>
                            </tr>
                            <tr>
                                <td style="width: 5%;">
                                </td>
                                <td style="width: 8%;">
                                </td>
                                <td style="width: 15%">
                                </td>
                                <td style="width: 7%;">
                                </td>
                                <td style="width: 29%;">
                                </td>
                                <td style="width: 5%;">
                                </td>
                                <td style="width: 31%;">
                                    <label>
                                        Torniquet</label><textarea id="txtTorniquet" runat="server" maxlength="250" style="width: 90%; height: 34px;"></textarea>
                                    </td>
                                </tr>
                            </table>
                        </div>
                    </div>
                    <div style="width: 23%;float:right;" id="DivPrevMonitor" class="LGBorder">
                        <div id="DivPrevMonitorDet" runat="server">
                        
                        </div>
                        <table id="Table5" style="width: 100%; height: 130px" cellspacing="5px">
                            <tr>
                                <td colspan="2" style="text-align: center;vertical-align:top;color: blue;">                            
                                    <label id="Label10">0</label>
                                    <label id="Label11">:</label>
                                    <label id="Label12">0</label>
                                    <label id="Label13">:</label>
                                    <label id="Label14">0</label>
                                </td>
                                <td style="text-align: center">
                                    <label id="Label8"> ECG :</label></br>
                                    <label id="Label9">0</label>                            
                                </td>
                                <td style="text-align: center">
                                    <label id="Label5"> NIBP :</label></br>
                                    <label id="Label6"> 0</label>                            
                                </td>
                            </tr>
                            <tr>
                                <td style="text-align: center">
                                    <label id="Label7"> ART BP :</label></br>
                                    <label id="Label3">0</label>                            
                                </td>
                                <td style="text-align: center">
                                    <label id="Label1"> PULSE :</label></br>
                                    <label id="Label2"> 0</label>                            
                                </td>
                                <td style="text-align: center">
                                    <label id="Label4"> BP :</label></br>
                                    <label id="Label17">0</label>                            
                                </td>
                            </tr>
                            <tr>
                                <td style="text-align: center" colspan="3">
                                    <label id="Label18"> PNS :</label></br>
                                    <label id="Label19"> 0</label>                            
                                </td>
                            </tr>
                            <tr>
                                <td style="text-align: center">
                                    <label id="Label20">Tidal Volume :</label><br />
                                    <label id="Label21">0</label></br>                            
                                </td>
                                <td style="text-align: center">
                                    <label id="Label22"> Frequency :</label></br>
                                    <label id="Label23"> 0</label>                            
                                </td>
                                <td style="text-align: center">
                                    
                                </td>
                            </tr>
                            <tr>
                                <td style="text-align: center">
                                    
                                </td>
                                <td  colspan="2" style="text-align: center">
                                    <label id="Label24"> Torniquet :</label></br>
                                    <label id="Label25"> 0</label>                            
                                </td>
                            </tr>
                        </table>
                    </div>
                </ContentTemplate>
            </asp:UpdatePanel>
    </div>
    <div id="divFooterTools" class="LGBorder LGShadow" style="position: fixed; bottom: -4px;
        left: 0px; background-color: #f1f1f1; width: 100%; padding: 10px; text-align: right;
        box-sizing: border-box;">
        <asp:UpdatePanel ID="UpdatePanel6" runat="server">
            <ContentTemplate>
                <input type="button" style="height: 30px" class="NewButton eventNew" id="BtnNew"
                    value="New [Alt+N]" runat="server" />
                <input type="button" style="height: 30px" class="NewButton eventEdit" id="BtnEdit"
                    value="Edit [Alt+T]" />
                <input type="button" style="height: 30px" class="NewButton eventSave" id="BtnSave"
                    value="Save [Alt+S]" runat="server" />
                <input type="button" style="height: 30px" class="NewButton eventDelete" id="BtnDelete"
                    value="Delete [Alt+L]" runat="server" />
                <input type="button" style="height: 30px" class="NewButton eventPreview" id="BtnPreview"
                    value="Preview [Alt+R]" runat="server" />
                <input type="button" style="height: 30px" class="NewButton eventCancel" id="BtnCancel"
                    value="Cancel [Alt+C]" runat="server" />
            </ContentTemplate>
        </asp:UpdatePanel>
    </div>
    </form>
</body>
</html>
