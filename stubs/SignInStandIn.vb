' Stand-in for the product's sign-in, which this repository does not hold. It puts the user named in
' web.config's appSettings (HoCode, UserCode, UserName) into every session that holds no hospital yet.
Imports System.Configuration
Imports System.Web

Public Class SignInStandIn
    Implements IHttpModule

    Public Sub Init(ByVal application As HttpApplication) Implements IHttpModule.Init
        AddHandler application.AcquireRequestState, AddressOf SignIn
    End Sub

    Private Sub SignIn(ByVal sender As Object, ByVal e As EventArgs)
        Dim session As SessionState.HttpSessionState = HttpContext.Current.Session
        If session IsNot Nothing AndAlso session("HoCode") Is Nothing Then
            For Each key As String In {"HoCode", "UserCode", "UserName"}
                session(key) = ConfigurationManager.AppSettings(key)
            Next
        End If
    End Sub

    Public Sub Dispose() Implements IHttpModule.Dispose
    End Sub

End Class
