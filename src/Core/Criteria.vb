Namespace Cylaza.Mediware.CAS.Core
    ''' <summary>
    ''' Carries no fields, so HospitalBLL.Retrieve returns every hospital whatever criteria it is
    ''' passed.
    ''' </summary>
    Public Class Criteria
    End Class
End Namespace
