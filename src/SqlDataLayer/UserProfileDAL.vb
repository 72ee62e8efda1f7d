Namespace Cylaza.Mediware.CAS.SqlDataLayer
    Public Class UserProfileDAL
        '******* THE USER'S RIGHT TO A MENU: NOTHING WHEN THE USER'S MENUS DO NOT HOLD IT
        Public Function GetUserRightsByUniqueid(ByVal userCode As String, ByVal moduleName As String, ByVal uniqueId As String, ByVal hoCode As String) As Cylaza.Mediware.CAS.Core.UserRightsDto
            Dim dt As DataTable = SqlHelper.GetDataTable("SELECT 1 FROM user_menu WHERE ho_code = @p0 AND user_code = @p1 AND module = @p2 AND cmenu_uniqueid = @p3", hoCode, userCode, moduleName, uniqueId)
            If dt.Rows.Count = 0 Then Return Nothing
            Return New Cylaza.Mediware.CAS.Core.UserRightsDto
        End Function
    End Class
End Namespace
