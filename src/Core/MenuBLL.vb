Namespace Cylaza.Sysatro.CAS.Core
    Public Class MenuBLL
        ''' <summary>
        ''' The module's menu items of the given type whose rights for the user in the hospital
        ''' include the given right, group by group.
        ''' </summary>
        Public Function GetUserMenuData(hospitalCode As String, userCode As String, userName As String, [module] As String, rights As String, menuType As String) As DataTable
            Return GetTable("SELECT m.MenuGroupId, g.MenuGroup, m.MenuId, m.MenuName, m.MenuUrl, m.ReportCode, m.Module, m.CMENU_UNIQUEID, m.WMC_TOOLBUTTON" &
                            " FROM MENU m JOIN MENU_GROUP g ON g.MenuGroupId = m.MenuGroupId JOIN USER_MENU_RIGHTS r ON r.MenuId = m.MenuId" &
                            " WHERE r.HO_CODE = @p0 AND r.US_CODE = @p1 AND m.Module = @p2 AND instr(r.RIGHTS, @p3) > 0 AND m.MenuType = @p4" &
                            " ORDER BY m.MenuGroupId, m.MenuId",
                            hospitalCode, userCode, [module], rights, menuType)
        End Function
    End Class
End Namespace
