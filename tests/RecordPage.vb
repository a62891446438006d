' A signed-in user on the Anaesthesia Record of one patient, as a browser drives it: GET, postbacks that carry the
' page's fields (hidden ones too), and the page methods as JSON.
Public Class RecordPage
    ''' <summary>
    ''' The client's own cookie container keeps the sign-in cookie, so every later request on this
    ''' instance runs in that session; a second RecordPage signs in separately.
    ''' </summary>
    Public ReadOnly Client As New HttpClient(New HttpClientHandler With {.CookieContainer = New Net.CookieContainer()})
    Public ReadOnly Url As String
    ''' <summary>
    ''' The last page received. PostBack posts its fields back, and Field, Rows, Messages and
    ''' EarlierRecords read from it, so each read reflects the latest constructor call, Open or
    ''' PostBack.
    ''' </summary>
    Public Html As String

    Public Sub New(site As SiteFixture, ptNo As String, Optional ipNo As String = Nothing)
        ' When no ipNo is given, IPNo is derived from the patient number, e.g. "P-LIST" gives
        ' "IP-P-LIST", so two pages for one patient share an admission unless one passes its own
        ' ipNo.
        Url = site.BaseUrl & "/EMR/AnaesthesiaRecord.aspx?Pt_No=" & ptNo & "&DoCode=D001&OPIP=IP&IPNo=" & If(ipNo, "IP-" & ptNo)
        ' The record's path and query go to the sign-in page as ReturnUrl, and the sign-in form
        ' returned here, with its hidden fields, is what the next line posts.
        Dim signIn As String = Client.GetStringAsync(site.BaseUrl & "/Login.aspx?ReturnUrl=" & Uri.EscapeDataString(New Uri(Url).PathAndQuery)).Result
        ' The answer to the sign-in post becomes Html; HttpClient follows redirects by default,
        ' and the tests read the record's drop-downs and fields straight from it.
        Html = Submit(Client, site.BaseUrl & "/Login.aspx?ReturnUrl=" & Uri.EscapeDataString(New Uri(Url).PathAndQuery), signIn, "txtUserCode", "U1", "btnSignIn", "Sign in")
    End Sub

    ' Posts the form of the page given, with some fields changed, as its submit would.
    Public Shared Function Submit(client As HttpClient, target As String, page As String, ParamArray namesAndValues() As String) As String
        ' Every field the page would post is taken first, then the given pairs overwrite or add to
        ' them.
        Dim fields As Dictionary(Of String, String) = FormFields(page)
        ' Pairs are name then value, so index i is a name and i + 1 its value; a later pair for
        ' the same name wins.
        For i As Integer = 0 To namesAndValues.Length - 1 Step 2
            fields(namesAndValues(i)) = namesAndValues(i + 1)
        Next
        ' Blocks on the async calls and returns the body whatever the status code.
        Return client.PostAsync(target, New FormUrlEncodedContent(fields)).Result.Content.ReadAsStringAsync().Result
    End Function

    Public Sub Open()
        ' A fresh GET drops all postback state, so tests use it to see what was actually stored.
        Html = Client.GetStringAsync(Url).Result
    End Sub

    ' Clicks a server button (or a row's delete image) with some fields changed first.
    Public Sub PostBack(control As String, ParamArray namesAndValues() As String)
        ' The caller's changes come first; the event fields appended below then override any value
        ' the page itself held for them.
        Dim changes As New List(Of String)(namesAndValues)
        If control.EndsWith("imgDelete") Then
            ' An image button posts its name with .x and .y coordinates instead of an event
            ' target, so __EVENTTARGET is blanked to keep any earlier target from being raised.
            changes.AddRange({"__EVENTTARGET", "", control & ".x", "1", control & ".y", "1"})
        Else
            ' Other controls are raised through __EVENTTARGET, as __doPostBack does.
            changes.AddRange({"__EVENTTARGET", control})
        End If
        ' Posting the current Html's own fields carries the view state and hidden fields from one
        ' postback to the next.
        Html = Submit(Client, Url, Html, changes.ToArray())
    End Sub

    ''' <summary>
    ''' Calls a page method as an ASP.NET AJAX client does: a JSON POST to the page's path followed
    ''' by the method name.
    ''' </summary>
    Public Function PageMethod(name As String, ParamArray namesAndValues() As String) As JsonElement
        Dim paramData As New Dictionary(Of String, String)
        For i As Integer = 0 To namesAndValues.Length - 1 Step 2
            paramData(namesAndValues(i)) = namesAndValues(i + 1)
        Next
        ' The anonymous object serializes as {"paramData":{...}}, so the method receives a single
        ' argument named paramData holding string values.
        Dim body As New StringContent(JsonSerializer.Serialize(New With {paramData}), Text.Encoding.UTF8, "application/json")
        ' Resolving against Url keeps the /EMR/ folder and drops its query string, e.g.
        ' /EMR/AnaesthesiaRecord.aspx/DeleteAnesthesiaRecord.
        Dim answer As String = Client.PostAsync(New Uri(New Uri(Url), "AnaesthesiaRecord.aspx/" & name), body).Result.Content.ReadAsStringAsync().Result
        ' ASP.NET AJAX wraps the result in "d"; an answer without it throws here.
        Return JsonDocument.Parse(answer).RootElement.GetProperty("d")
    End Function

    ' New, one surgeon, then Save with the date and NPO status given; returns the saved record's code.
    Public Function SaveRecord(anaesthesiaDate As String, npoStatus As String) As String
        ' New first, so the save creates a record rather than changing the one shown.
        PostBack("BtnNew")
        PostBack("BtnSurgeon", "TxtSurgeon", "Dr. Arun Menon", "hidSurgenCode", "D001")
        PostBack("BtnSave", "txtDate", anaesthesiaDate, "txtNPOStatus", npoStatus)
        Assert.Contains("Info: Data Saved Successfully", Messages())
        ' After a save the page holds the stored record's code in hidCode.
        Return Field("hidCode")
    End Function

    ' A record with every field and a row in each list; returns its code.
    Public Function SaveFullRecord() As String
        PostBack("BtnNew")
        PostBack("BtnSurgeon", "TxtSurgeon", "Dr. Beena Joseph", "hidSurgenCode", "D002")
        PostBack("BtnAssistants", "TxtAssistants", "Dr. David Thomas", "hidAssistantsCode", "D004")
        PostBack("BtnAnaesthasia", "TxtAnaesthasia", "General Anaesthesia", "hidAnaesthasiaCode", "AS01")
        PostBack("BtnNameofProcd", "txtNameofProcedure", "Cholecystectomy", "hidProcedureCOde", "PR02")
        ' TxtSize is posted with the implant so the row carries its size.
        PostBack("BtnImplants", "TxtImplants", "Endotracheal Tube", "hidImplantsCode", "AI01", "TxtSize", "7.5")
        PostBack("btnRegional", "txtTechnique", "Subarachnoid Block", "hidTechniqueCode", "RT01", "txtMedication", "Bupivacaine 0.5%", "hidMedicationCode", "ME01")
        PostBack("btnIVAccess", "txtIVAccess", "Peripheral Cannula 18G", "hidIvAccessCode", "IV01")
        ' The list rows were added by the postbacks above; this save posts every plain field at
        ' once.
        PostBack("BtnSave", "txtDate", "05/03/2026 09:30:00 AM", "ddlORNo", "OT2", "txtNPOStatus", "8 hours", "ddlPhysical", "2",
            "txtTimeFrom", "09:30:00 AM", "txtTimeTo", "11:00:00 AM", "txtLaryngoscopy", "Grade 'I'", "txtPack", "Throat pack",
            "txtRegionalDetails", "L3-L4", "txtEstimated", "200", "ddlEstimated", "ml", "txtDurationSurgery", "90",
            "ddlDurationSurgery", "Minutes", "txtDurationAnaesthesia", "2", "ddlDurationAnaesthesia", "Hours",
            "txtIntraoperative", "Stable throughout", "txtInvestigations", "ABG normal", "txtSpecialInstructions", "Nil by mouth",
            "txtoldMedication", "Ondansetron 4 mg")
        Assert.Contains("Info: Data Saved Successfully", Messages())
        Return Field("hidCode")
    End Function

    Public Function Field(name As String) As String
        ' Reads from the latest Html and throws when the page has no field of that name.
        Return FormFields(Html)(name)
    End Function

    ' The texts of a repeater's labels, e.g. Rows("lblSurgeon").
    Public Function Rows(label As String) As List(Of String)
        ' Repeater label ids end in _label or _label_N, e.g. id="rptSurgeon_lblSurgeon_0" matches
        ' Rows("lblSurgeon"); the match is case-sensitive and only finds spans on one line.
        Return Regex.Matches(Html, "<span id=""[^""]*_" & label & "(?:_\d+)?""[^>]*>(.*?)</span>").Select(Function(m) Net.WebUtility.HtmlDecode(m.Groups(1).Value)).ToList()
    End Function

    ' The codes of the patient's records in the page's list of earlier records, in its order.
    Public Function EarlierRecords() As List(Of String)
        ' Takes the text up to the first </div>; a page without that div yields an empty string
        ' and so an empty list.
        Dim list As String = Regex.Match(Html, "<div id=""IPDateSelDiv"">(.*?)</div>", RegexOptions.Singleline).Groups(1).Value
        Return Regex.Matches(list, "data-OTCode=(\d+)").Select(Function(m) m.Groups(1).Value).ToList()
    End Function

    ' What the page says through ShowError, e.g. "Warning: Select Surgeons."
    Public Function Messages() As List(Of String)
        ' ShowError('Warning','Select Surgeons.') becomes "Warning: Select Surgeons."; a message
        ' containing an apostrophe is not matched.
        Return Regex.Matches(Html, "ShowError\('(\w+)','([^']*)'\)").Select(Function(m) m.Groups(1).Value & ": " & m.Groups(2).Value).ToList()
    End Function

    ''' <summary>
    ''' Builds the fields a browser would post, but across the whole page rather than one form.
    ''' </summary>
    Public Shared Function FormFields(page As String) As Dictionary(Of String, String)
        Dim fields As New Dictionary(Of String, String)
        For Each input As Match In Regex.Matches(page, "<input([^>]*)>")
            Dim a As Dictionary(Of String, String) = Attributes(input.Groups(1).Value)
            Dim type As String = If(a.GetValueOrDefault("type"), "text").ToLowerInvariant()
            ' Buttons post only when clicked, which Submit's callers add themselves, so unnamed
            ' inputs and buttons are skipped.
            If Not a.ContainsKey("name") OrElse {"button", "submit", "image"}.Contains(type) Then Continue For
            ' Unchecked boxes and radios post nothing; of several checked radios with one name,
            ' the last wins.
            If (type = "checkbox" OrElse type = "radio") AndAlso Not a.ContainsKey("checked") Then Continue For
            ' Without a value attribute a checkbox posts "on", as browsers do, and other inputs
            ' post "".
            fields(a("name")) = If(a.GetValueOrDefault("value"), If(type = "checkbox", "on", ""))
        Next
        For Each dropDown As Match In Regex.Matches(page, "<select([^>]*)>(.*?)</select>", RegexOptions.Singleline)
            Dim options As List(Of Dictionary(Of String, String)) = Regex.Matches(dropDown.Groups(2).Value, "<option([^>]*)>").Select(Function(o) Attributes(o.Groups(1).Value)).ToList()
            ' The selected option, or else the first, as a browser would; a list with no options
            ' posts "".
            Dim chosen As Dictionary(Of String, String) = If(options.FirstOrDefault(Function(o) o.ContainsKey("selected")), options.FirstOrDefault())
            fields(Attributes(dropDown.Groups(1).Value)("name")) = If(chosen Is Nothing, "", chosen("value"))
        Next
        For Each area As Match In Regex.Matches(page, "<textarea([^>]*)>(.*?)</textarea>", RegexOptions.Singleline)
            ' HTML drops the line break right after <textarea>, so leading CR and LF are trimmed
            ' after decoding.
            fields(Attributes(area.Groups(1).Value)("name")) = Net.WebUtility.HtmlDecode(area.Groups(2).Value).TrimStart(ControlChars.Cr, ControlChars.Lf)
        Next
        Return fields
    End Function

    Private Shared Function Attributes(tag As String) As Dictionary(Of String, String)
        ' Names are lower-cased and the first occurrence wins; a bare attribute such as checked or
        ' selected gets "", so ContainsKey still finds it. Only double-quoted values are read.
        Return Regex.Matches(tag, "([\w:-]+)(?:=""([^""]*)"")?").GroupBy(Function(m) m.Groups(1).Value.ToLowerInvariant()).ToDictionary(Function(g) g.Key, Function(g) Net.WebUtility.HtmlDecode(g.First().Groups(2).Value))
    End Function
End Class
