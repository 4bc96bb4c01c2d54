''' <summary>
''' Checks the BLLs against a fresh database that TestDatabase builds from the schema and points
''' DataDirectory at, created once for the class through IClassFixture. xUnit runs the constructor
''' before every test. It empties the OUTLET, MULTI_HOSPITAL, MENU, MENU_GROUP and USER_MENU_RIGHTS
''' tables and inserts a small known set of rows, so each test starts from the same data whatever
''' ran before it. Each test then calls one BLL and compares what it returns, often a column read
''' out by Column, with the rows seeded here.
''' </summary>
Public Class BLLTests
    Implements IClassFixture(Of TestDatabase)

    Public Sub New(db As TestDatabase)
        Dim outlet As String = "INSERT INTO OUTLET (OU_CODE, OUC_DESC, HO_CODE, OU_TYPE, OU_CATEGORY, OU_BLOCKED, ENABLENOTIFICATION) VALUES (@p0, @p1, 'H1', @p2, @p3, @p4, @p5)"
        Dim menu As String = "INSERT INTO MENU (MenuId, MenuGroupId, MenuName, Module, MenuType) VALUES (@p0, @p1, @p2, @p3, 'MM')"
        Dim rights As String = "INSERT INTO USER_MENU_RIGHTS (HO_CODE, US_CODE, MenuId, RIGHTS) VALUES (@p0, 'U1', @p1, @p2)"
        ' The constructor runs for every test against the same database, so clearing first keeps
        ' the inserts below from piling up.
        db.Execute("DELETE FROM OUTLET; DELETE FROM MULTI_HOSPITAL; DELETE FROM MENU; DELETE FROM MENU_GROUP; DELETE FROM USER_MENU_RIGHTS")
        db.Execute(outlet, "NS1", "Ward A", "NS", "C", "N", "Y")
        ' NS2 has a blank category, so a category filter of "" is the only one that lets it
        ' through.
        db.Execute(outlet, "NS2", "Ward B", "NS", "", "N", "N")
        db.Execute(outlet, "NS3", "Ward C", "NS", "C", "Y", "N")
        db.Execute(outlet, "LB1", "Lab", "LB", "C", "N", "N")
        ' The quote in O'1 shows that Criteria values travel as parameters and are not spliced
        ' into the SQL text.
        db.Execute("INSERT INTO MULTI_HOSPITAL (MH_Code, MultiHospitalName) VALUES (@p0, @p1), (@p2, @p3)", "O'1", "North", "S1", "South")
        db.Execute("INSERT INTO MENU_GROUP (MenuGroupId, MenuGroup) VALUES (1, 'Patients'), (2, 'Reports')")
        ' Menus 10 and 12 are in group 2 but are inserted among group-1 menus, so sorting by group
        ' shows in the result.
        db.Execute(menu, 10, 2, "Census", "NS")
        db.Execute(menu, 11, 1, "Admit", "NS")
        db.Execute(menu, 12, 2, "Shift", "NS")
        db.Execute(menu, 13, 1, "Transfer", "NS")
        db.Execute(menu, 14, 1, "Billing", "BL")
        For Each menuId As Integer In {10, 11, 12, 14}
            db.Execute(rights, "H1", menuId, "RW")
        Next
        ' Menu 13 has only W under H1 and R only under H2, so a search for R by U1 in H1 skips it.
        db.Execute(rights, "H1", 13, "W")
        db.Execute(rights, "H2", 13, "R")
    End Sub

    Private Shared Function Column(table As DataTable, name As String) As String()
        ' CStr fails on a NULL cell, so only columns that hold values are read this way.
        Return table.Rows.Cast(Of DataRow).Select(Function(row) CStr(row(name))).ToArray()
    End Function

    <Fact>
    Public Sub GetOutletsNarrowsByEachFilterAndTakesBlankAsNoFilter()
        Dim bll As New NurseStationBLL
        ' With all four filters set, only NS1 is in category C, not blocked, and of type NS; NS3
        ' is blocked and LB1 is of type LB.
        Assert.Equal({"NS1"}, Column(bll.GetOutlets("C", "N", "NS", ""), "OU_CODE"))
        ' With a blank category NS2 passes too, while NS3 stays out as blocked; OUC_DESC order
        ' puts Ward A before Ward B.
        Assert.Equal({"NS1", "NS2"}, Column(bll.GetOutlets("", "N", "NS", ""), "OU_CODE"))
        Assert.Equal({"NS2"}, Column(bll.GetOutlets("", "N", "NS", "NS2"), "OU_CODE"))
        ' With every filter blank, all four outlets come back, LB1 included.
        Assert.Equal(4, bll.GetOutlets("", "", "", "").Rows.Count)
    End Sub

    <Fact>
    Public Sub CriteriaPassesValuesAsParametersAndJoinsConditions()
        Dim cri As New Criteria
        Dim bll As New MultiHospitalBLL
        cri.Add("MH_Code", "=", "O'1", "")
        ' One condition gives " WHERE MH_Code = @p0" with @p0 = "O'1".
        Assert.Equal({"North"}, Column(bll.RetrieveAsDt(cri), "MultiHospitalName"))
        cri.Add("MultiHospitalName", "=", "South", "")
        ' The joiner "" becomes AND, and no row is both O'1 and South.
        Assert.Empty(Column(bll.RetrieveAsDt(cri), "MultiHospitalName"))
        cri.Clear()
        cri.Add("MH_Code", "=", "O'1", "")
        cri.Add("MultiHospitalName", "=", "South", "OR")
        ' With OR each condition picks one of the two rows.
        Assert.Equal(2, bll.RetrieveAsDt(cri).Rows.Count)
        cri.Clear()
        ' After Clear there is no WHERE, so both rows come back.
        Assert.Equal(2, bll.RetrieveAsDt(cri).Rows.Count)
    End Sub

    <Fact>
    Public Sub GetUserMenuDataKeepsGroupsTogetherAndChecksRights()
        Dim menu As DataTable = New MenuBLL().GetUserMenuData("H1", "U1", "nurse", "NS", "R", "MM")
        ' The rights must contain R, which drops 13 (only W in H1) and 14 (module BL); sorting by
        ' group and then id gives Admit (1/11), Census (2/10), Shift (2/12).
        Assert.Equal({"Admit", "Census", "Shift"}, Column(menu, "MenuName"))
        Assert.Equal({"Patients", "Reports", "Reports"}, Column(menu, "MenuGroup"))
        ' WMC_TOOLBUTTON and ReportCode were not inserted, so these two asserts check the values
        ' the schema fills in.
        Assert.Equal("N", menu.Rows(0)("WMC_TOOLBUTTON"))
        Assert.Equal(0L, menu.Rows(0)("ReportCode"))
    End Sub

    <Fact>
    Public Sub LookupsWithoutMatchGiveEmptyValues()
        Assert.Equal("LB1", New LabResultBLL().GetLabOutLet("H1"))
        ' H9 has no outlet, so the method falls back to "".
        Assert.Equal("", New LabResultBLL().GetLabOutLet("H9"))
        Assert.Equal("Y", New NurseStationBLL().GetNurseParam("NS1").ENABLENOTIFICATION)
        ' Nothing goes out as DBNull, and OU_CODE = NULL matches no row in SQL, so every field
        ' stays "".
        Dim unknown = New NurseStationBLL().GetNurseParam(Nothing)
        Assert.Equal({"", "", ""}, {unknown.ENABLENOTIFICATION, unknown.OU_PHCODE, unknown.CN_PHCODE})
        ' No OU_PHCODE was inserted for NS2, and it reads as "".
        Assert.Equal("", New NurseStationBLL().GetNurseParam("NS2").OU_PHCODE)
    End Sub

    <Fact>
    Public Sub AddToLogFileAppendsADatedLine()
        ' AddToLogFile builds its path from the same base folder and the LogFile setting, which
        ' this path has to match.
        Dim logFile As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "App_Data", "NS.log")
        File.Delete(logFile)
        ' The message contains CR LF; the log drops the CR and turns the LF into a space, which
        ' gives "no table".
        Call New GenFunction().AddToLogFile("Method : LoadMenu", New InvalidOperationException("no" & vbCrLf & "table"), "a", "b")
        Dim line As String = File.ReadAllLines(logFile).Single()
        ' One line holds the time stamp, the message, the exception type and text, and both extra
        ' values, separated by " | ".
        Assert.Matches("^\d{4}-\d\d-\d\d \d\d:\d\d:\d\d Method : LoadMenu \| System.InvalidOperationException: no table \| a \| b$", line)
    End Sub
End Class
