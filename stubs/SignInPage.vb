' Stand-in sign-in page: signing in is a service that this project does not rebuild. A form asks
' for a user name; a non-empty one signs in with forms authentication and goes back to ReturnUrl,
' an empty one shows the form again. No password is asked for.
Public Class SignInPage
    Implements IHttpHandler

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(context As HttpContext) Implements IHttpHandler.ProcessRequest
        If Not String.IsNullOrEmpty(context.Request.Form("UserName")) Then
            FormsAuthentication.RedirectFromLoginPage(context.Request.Form("UserName"), False)
            Return
        End If
        context.Response.ContentType = "text/html"
        context.Response.Write("<html><head><title>Sign in</title></head><body><form method=""post"">" &
            "<label>User name <input name=""UserName"" /></label> <input type=""submit"" value=""Sign in"" />" &
            "</form></body></html>")
    End Sub

End Class
