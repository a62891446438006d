' The record's monitoring entries through the page methods.
<Collection("Site")>
Public Class MonitoringTests
    Private ReadOnly site As SiteFixture

    Public Sub New(site As SiteFixture)
        Me.site = site
    End Sub

    ''' <summary>
    ''' These are name/value pairs for the page method. The quotes in the medication check that the
    ''' text round-trips unchanged.
    ''' </summary>
    Private Shared Function Entry(anCode As String, slno As String, timeFrom As String, ventilator As String) As String()
        Return {"AN_CODE", anCode, "Slno", slno, "TimeFrom", timeFrom, "TimeTo", "11:45:00 AM", "Medication", "Propofol 'slow'",
            "INCISION", "Y", "CLOSURE", "N", "ECG", "Y", "NIBP", "N", "ARTBP", "Y", "PULSE", "N", "PNS", "Y", "VENTILATOR", ventilator,
            "TIDALVOLUME", "450", "URINE", "12.5", "FREQUENCY", "14", "PO_CODE", "3", "FLUIDS", "RL 500", "TORNIQUET", "Left arm"}
    End Function

    <Fact>
    Public Sub EntriesAreSavedListedLoadedAndChanged()
        ' Each test uses its own patient number, so records from other tests on the shared site
        ' don't mix in.
        Dim page As New RecordPage(site, "P-MONITOR")
        Dim anCode As String = page.SaveRecord("01/03/2026 08:00:00 AM", "monitored")

        Dim first As String = page.PageMethod("SaveMonitoring", Entry(anCode, "0", "10:00:00 AM", "SIMV")).GetString()
        ' An Slno of "" must add a new entry just as "0" does, and the two adds must get different
        ' SLNOs.
        Dim second As String = page.PageMethod("SaveMonitoring", Entry(anCode, "", "11:00:00 AM", "CPAP")).GetString()
        Assert.NotEqual("0", first)
        Assert.NotEqual(first, second)

        ' An empty Slno asks for all of the record's entries.
        Dim list As String = page.PageMethod("LoadPreviousMonitorData", "AnCode", anCode, "Slno", "").GetString()
        Assert.Contains("data-MonitorSlno=" & first, list)
        Assert.Contains("<span class='DClass'>10:00:00 AM</span> To <span class='DClass'>11:45:00 AM</span>", list)
        Assert.Contains("<span class='DClass'>11:00:00 AM</span>", list)

        ' The loaded fields come back as strings, URINE and PO_CODE included.
        Dim loaded As JsonElement = page.PageMethod("GetMonitoring", "AN_CODE", anCode, "Slno", first)
        For Each expected As KeyValuePair(Of String, String) In New Dictionary(Of String, String) From {{"TimeFrom", "10:00:00 AM"},
                {"Medication", "Propofol 'slow'"}, {"INCISION", "Y"}, {"CLOSURE", "N"}, {"ARTBP", "Y"}, {"PNS", "Y"}, {"VENTILATOR", "SIMV"},
                {"URINE", "12.5"}, {"PO_CODE", "3"}, {"TORNIQUET", "Left arm"}}
            Assert.Equal(expected.Value, loaded.GetProperty(expected.Key).GetString())
        Next

        ' Saving with an existing Slno changes that entry in place and returns the same number,
        ' while the other entry keeps its values.
        Assert.Equal(first, page.PageMethod("SaveMonitoring", Entry(anCode, first, "09:00:00 AM", "Manual")).GetString())
        Assert.Equal("Manual", page.PageMethod("GetMonitoring", "AN_CODE", anCode, "Slno", first).GetProperty("VENTILATOR").GetString())
        Assert.Equal("CPAP", page.PageMethod("GetMonitoring", "AN_CODE", anCode, "Slno", second).GetProperty("VENTILATOR").GetString())
        ' The list shows the changed start time, so it reflects the update.
        Assert.Contains("<span class='DClass'>09:00:00 AM</span>", page.PageMethod("LoadPreviousMonitorData", "AnCode", anCode, "Slno", "").GetString())
    End Sub

    <Fact>
    Public Sub AnEntryForARecordThatDoesNotExistIsRefused()
        Dim page As New RecordPage(site, "P-NO-RECORD")
        ' The test takes record 987654 not to exist, so the INSERT ... WHERE EXISTS adds nothing
        ' and SaveAnasthesiaMonitoring returns 0.
        Assert.Equal("0", page.PageMethod("SaveMonitoring", Entry("987654", "0", "10:00:00 AM", "SIMV")).GetString())
        ' The list for that record is then the "No Data Found." message.
        Assert.Contains("No Data Found.", page.PageMethod("LoadPreviousMonitorData", "AnCode", "987654", "Slno", "").GetString())
    End Sub
End Class
