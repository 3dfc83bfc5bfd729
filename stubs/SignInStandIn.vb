' Stand-in for the EMR's sign-in, which is not part of this page: an HTTP module that puts the
' hospital code and the user code from the settings SignIn.HoCode and SignIn.UserCode (Web.config)
' into Session("HoCode") and Session("UserCode") where they are missing.
Public Class SignInStandIn
    Implements Web.IHttpModule

    Public Sub Init(ByVal application As Web.HttpApplication) Implements Web.IHttpModule.Init
        AddHandler application.PostAcquireRequestState, AddressOf SignIn
    End Sub

    Private Sub SignIn(ByVal sender As Object, ByVal e As EventArgs)
        Dim session As Web.SessionState.HttpSessionState = Web.HttpContext.Current.Session
        If session Is Nothing Then Return
        If session("HoCode") Is Nothing Then session("HoCode") = Configuration.ConfigurationManager.AppSettings("SignIn.HoCode")
        If session("UserCode") Is Nothing Then session("UserCode") = Configuration.ConfigurationManager.AppSettings("SignIn.UserCode")
    End Sub

    Public Sub Dispose() Implements Web.IHttpModule.Dispose
    End Sub

End Class
