Namespace Cylaza.Mediware.CAS.Domain
    Public Class ApproximateBLL
        Public Function GetIPParamDetails(ByVal hoCode As String) As DataTable
            ' Gives the hospital's package mode and its second and third package discount
            ' percentages, as zero or more ip_param rows.
            Return SqlHelper.GetDataTable("SELECT ipc_packagemode, ipn_secpackdiscount, ipn_thdpackdiscount FROM ip_param WHERE ho_code = @p0", hoCode)
        End Function
    End Class
End Namespace
