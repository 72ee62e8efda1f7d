Namespace Cylaza.Mediware.CAS.Core
    ''' <summary>
    ''' Carries no fields; UserProfileDAL returns one only when the user's menus hold the requested
    ''' menu.
    ''' </summary>
    Public Class UserRightsDto
    End Class
End Namespace
