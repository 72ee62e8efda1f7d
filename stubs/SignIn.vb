' Stand-in for the hospital system's sign-in, which is not part of this code: gives a session with no
' signed-in user the hospital code, user code and user name that Web.config's appSettings name.
Public Class SignIn
    Implements System.Web.IHttpModule

    Public Sub Init(ByVal app As System.Web.HttpApplication) Implements System.Web.IHttpModule.Init
        AddHandler app.PostAcquireRequestState, AddressOf SignInSession
    End Sub

    Private Sub SignInSession(ByVal sender As Object, ByVal e As EventArgs)
        Dim session As System.Web.SessionState.HttpSessionState = CType(sender, System.Web.HttpApplication).Context.Session
        If session Is Nothing OrElse session("UserCode") IsNot Nothing Then Exit Sub
        For Each key As String In {"HoCode", "UserCode", "UserName"}
            session(key) = System.Configuration.ConfigurationManager.AppSettings("SignIn." & key)
        Next
    End Sub

    Public Sub Dispose() Implements System.Web.IHttpModule.Dispose
    End Sub
End Class
