''' <summary>
''' Checks that an unsigned request for the record is sent to the sign-in page, that a blank user
''' code is refused without signing in, and that a signed-in user sees the theatre and position
''' lists and the doctor's department. Both tests share the collection's running site; the first
''' uses its own client and cookie container, outside any RecordPage.
''' </summary>
<Collection("Site")>
Public Class SignInTests
    Private ReadOnly site As SiteFixture

    Public Sub New(site As SiteFixture)
        Me.site = site
    End Sub

    <Fact>
    Public Sub TheRecordUnsignedLandsOnTheSignInPageWhichRefusesAnEmptyUserCode()
        Using client As New HttpClient(New HttpClientHandler With {.CookieContainer = New Net.CookieContainer()})
            ' HttpClient follows the redirect, so RequestMessage is the final request, to the
            ' sign-in page.
            Dim answer As HttpResponseMessage = client.GetAsync(site.BaseUrl & "/EMR/AnaesthesiaRecord.aspx?Pt_No=P-SIGN").Result
            Assert.Equal("/Login.aspx", answer.RequestMessage.RequestUri.AbsolutePath)
            Assert.Contains("ReturnUrl=%2fEMR%2fAnaesthesiaRecord.aspx", answer.RequestMessage.RequestUri.Query)

            ' A user code of one space is posted to the sign-in URL with its ReturnUrl intact.
            Dim refused As String = RecordPage.Submit(client, answer.RequestMessage.RequestUri.ToString(), answer.Content.ReadAsStringAsync().Result, "txtUserCode", " ", "btnSignIn", "Sign in")
            Assert.Contains("Enter your user code.", refused)
            ' No session cookie was set, so the record still redirects to sign-in.
            Assert.Equal("/Login.aspx", client.GetAsync(site.BaseUrl & "/EMR/AnaesthesiaRecord.aspx?Pt_No=P-SIGN").Result.RequestMessage.RequestUri.AbsolutePath)
        End Using
    End Sub

    <Fact>
    Public Sub SignedInThePageShowsTheTheatresThePositionsAndTheDoctorsDepartment()
        Dim page As New RecordPage(site, "P-OPEN")
        ' The theatre and position drop-downs are filled from the database.
        Assert.Matches("<option[^>]*value=""OT3"">Cardiac Theatre</option>", page.Html)
        Assert.Matches("<option[^>]*value=""2"">Prone</option>", page.Html)
        Assert.Equal("SURG", page.Field("hidDeptCode"))
    End Sub
End Class
