' Each list of the record takes a picked row, refuses the same pick twice and an empty pick, and removes a row, the others staying;
' the last row removed stays gone.
<Collection("Site")>
Public Class RecordListTests
    Private ReadOnly site As SiteFixture

    Public Sub New(site As SiteFixture)
        Me.site = site
    End Sub

    ''' <summary>
    ''' Each row gives one list's add button, text box, hidden code field, a master entry and its
    ''' code, repeater, row label, the two warnings, and a second entry with its code.
    ''' </summary>
    <Theory>
    <InlineData("BtnSurgeon", "TxtSurgeon", "hidSurgenCode", "Dr. Arun Menon", "D001", "rptSurgeon", "lblSurgeon", "Surgeon Already Selected", "Enter Valid Surgeon Name.", "Dr. Beena Joseph", "D002")>
    <InlineData("BtnAssistants", "TxtAssistants", "hidAssistantsCode", "Dr. Chitra Rao", "D003", "RptAssistants", "lblAssistants", "Assistant Already Selected", "Enter Valid Assistants Name.", "Dr. David Thomas", "D004")>
    <InlineData("BtnAnaesthasia", "TxtAnaesthasia", "hidAnaesthasiaCode", "Spinal Anaesthesia", "AS02", "RptAnaesthasia", "lblAnaesthasia", "Anesthesia Already Selected", "Enter Valid Anesthesia Name.", "Sedation", "AS05")>
    <InlineData("BtnNameofProcd", "txtNameofProcedure", "hidProcedureCOde", "Hernia Repair", "PR03", "rptProcedure", "lblProcedure", "Procedure Already Selected", "Enter name of procedure.", "Caesarean Section", "PR05")>
    <InlineData("BtnImplants", "TxtImplants", "hidImplantsCode", "Laryngeal Mask Airway", "AI02", "RptImplants", "lblImplants", "Airway Already Selected", "Enter Valid Airway Name.", "Oropharyngeal Airway", "AI03")>
    <InlineData("btnRegional", "txtTechnique", "hidTechniqueCode", "Femoral Nerve Block", "RT04", "rptRegional", "lblTechnique", "Technique Already Selected", "Enter Valid data.", "Epidural Block", "RT02")>
    <InlineData("btnIVAccess", "txtIVAccess", "hidIvAccessCode", "Central Venous Line", "IV03", "rptIVAccess", "lblIVAccess", "IV Access Already Selected", "Enter Valid IV Access Name.", "Arterial Line", "IV04")>
    Public Sub AListTakesAPickRefusesItTwiceAndEmptyAndRemovesIt(button As String, input As String, hidden As String, description As String, code As String, repeater As String, label As String, duplicate As String, empty As String, other As String, otherCode As String)
        Dim page As New RecordPage(site, "P-LIST-" & button)
        ' BtnNew starts an empty record, so the list has no rows before the first add.
        page.PostBack("BtnNew")

        ' The description goes into the text box and the code into the hidden field, the way a
        ' picker fills them.
        page.PostBack(button, input, description, hidden, code)
        Assert.Equal({description}, page.Rows(label))

        ' Posting the same description and code again must give the duplicate warning and add no
        ' row.
        page.PostBack(button, input, description, hidden, code)
        Assert.Contains("Warning: " & duplicate, page.Messages())
        Assert.Equal({description}, page.Rows(label))

        ' An empty text and code must be refused, leaving the list unchanged.
        page.PostBack(button, input, "", hidden, "")
        Assert.Contains("Warning: " & empty, page.Messages())
        Assert.Equal({description}, page.Rows(label))

        page.PostBack(button, input, other, hidden, otherCode)
        ' After a second pick, deleting item ctl01 must take out the first pick and leave only the
        ' other.
        page.PostBack(repeater & "$ctl01$imgDelete")
        Assert.Equal({other}, page.Rows(label))

        page.PostBack(repeater & "$ctl01$imgDelete")
        ' A later postback must not bring back the last row that was deleted.
        page.PostBack(button, input, "", hidden, "")
        Assert.Empty(page.Rows(label))
    End Sub
End Class
