''' <summary>
''' Checks that picking an outlet in the home page's drop-down makes it the session's outlet. Choose
''' copies the hidden fields whose names start with __ into a form, names DdlOutLet as the event
''' target the way __doPostBack would, posts the form and expects a redirect. It then fetches the
''' page again with the same client, so the session cookie carries over to the new request.
''' </summary>
<Collection("Site")>
Public Class OutletChoiceTests
    Private ReadOnly _site As SiteFixture

    Public Sub New(site As SiteFixture)
        _site = site
    End Sub

    ''' <summary>
    ''' Posts the home page back with the outlet chosen in DdlOutLet, as its change does, and loads the page again.
    ''' </summary>
    Private Shared Function Choose(client As HttpClient, outlet As String) As String
        Dim form As New Dictionary(Of String, String)
        ' The postback carries back the hidden state fields that the page rendered, such as its
        ' view state.
        For Each field As Match In Regex.Matches(SiteFixture.Home(client), "<input type=""hidden"" name=""(__\w+)"" id=""\w+"" value=""([^""]*)""")
            form(field.Groups(1).Value) = field.Groups(2).Value
        Next
        form("__EVENTTARGET") = "ctl00$DdlOutLet"
        form("ctl00$DdlOutLet") = outlet
        ' The postback answers with a redirect, and the client does not follow redirects, so the
        ' page is fetched again below.
        Assert.Equal(HttpStatusCode.Found, client.PostAsync("NS/Home.aspx", New FormUrlEncodedContent(form)).Result.StatusCode)
        Return SiteFixture.Home(client)
    End Function

    <Fact>
    Public Sub ChoosingAnOutletMakesItTheSessionsOutlet()
        Dim client As HttpClient = _site.SignIn("UserCode=U1&UserName=nurse1&UserRealName=&HoCode=H1")
        ' The drop-down posts back when it changes, which is what Choose imitates.
        Assert.Matches("<select name=""ctl00\$DdlOutLet"" onchange=""[^""]*__doPostBack", SiteFixture.Home(client))
        Dim html As String = Choose(client, "NS02")
        Assert.Equal("Ward 2 Nursing Station", SiteFixture.TextOf(html, "lbloutletName"))
        Assert.Contains("id=""hidoutCode"" type=""hidden"" value=""NS02""", html)
        ' The menu URLs now use NS02, so the chosen outlet has replaced the session value.
        Assert.Contains("data-url='../NS/PatientList.aspx?ou=NS02&user=U1&", html)
        Assert.DoesNotContain("{   ChangeNSOutlet();}", html)
    End Sub
End Class
