'Stand-in for the larger system's sign-in, which is not part of this project (registered in src/web.config).
'login.aspx?user=<name> issues the forms ticket for that name, with no password, and goes on to ReturnUrl;
'logout.aspx signs out.
Public Class SignInStandIn
    Implements IHttpHandler

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(ByVal context As HttpContext) Implements IHttpHandler.ProcessRequest
        Dim user As String = context.Request.QueryString("user")
        If context.Request.Path.EndsWith("logout.aspx", StringComparison.OrdinalIgnoreCase) Then
            FormsAuthentication.SignOut()
            context.Response.Write("Signed out. <a href=""login.aspx"">Sign in</a>")
        ElseIf Not String.IsNullOrEmpty(user) Then
            FormsAuthentication.RedirectFromLoginPage(user, False)
        Else
            context.Response.Write("Sign in with login.aspx?user=name&amp;ReturnUrl=page")
        End If
    End Sub
End Class
