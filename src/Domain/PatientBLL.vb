Namespace Cylaza.Mediware.CAS.Domain
    Public Class PatientBLL
        '******* THE TYPED PATIENT NUMBER IN ITS STORED FORM
        Public Function PatientNumberConvert(ByVal ptNo As String) As String
            Return ptNo.Trim.ToUpperInvariant
        End Function
    End Class
End Namespace
