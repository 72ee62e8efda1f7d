Namespace Cylaza.Mediware.CAS.Domain
    Public Class RegistrationBLL
        '******* "True" WHEN THE PATIENT NUMBER IS REGISTERED, ELSE "False"
        Public Function CheckValidOpNumber(ByVal ptNo As String) As String
            Return (SqlHelper.GetDataTable("SELECT 1 FROM patient WHERE pt_no = @p0", ptNo).Rows.Count > 0).ToString
        End Function
    End Class
End Namespace
