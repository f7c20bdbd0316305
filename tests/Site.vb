''' <summary>The started site (./site test sets SITE_URL), reached as a visitor reaches it.</summary>
Public Module Site

    Public Const ShellPath As String = "/admin/remotesessions/playrecordingshell.aspx"

    Public ReadOnly Property Url As String
        Get
            Return If(Environment.GetEnvironmentVariable("SITE_URL"), "http://127.0.0.1:8080")
        End Get
    End Property

    ''' <summary>A client that keeps cookies and does not follow redirects, signed in when asked.</summary>
    Public Function Client(signedIn As Boolean) As HttpClient
        Dim http As New HttpClient(New HttpClientHandler With {.AllowAutoRedirect = False, .CookieContainer = New CookieContainer()}) With {.BaseAddress = New Uri(Url)}
        If signedIn Then
            Dim answer = http.PostAsync("/login.aspx", New FormUrlEncodedContent(New Dictionary(Of String, String) From {{"UserName", "tester"}})).Result
            Assert.Equal(HttpStatusCode.Found, answer.StatusCode)
        End If
        Return http
    End Function

End Module
