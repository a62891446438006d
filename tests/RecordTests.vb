' New, Save, Cancel and reopen, Edit and Delete, and the record's list of earlier records, through the page against the database.
<Collection("Site")>
Public Class RecordTests
    ''' <summary>
    ''' One fixture serves the whole collection, so each test uses its own patient number to keep
    ''' its records apart in the shared database.
    ''' </summary>
    Private ReadOnly site As SiteFixture

    Public Sub New(site As SiteFixture)
        Me.site = site
    End Sub

    <Fact>
    Public Sub ASavedRecordComesBackWithEveryFieldAndListAndAQuoteOnce()
        Dim page As New RecordPage(site, "P-SAVE")
        Dim anCode As String = page.SaveFullRecord()

        ' Reloading reads back what was stored instead of what the save postback echoed.
        page.Open()
        Assert.Equal(anCode, page.Field("hidCode"))
        ' The apostrophes in "Grade 'I'" must come back exactly as entered, neither doubled nor
        ' lost.
        For Each expected As KeyValuePair(Of String, String) In New Dictionary(Of String, String) From {{"txtDate", "05/03/2026 09:30:00 AM"}, {"ddlORNo", "OT2"}, {"txtNPOStatus", "8 hours"},
                {"ddlPhysical", "2"}, {"txtTimeFrom", "09:30:00 AM"}, {"txtTimeTo", "11:00:00 AM"}, {"txtLaryngoscopy", "Grade 'I'"},
                {"txtPack", "Throat pack"}, {"txtRegionalDetails", "L3-L4"}, {"txtEstimated", "200"}, {"ddlEstimated", "ml"},
                {"txtDurationSurgery", "90"}, {"ddlDurationSurgery", "Minutes"}, {"txtDurationAnaesthesia", "2"},
                {"ddlDurationAnaesthesia", "Hours"}, {"txtIntraoperative", "Stable throughout"}, {"txtInvestigations", "ABG normal"},
                {"txtSpecialInstructions", "Nil by mouth"}, {"txtoldMedication", "Ondansetron 4 mg"}}
            Assert.Equal(expected.Value, page.Field(expected.Key))
        Next
        Assert.Equal({"Dr. Beena Joseph"}, page.Rows("lblSurgeon"))
        Assert.Equal({"Dr. David Thomas"}, page.Rows("lblAssistants"))
        Assert.Equal({"General Anaesthesia"}, page.Rows("lblAnaesthasia"))
        Assert.Equal({"Cholecystectomy"}, page.Rows("lblProcedure"))
        Assert.Equal({"Endotracheal Tube"}, page.Rows("lblImplants"))
        Assert.Equal({"7.5"}, page.Rows("LblImplantsSize"))
        Assert.Equal({"Subarachnoid Block"}, page.Rows("lblTechnique"))
        Assert.Equal({"Bupivacaine 0.5%"}, page.Rows("LblMedication"))
        Assert.Equal({"Peripheral Cannula 18G"}, page.Rows("lblIVAccess"))
        ' The regional row's hidden codes are posted under the repeater item's names, ctl01 being
        ' its first item.
        Assert.Equal("RT01", page.Field("rptRegional$ctl01$hdnTechniqueCode"))
        Assert.Equal("ME01", page.Field("rptRegional$ctl01$hdnMedicationCode"))
    End Sub

    <Fact>
    Public Sub SaveIsRefusedWithoutASurgeonOrWithoutADate()
        Dim page As New RecordPage(site, "P-REFUSE")
        page.PostBack("BtnNew")
        ' No surgeon row has been added yet, so Save is refused.
        page.PostBack("BtnSave")
        Assert.Contains("Warning: Select Surgeons.", page.Messages())

        page.PostBack("BtnSurgeon", "TxtSurgeon", "Dr. Arun Menon", "hidSurgenCode", "D001")
        ' The date is explicitly emptied, leaving it as the only missing requirement.
        page.PostBack("BtnSave", "txtDate", "")
        Assert.Contains("Warning: Enter date of Anaesthesia.", page.Messages())

        ' Cancel drops the unsaved surgeon row, so the save below is refused for lack of a surgeon
        ' again.
        page.PostBack("BtnCancel")
        page.PostBack("BtnNameofProcd", "txtNameofProcedure", "Hernia Repair", "hidProcedureCOde", "PR03")
        page.PostBack("BtnSave", "txtDate", "01/03/2026 08:00:00 AM")
        Assert.Contains("Warning: Select Surgeons.", page.Messages())

        page.Open()
        ' Nothing was stored, so a fresh load shows no record code at all, unlike the "0" set by
        ' New.
        Assert.Equal("", page.Field("hidCode"))
    End Sub

    <Fact>
    Public Sub NewClearsTheShownRecord()
        Dim page As New RecordPage(site, "P-NEW")
        page.SaveFullRecord()
        page.PostBack("BtnNew")
        ' New marks the shown record as unsaved with code "0".
        Assert.Equal("0", page.Field("hidCode"))
        For Each label As String In {"lblSurgeon", "lblAssistants", "lblAnaesthasia", "lblProcedure", "lblImplants", "lblTechnique", "lblIVAccess"}
            Assert.Empty(page.Rows(label))
        Next
    End Sub

    <Fact>
    Public Sub TheAdmissionsEarlierRecordsAreListedNewestFirstAndTheNewestIsShown()
        Dim page As New RecordPage(site, "P-LIST")
        Dim older As String = page.SaveRecord("01/03/2026 08:00:00 AM", "older")
        Dim newer As String = page.SaveRecord("02/03/2026 08:00:00 AM", "newer")
        ' Its code is not kept; the assertions below expect it outside the first two entries.
        page.SaveRecord("01/02/2026 08:00:00 AM", "oldest")
        ' A record under a different admission of the same patient must not be listed, hence the
        ' count of three.
        Call New RecordPage(site, "P-LIST", "IP-OTHER").SaveRecord("03/03/2026 08:00:00 AM", "another admission")

        page.Open()
        Assert.Equal(newer, page.Field("hidCode"))
        Assert.Equal("newer", page.Field("txtNPOStatus"))
        Assert.Equal(3, page.EarlierRecords().Count)
        Assert.Equal({newer, older}, page.EarlierRecords().Take(2))
    End Sub

    <Fact>
    Public Sub CancelReloadsTheShownRecordAndReopensAnEarlierOne()
        Dim page As New RecordPage(site, "P-CANCEL")
        Dim first As String = page.SaveRecord("01/03/2026 08:00:00 AM", "first")
        page.SaveRecord("02/03/2026 08:00:00 AM", "second")

        ' Deletes the surgeon row and changes NPO status without saving, so Cancel has something
        ' to undo.
        page.PostBack("rptSurgeon$ctl01$imgDelete", "txtNPOStatus", "not saved")
        page.PostBack("BtnCancel")
        Assert.Equal("second", page.Field("txtNPOStatus"))
        Assert.Equal({"Dr. Arun Menon"}, page.Rows("lblSurgeon"))

        ' Cancel with hidCode set to an earlier record's code reopens that record.
        page.PostBack("BtnCancel", "hidCode", first)
        Assert.Equal(first, page.Field("hidCode"))
        Assert.Equal("first", page.Field("txtNPOStatus"))
    End Sub

    <Fact>
    Public Sub AReopenedRecordKeepsNoneOfTheRowsShownBefore()
        Dim page As New RecordPage(site, "P-REOPEN")
        Dim plain As String = page.SaveRecord("01/03/2026 08:00:00 AM", "plain")
        page.SaveFullRecord()
        ' Reopens the plain record after the full one was shown, then adds a procedure and saves
        ' it.
        page.PostBack("BtnCancel", "hidCode", plain)
        page.PostBack("BtnNameofProcd", "txtNameofProcedure", "Hernia Repair", "hidProcedureCOde", "PR03")
        page.PostBack("BtnSave")

        page.PostBack("BtnCancel", "hidCode", plain)
        Assert.Equal({"Hernia Repair"}, page.Rows("lblProcedure"))
        For Each label As String In {"lblAssistants", "lblAnaesthasia", "lblImplants", "lblTechnique", "lblIVAccess"}
            Assert.Empty(page.Rows(label))
        Next
    End Sub

    <Fact>
    Public Sub SavingTheShownRecordChangesItInsteadOfAddingOne()
        Dim page As New RecordPage(site, "P-EDIT")
        Dim anCode As String = page.SaveRecord("01/03/2026 08:00:00 AM", "before")
        ' hidCode still holds the saved record's code, so this save updates that record.
        page.PostBack("BtnSave", "txtNPOStatus", "after")

        page.Open()
        Assert.Equal(anCode, page.Field("hidCode"))
        Assert.Equal("after", page.Field("txtNPOStatus"))
        ' The edit replaced the record rather than adding a second one.
        Assert.Equal({anCode}, page.EarlierRecords())
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheRecord()
        Dim page As New RecordPage(site, "P-DELETE")
        Dim anCode As String = page.SaveRecord("01/03/2026 08:00:00 AM", "doomed")
        ' The page method answers the string "True" once the record is deleted.
        Assert.Equal("True", page.PageMethod("DeleteAnesthesiaRecord", "AnCode", anCode).GetString())

        page.Open()
        Assert.Equal("", page.Field("hidCode"))
        Assert.Empty(page.EarlierRecords())
    End Sub
End Class
