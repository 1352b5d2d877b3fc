Namespace Cylaza.Mediware.CAS.Core
    Public Class MenuBLL
        ''' <summary>The menu items that the user has rights to in the hospital, module and menu type, ordered by group.</summary>
        Public Function GetUserMenuData(ByVal sHoCode As String, ByVal sUserCode As String, ByVal sUserName As String, ByVal sModule As String, ByVal sMenuType As String, ByVal sMenuId As String) As DataTable
            Return Db.Query("SELECT g.menugroupid, g.menugroup, m.menuurl, m.menuid, m.menuname FROM menu m " &
                "JOIN menu_group g ON g.menugroupid = m.menugroupid JOIN user_menu u ON u.menuid = m.menuid " &
                "WHERE u.hocode = @p0 AND u.usercode = @p1 AND m.module = @p2 AND m.menutype = @p3 " &
                "ORDER BY g.menugroupid, m.menuid", sHoCode, sUserCode, sModule, sMenuType)
        End Function
    End Class
End Namespace
