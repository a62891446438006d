' The pickers' help words (AjaxRequest.aspx) that every Add of a record's list starts from.
<Collection("Site")>
Public Class HelpWordTests
    Private ReadOnly site As SiteFixture

    Public Sub New(site As SiteFixture)
        Me.site = site
    End Sub

    Private Function HelpWords(ctrlId As String, word As String) As String
        Using client As New HttpClient()
            ' AjaxRequest answers only ReqType EMR_Anaesthasia. The word and the control id go
            ' into the query exactly as given.
            Return client.GetStringAsync(site.BaseUrl & "/AjaxRequest.aspx?ReqType=EMR_Anaesthasia&Word=" & word & "&ctrlId=" & ctrlId).Result
        End Using
    End Function

    <Fact>
    Public Sub TwoLettersOfANameFindTheMasterEntryForThePicker()
        Assert.Equal("Dr. Arun Menon~D001" & vbLf, HelpWords("TxtSurgeon", "me"))
        Assert.Equal("Appendicectomy~PR01" & vbLf, HelpWords("txtNameofProcedure", "pp"))
        ' txtNPOStatus has no master, so GetAnaesthesiaHelpWords returns an empty table and the
        ' reply is empty.
        Assert.Equal("", HelpWords("txtNPOStatus", "me"))
    End Sub
End Class
