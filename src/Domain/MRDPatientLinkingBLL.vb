Namespace Cylaza.Mediware.CAS.Domain
    Public Class MRDPatientLinkingBLL
        '******* THE PATIENT'S BLOCK MESSAGES
        Public Function CheckPatientMessage(ByVal ptNo As String) As DataTable
            ' Any returned row marks the patient as blocked, and the search shows its descr as the
            ' message.
            Return SqlHelper.GetDataTable("SELECT descr FROM patient_message WHERE pt_no = @p0", ptNo)
        End Function
    End Class
End Namespace
