Namespace Cylaza.Mediware.CAS.Core
    Public Class HospitalDto
        ''' <summary>
        ''' Filled from hospital.hon_decimal by HospitalBLL.Retrieve, one object per hospital row.
        ''' </summary>
        Public Property HospitalDecimal As Decimal
    End Class
End Namespace
