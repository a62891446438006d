' The preview of a record.
<Collection("Site")>
Public Class PreviewTests
    Private ReadOnly site As SiteFixture

    Public Sub New(site As SiteFixture)
        Me.site = site
    End Sub

    <Fact>
    Public Sub ThePreviewShowsTheRecordsValuesAndLists()
        Dim page As New RecordPage(site, "P-PREVIEW")
        Dim anCode As String = page.SaveFullRecord()

        ' The page is decoded so that encoded characters, such as the quotes in "Grade 'I'",
        ' compare as typed.
        Dim preview As String = Net.WebUtility.HtmlDecode(page.Client.GetStringAsync(New Uri(New Uri(page.Url), "AnaesthesiaRecordPreview.aspx?AnCode=" & anCode)).Result)
        ' Each value saved by SaveFullRecord must appear. The lists appear as one li per row, with
        ' the parts of a row joined by " - ".
        For Each shown As String In {"05/03/2026 09:30:00 AM", "Theatre 2", "8 hours", "09:30:00 AM", "11:00:00 AM", "Grade 'I'", "Throat pack",
                "L3-L4", "200 ml", "90 Minutes", "2 Hours", "Stable throughout", "ABG normal", "Nil by mouth", "Ondansetron 4 mg",
                "<li>Dr. Beena Joseph</li>", "<li>Dr. David Thomas</li>", "<li>General Anaesthesia</li>", "<li>Cholecystectomy</li>",
                "<li>Endotracheal Tube - 7.5</li>", "<li>Subarachnoid Block - Bupivacaine 0.5%</li>", "<li>Peripheral Cannula 18G</li>"}
            Assert.Contains(shown, preview)
        Next
        ' The no-record block must stay hidden when the record exists.
        Assert.DoesNotContain("No record found", preview)
        ' An AnCode with no record, here taken to be 987654, shows the no-record block instead.
        Assert.Contains("No record found", page.Client.GetStringAsync(New Uri(New Uri(page.Url), "AnaesthesiaRecordPreview.aspx?AnCode=987654")).Result)
    End Sub
End Class
