''' <summary>
''' Drives the running site through SiteFixture. Each test signs in with a query string whose values
''' go into the session, then fetches NS/Home.aspx and checks the HTML it gets back. The Collection
''' attribute puts the class in the "Site" collection, so the site starts once and is shared with
''' OutletChoiceTests, and the tests of a collection do not run in parallel. Tests that change the
''' site's database with Execute undo the change in a Finally, so a failing fetch does not leave
''' altered data for the next test.
''' </summary>
<Collection("Site")>
Public Class HomePageTests
    ''' <summary>
    ''' The names are lower case with + for spaces, and the page is expected to show them
    ''' title-cased, as Mary Jones and Staff Nurse.
    ''' </summary>
    Private Const Nurse As String = "UserCode=U1&UserName=nurse1&UserRealName=mary+jones&Designation=staff+nurse&HoCode=H1"
    Private ReadOnly _site As SiteFixture

    Public Sub New(site As SiteFixture)
        _site = site
    End Sub

    <Fact>
    Public Sub HeaderShowsTheHospitalTheUserAndTheFooter()
        Dim html As String = _site.HomeOf(Nurse)
        ' CentralHospital is 0 here; the next test sets it to 1 to get the other header.
        Assert.Equal("City General Hospital", SiteFixture.TextOf(html, "lblHospital"))
        Assert.Equal("12 Park Road, Springfield", SiteFixture.TextOf(html, "lblHospitalAddress"))
        Assert.Equal("Mary Jones", SiteFixture.TextOf(html, "spnUserName"))
        ' The real name appears twice: in spnUserName and again in a TextBold span.
        Assert.Contains("<span class=""TextBold"">Mary Jones</span>", html)
        Assert.Matches("<span class=""TextNormal"">\s*Staff Nurse</span>", html)
        Assert.Matches("<div id=""FooterDiv"" class='Standard'>\s*<p>\s*Hospital information system\s*</p>\s*</div>", html)
        ' The alert control's element, with PingInterval 20 and module NS as the page sets them.
        Assert.Contains("<div id=""alert1"" data-pinginterval=""20"" data-module=""NS"">", html)
        ' Without Singleline the dots do not cross line breaks, so the marked doctors' list has to
        ' render on one line.
        Assert.Matches("id=""divDocSel""[^>]*><ul>.*Dr. Anna Lee.*Dr. John Smith.*</ul></div>", html)
        Assert.Equal("All Stations", SiteFixture.TextOf(html, "lblNSList"))
    End Sub

    <Fact>
    Public Sub CentralHospitalShowsTheSessionsHospitalAndBlankNamesFallBack()
        ' Execute points TestDatabase at src/App_Data, so the update reaches the site's own
        ' database.
        _site.Execute("UPDATE HOSPITAL SET CentralHospital = 1")
        Dim html As String
        Try
            ' The user name is blank and the real name is two spaces, since ++ decodes to spaces,
            ' to reach the fallbacks.
            html = _site.HomeOf("UserCode=U1&UserName=&UserRealName=++&Designation=sister&HoCode=H1")
        Finally
            ' Reset in Finally, so the flag goes back to 0 even when the fetch throws.
            _site.Execute("UPDATE HOSPITAL SET CentralHospital = 0")
        End Try
        ' With CentralHospital at 1 the header shows a different name and address for the same H1
        ' user.
        Assert.Equal("City General North Wing", SiteFixture.TextOf(html, "lblHospital"))
        Assert.Equal("North Street, Springfield", SiteFixture.TextOf(html, "lblHospitalAddress"))
        ' A real name of only spaces together with a blank user name leaves spnUserName empty.
        Assert.Equal("", SiteFixture.TextOf(html, "spnUserName"))
        Assert.Equal("Default NS is not set for this user. Go to settings menu to set it.", SiteFixture.TextOf(html, "lblNSList"))
        ' When only the real name is blank, the user name takes its place, capitalised: nurse1
        ' becomes Nurse1.
        Assert.Equal("Nurse1", SiteFixture.TextOf(_site.HomeOf("UserCode=U1&UserName=nurse1&UserRealName=&HoCode=H1"), "spnUserName"))
    End Sub

    <Fact>
    Public Sub MenuListsTheUsersItemsByGroupAndFlaggedOnesInTheToolbar()
        ' OutletCode puts NS01 in the session, and the menu URLs use it.
        Dim html As String = _site.HomeOf(Nurse & "&OutletCode=NS01")
        ' One pattern matches both group titles and menu items in page order: group 1 captures a
        ' title, and groups 2 to 4 capture an item's id, URL and extra class.
        Dim items As MatchCollection = Regex.Matches(html, "<label class='GroupTitle'[^>]*>([^<]*)</label>|<div id='(\d+)' name= '\w+'  data-url='([^']*)' class='SMenu ([^']*)'>")
        ' Each match fills either group 1 or group 2, so joining them gives the title or the id.
        Assert.Equal({"Patient Care", "101", "102", "Reports", "103", "104"},
                     items.Cast(Of Match).Select(Function(m) m.Groups(1).Value & m.Groups(2).Value))
        ' Item 101's URL carries the outlet and the user ahead of the Nsubmenuid, Submenuid,
        ' Module and CMenuUniqueId parameters.
        Assert.Equal("../NS/PatientList.aspx?ou=NS01&user=U1&Nsubmenuid=101&Submenuid=1&Module=NS&CMenuUniqueId=NS101", items(1).Groups(3).Value)
        Assert.Equal("../NS/Vitals.aspx?Nsubmenuid=102&Submenuid=1&Module=NS&CMenuUniqueId=NS102", items(2).Groups(3).Value)
        ' This report item carries by, ho and Code=7 as well.
        Assert.Equal("../Reports/Report.aspx?by=nurse1&ho=H1&Nsubmenuid=103&Code=7&Submenuid=2&Module=NS&CMenuUniqueId=NS103", items(4).Groups(3).Value)
        ' Of the four items only 104 has the ExtUrl class.
        Assert.Equal({"", "", "", "ExtUrl"}, {items(1), items(2), items(4), items(5)}.Select(Function(m) m.Groups(4).Value))
        Assert.Contains("<div id=""ToolBar1"" class=""ToolBar"" data-autohide=""true"">", html)
        ' Only items 101 and 103 are flagged for the toolbar, so they are the only ones that
        ' become toolbar links.
        Assert.Equal({"101", "103"}, Regex.Matches(html, "<a id=""(\d+)"" href=").Cast(Of Match).Select(Function(m) m.Groups(1).Value))
        ' Inside the attribute each & is encoded as &amp;, and the caption text shows because
        ' captions are on.
        Assert.Contains("<a id=""103"" href=""../Reports/Report.aspx?by=nurse1&amp;ho=H1&amp;Nsubmenuid=103&amp;Code=7&amp;Submenuid=2&amp;Module=NS&amp;CMenuUniqueId=NS103"" title=""Census Report"">Census Report</a>", html)
        Assert.Contains("id=""divHomeMenu""", html)

        ' U2 has no rights, so the page shows a message instead of the menu, and ToolBar writes
        ' nothing for an empty list.
        Dim noRights As String = _site.HomeOf("UserCode=U2&UserName=nurse2&UserRealName=&HoCode=H1")
        Assert.Contains("There is no menu available for you.", noRights)
        Assert.DoesNotContain("id=""divHomeMenu""", noRights)
        Assert.DoesNotContain("id=""ToolBar1""", noRights)
    End Sub

    <Fact>
    Public Sub OutletChooserAsksForAnOutletUnlessTheSessionHasAValidOne()
        ' The script call the page writes when the session has no usable outlet.
        Dim prompt As String = "{   ChangeNSOutlet();}"
        Dim html As String = _site.HomeOf(Nurse)
        ' The list starts with a 0 entry for --Select--, followed by the two nursing station
        ' outlets.
        Assert.Equal({"0:--Select--", "NS01:Ward 1 Nursing Station", "NS02:Ward 2 Nursing Station"},
                     Regex.Matches(html, "<option value=""(\w+)"">([^<]*)</option>").Cast(Of Match).Select(Function(m) m.Groups(1).Value & ":" & m.Groups(2).Value))
        Assert.Contains(prompt, html)
        ' PH01 is not one of the listed outlets, so the prompt still appears even though the
        ' session has an outlet.
        Assert.Contains(prompt, _site.HomeOf(Nurse & "&OutletCode=PH01"))

        html = _site.HomeOf(Nurse & "&OutletCode=NS01")
        Assert.DoesNotContain(prompt, html)
        Assert.Equal("Ward 1 Nursing Station", SiteFixture.TextOf(html, "lbloutletName"))
        Assert.Contains("id=""hidoutCode"" type=""hidden"" value=""NS01""", html)
        ' Y comes from NS01's notification setting.
        Assert.Contains("id=""hdnNotification"" type=""hidden"" value=""Y""", html)
        ' The outlet also reaches the client script as a JavaScript variable.
        Assert.Contains("var NSOutletCode = 'NS01';", html)
    End Sub

    <Fact>
    Public Sub PageStillRendersAndLogsWhenTheMenuCannotBeRead()
        ' The site writes its log under its own src/App_Data folder.
        Dim logFile As String = Path.Combine(SiteFixture.Root, "src", "App_Data", "NS.log")
        ' Counting the lines first means only the lines written during this test are searched.
        Dim before As Integer = If(File.Exists(logFile), File.ReadAllLines(logFile).Length, 0)
        ' Renaming MENU makes the menu query fail while the other tables stay as they are.
        _site.Execute("ALTER TABLE MENU RENAME TO MENU_GONE")
        Dim html As String
        Try
            html = _site.HomeOf(Nurse)
        Finally
            ' Renamed back in Finally, so later tests find MENU even when the fetch throws.
            _site.Execute("ALTER TABLE MENU_GONE RENAME TO MENU")
        End Try
        ' The header still renders, so the failed menu read does not stop the page.
        Assert.Equal("City General Hospital", SiteFixture.TextOf(html, "lblHospital"))
        Assert.Contains(File.ReadAllLines(logFile).Skip(before), Function(line) line.Contains("Method : LoadMenu , Exception: "))
    End Sub
End Class
