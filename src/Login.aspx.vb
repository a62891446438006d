' Sign-in stand-in: puts the user code into the session and returns to the page the user came from.
Public Class Login
    Inherits System.Web.UI.Page

    Protected WithEvents txtUserCode As HtmlInputText
    Protected WithEvents btnSignIn As HtmlInputSubmit
    Protected WithEvents lblMessage As HtmlGenericControl

    Protected Sub btnSignIn_ServerClick(sender As Object, e As EventArgs) Handles btnSignIn.ServerClick
        If txtUserCode.Value.Trim = "" Then
            lblMessage.InnerText = "Enter your user code."
            Return
        End If
        Session("usercode") = txtUserCode.Value.Trim
        Response.Redirect(If(Request("ReturnUrl"), "~/EMR/AnaesthesiaRecord.aspx"), False)
    End Sub
End Class
