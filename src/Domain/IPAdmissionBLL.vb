Namespace Cylaza.Mediware.CAS.Domain
    Public Class IPAdmissionBLL
        '******* PACKAGES AT THE ROOM TYPE'S RATE, BY NAME AND/OR CODE ("" FOR ANY); ROOM CATEGORY AND SCHEME DO NOT CHANGE THE RATE HERE
        Public Function GetDatatableForPackage(ByVal pkcDesc As String, ByVal pkCode As String, ByVal rcCode As String, ByVal rtCode As String, ByVal scCode As String) As DataTable
            Return SqlHelper.GetDataTable("SELECT k.pk_code, k.pkc_desc, r.pkn_rate AS amount, k.pkn_amount AS packamount FROM package k JOIN package_rate r ON r.pk_code = k.pk_code " &
                                          "WHERE r.rt_code = @p2 AND (@p1 = '' OR k.pk_code = @p1) AND (@p0 = '' OR upper(k.pkc_desc) = upper(@p0)) ORDER BY k.pk_code", pkcDesc, pkCode, rtCode)
        End Function
    End Class
End Namespace
