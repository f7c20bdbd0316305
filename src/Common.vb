Namespace Passwordstate

    Public Class Common

        ''' <summary>
        ''' Sends a request with no signed-in session to the sign-in page, with returnPath as the page
        ''' to come back to; a signed-in request goes on.
        ''' </summary>
        Public Shared Sub QuerySessionStatus(ByVal returnPath As String)
            Dim context As HttpContext = HttpContext.Current
            If Not context.Request.IsAuthenticated Then
                context.Response.Redirect(FormsAuthentication.LoginUrl & "?ReturnUrl=" & HttpUtility.UrlEncode(returnPath), True)
            End If
        End Sub

        ''' <summary>The site's own styling, set in web.config's appSettings as CSSStyling, as head markup.</summary>
        Public Shared Function ReturnCSSStyling() As String
            Return "<style type=""text/css"">" & WebConfigurationManager.AppSettings("CSSStyling") & "</style>"
        End Function

    End Class

End Namespace
