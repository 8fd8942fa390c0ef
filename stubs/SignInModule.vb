' Stand-in for the application's sign-in, which is not part of this project: gives a session that
' has no signed-in outlet, hospital and user the ones that web.config's appSettings name.
Imports System.Configuration
Imports System.Web

Public Class SignInModule
    Implements IHttpModule

    Public Sub Init(ByVal objApp As HttpApplication) Implements IHttpModule.Init
        AddHandler objApp.PostAcquireRequestState, AddressOf SignIn
    End Sub

    Private Sub SignIn(ByVal sender As Object, ByVal e As EventArgs)
        Dim objSession As SessionState.HttpSessionState = CType(sender, HttpApplication).Context.Session
        If objSession IsNot Nothing AndAlso objSession("OutletCode") Is Nothing Then
            For Each strKey As String In {"OutletCode", "HoCode", "UserCode"}
                objSession(strKey) = ConfigurationManager.AppSettings(strKey)
            Next
        End If
    End Sub

    Public Sub Dispose() Implements IHttpModule.Dispose
    End Sub

End Class
