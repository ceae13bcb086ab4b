' Stand-in for the sign-in of the larger hospital system, which is not in this project: it signs
' each new session in as the user that Web.config's appSettings name, with the values that the
' sign-in would put in the session (UserCode, HoCode, OutletCode, HospitalTime).
Imports System.Configuration
Imports System.Web

Public Class SignInModule
    Implements IHttpModule

    Public Sub Init(ByVal application As HttpApplication) Implements IHttpModule.Init
        AddHandler application.PostAcquireRequestState, AddressOf SignIn
    End Sub

    Private Sub SignIn(ByVal sender As Object, ByVal e As EventArgs)
        Dim session As SessionState.HttpSessionState = HttpContext.Current.Session
        If session IsNot Nothing AndAlso session("UserCode") Is Nothing Then
            For Each key As String In {"UserCode", "HoCode", "OutletCode", "HospitalTime"}
                session(key) = ConfigurationManager.AppSettings(key)
            Next
        End If
    End Sub

    Public Sub Dispose() Implements IHttpModule.Dispose
    End Sub
End Class
