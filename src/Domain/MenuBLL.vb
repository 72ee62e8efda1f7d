Namespace Cylaza.Mediware.CAS.Domain
    Public Class MenuBLL
        '******* THE USER'S MENUS IN A MODULE (MENU TYPE AND PARENT ARE NOT KEPT HERE)
        Public Function GetUserMenuData(ByVal hoCode As String, ByVal userCode As String, ByVal userName As String, ByVal moduleName As String, ByVal menuType As String, ByVal parentMenu As String) As DataTable
            Return SqlHelper.GetDataTable("SELECT cmenu_uniqueid FROM user_menu WHERE ho_code = @p0 AND user_code = @p1 AND module = @p2", hoCode, userCode, moduleName)
        End Function
    End Class
End Namespace
