' The help words of the site's pickers: one line "description~code" for each master entry whose description holds Word.
Public Class AjaxRequest
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Response.ContentType = "text/plain"
        If Request("ReqType") <> "EMR_Anaesthasia" Then Return
        Dim objOPNotes As New Cylaza.Mediware.CAS.Domain.OperationNotesBLL
        For Each row As DataRow In objOPNotes.GetAnaesthesiaHelpWords(Request("ctrlId"), Request("Word")).Rows
            Response.Write(row("DESCRIPTION") & "~" & row("CODE") & vbLf)
        Next
    End Sub
End Class
