' STAND-IN for the hospital system's sign-in, which is not part of this page. That sign-in puts the
' signed-in user's code and hospital code into the session; this module, registered in web.config,
' puts the codes named in web.config <appSettings> (UserCode, HoCode) into any session that lacks
' them. Without those settings the session stays empty and the page answers 401.
Imports System.Configuration

Public Class SignInStandIn
    Implements IHttpModule

    Public Sub Init(ByVal application As HttpApplication) Implements IHttpModule.Init
        AddHandler application.PostAcquireRequestState, AddressOf FillSession
    End Sub

    Private Sub FillSession(ByVal sender As Object, ByVal e As EventArgs)
        Dim session As SessionState.HttpSessionState = CType(sender, HttpApplication).Context.Session
        If session Is Nothing Then Return
        For Each key As String In New String() {"UserCode", "HoCode"}
            If session(key) Is Nothing AndAlso ConfigurationManager.AppSettings(key) <> "" Then
                session(key) = ConfigurationManager.AppSettings(key)
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IHttpModule.Dispose
    End Sub
End Class
