' The site's shared helpers that every page handler calls.
Public Class GenFunction

    ' Sends the browser to the sign-in page, with the way back, when no user is signed in.
    Public Sub CheckSession()
        Dim ctx As HttpContext = HttpContext.Current
        If ctx.Session("usercode") Is Nothing Then
            ctx.Response.Redirect("~/Login.aspx?ReturnUrl=" & HttpUtility.UrlEncode(ctx.Request.RawUrl), True)
        End If
    End Sub

    Public Sub AddToLogFile(ByVal message As String, ByVal ex As Exception, ByVal userCode As String, ByVal source As String)
        ' Response.Redirect and Response.End end the request this way; it is no fault.
        If TypeOf ex Is Threading.ThreadAbortException Then Return
        Dim logFile As String = IO.Path.Combine(HttpRuntime.AppDomainAppPath, "App_Data", "ErrorLog.txt")
        SyncLock GetType(GenFunction)
            IO.File.AppendAllText(logFile, DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture) & " " & message & Environment.NewLine & If(ex Is Nothing, "", ex.ToString() & Environment.NewLine))
        End SyncLock
    End Sub

    ' Parses the text exactly in the format given; the value stays as it was when the text doesn't parse.
    Public Function ConvertToDate(ByVal text As String, ByRef value As Date, ByVal format As String) As Boolean
        Dim parsed As Date
        If Not Date.TryParseExact(text, format, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, parsed) Then Return False
        value = parsed
        Return True
    End Function

    ' Formats a Date or a DataRow's value; "" for DBNull or Nothing.
    Public Function GetDateString(ByVal value As Object, ByVal format As String) As String
        If value Is Nothing OrElse IsDBNull(value) Then Return ""
        Return CDate(value).ToString(format, Globalization.CultureInfo.InvariantCulture)
    End Function

End Class
