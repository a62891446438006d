' The read-only preview of one anaesthesia record (query string AnCode), opened from the record page's Preview.
Public Class EMR_AnaesthesiaRecordPreview
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' This block is shown instead of tblRecord when AnCode matches no record.
    ''' </summary>
    Protected WithEvents divNoRecord As HtmlGenericControl
    Protected WithEvents tblRecord As HtmlTable
    Protected WithEvents lblDate, lblORNo, lblNPOStatus, lblPhysical, lblTimeFrom, lblTimeTo, lblLaryngoscopy, lblPack,
        lblRegionalDetails, lblBloodLoss, lblDurationSurgery, lblDurationAnaesthesia, lblIntraoperative, lblInvestigations,
        lblSpecialInstructions, lblMedication As HtmlTableCell
    Protected WithEvents ulSurgeons, ulAssistants, ulAnaesthesia, ulProcedures, ulAirway, ulRegional, ulIVAccess As HtmlGenericControl

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim ObjGenFun As New GenFunction
        Try
            ' When no user is signed in, this redirects and ends the request with a
            ' ThreadAbortException. The Catch below passes it to AddToLogFile, which skips it.
            ObjGenFun.CheckSession()
            ' Val reads only leading digits, so a missing or non-numeric AnCode gives 0.
            ' GetAnaesthesiaRecord then falls back to the patient filter with PT_NO "", which
            ' matches only records saved with an empty patient number.
            Dim anCode As Long = CLng(Val(Request("AnCode")))
            Dim dtEMR As DataTable = New Cylaza.Mediware.CAS.Domain.OperationNotesBLL().GetAnaesthesiaRecord("", anCode, "", "", "")
            If dtEMR.Rows.Count = 0 Then
                divNoRecord.Visible = True
                tblRecord.Visible = False
                Return
            End If

            Dim row As DataRow = dtEMR.Rows(0)
            ' An empty ORNO makes GetTheatreDetails return every theatre. That is why lblORNo
            ' checks that ORNO is not empty before taking the first row.
            Dim tbl As DataTable = New Cylaza.Mediware.CAS.Domain.TheaterBLL().GetTheatreDetails(row("ORNO") & "")
            lblDate.InnerText = ObjGenFun.GetDateString(row("AN_DATE"), "dd/MM/yyyy hh:mm:ss tt")
            lblORNo.InnerText = If((row("ORNO") & "") <> "" AndAlso tbl.Rows.Count > 0, tbl.Rows(0)("THC_DESC") & "", "")
            lblNPOStatus.InnerText = row("NPOSTATUS") & ""
            lblPhysical.InnerText = row("PHSTATUS") & ""
            lblTimeFrom.InnerText = ObjGenFun.GetDateString(row("AN_TIMEFROM"), "hh:mm:ss tt")
            lblTimeTo.InnerText = ObjGenFun.GetDateString(row("AN_TIMETO"), "hh:mm:ss tt")
            lblLaryngoscopy.InnerText = row("LARYNGOSCOPY") & ""
            lblPack.InnerText = row("AIRWAY_PACK") & ""
            lblRegionalDetails.InnerText = row("REGIONAL_DETAILS") & ""
            ' Concatenating DBNull gives "". So "200" with unit "ml" shows "200 ml", and a missing
            ' unit leaves "200 " with a trailing space.
            lblBloodLoss.InnerText = row("BLOODLOSS") & " " & row("BLOOD_UNIT")
            lblDurationSurgery.InnerText = row("DURSURGERY") & " " & row("DURSURGERY_UNIT")
            lblDurationAnaesthesia.InnerText = row("DURANAESTHASIA") & " " & row("DURANAESTHASIA_UNIT")
            lblIntraoperative.InnerText = row("INTRAOP_COURSE") & ""
            lblInvestigations.InnerText = row("INTRAOP_INVEST") & ""
            lblSpecialInstructions.InnerText = row("SPECIALINSTRUCT") & ""
            lblMedication.InnerText = row("AN_MEDICINE") & ""

            ' Each list is its own query by KIND. The column names given here must match the
            ' aliases that GetAnaesthesiaRecordDetails uses for that kind.
            ShowList(ulSurgeons, "SU", anCode, "DOC_NAME")
            ShowList(ulAssistants, "AS", anCode, "DOC_NAME")
            ShowList(ulAnaesthesia, "AN", anCode, "AS_DESC")
            ShowList(ulProcedures, "PR", anCode, "SRC_DESC")
            ShowList(ulAirway, "IM", anCode, "Ai_DESC", "AI_SIZE")
            ShowList(ulRegional, "RE", anCode, "RE_DESCTECH", "RE_DESCMED")
            ShowList(ulIVAccess, "IV", anCode, "IV_DESC")
        Catch ex As Exception
            ' Errors are logged and the page still renders, with only the fields that were set
            ' before the error filled in.
            ObjGenFun.AddToLogFile("Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name + " , " + "Exception: " + ex.Message + " Exception Path : " + Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    ' One item a row of the record's list of that kind, its columns' values joined by " - ".
    Private Sub ShowList(ByVal list As HtmlGenericControl, ByVal kind As String, ByVal anCode As Long, ByVal ParamArray columns() As String)
        For Each row As DataRow In New Cylaza.Mediware.CAS.Domain.OperationNotesBLL().GetAnaesthesiaRecordDetails(kind, anCode).Rows
            ' Empty values are dropped before joining, so an airway without a size shows just its
            ' name. The text is HTML-encoded because it goes into InnerHtml. For example,
            ' "Subarachnoid Block" and "Bupivacaine 0.5%" give "Subarachnoid Block - Bupivacaine
            ' 0.5%".
            list.InnerHtml &= "<li>" & HttpUtility.HtmlEncode(String.Join(" - ", columns.Select(Function(c) row(c) & "").Where(Function(v) v <> ""))) & "</li>"
        Next
    End Sub

End Class
