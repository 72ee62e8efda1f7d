Namespace Cylaza.Mediware.CAS.Domain
    Public Class BillingBLL
        '******* "Y" WHILE THE PATIENT HAS AN ADMISSION WITHOUT DISCHARGE, ELSE "N"
        Public Function CheckPatientAdmittedStatus(ByVal ptNo As String) As String
            Return IIf(SqlHelper.GetDataTable("SELECT 1 FROM admission WHERE pt_no = @p0 AND ipd_disc IS NULL", ptNo).Rows.Count > 0, "Y", "N")
        End Function
    End Class
End Namespace
