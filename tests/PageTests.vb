''' <summary>The page over HTTP: the framed recording, the sign-in check and the postback.</summary>
Public Class PageTests

    ''' <summary>
    ''' Checks for 200 before reading, so a redirect to sign-in fails here rather than as a pattern
    ''' that doesn't match.
    ''' </summary>
    Private Shared Function Text(answer As HttpResponseMessage) As String
        Assert.Equal(HttpStatusCode.OK, answer.StatusCode)
        Return answer.Content.ReadAsStringAsync().Result
    End Function

    ''' <summary>
    ''' Expects the attributes in the order name, id, value; when nothing matches, the group's value
    ''' is an empty string.
    ''' </summary>
    Private Shared Function HiddenField(html As String, name As String) As String
        Return Regex.Match(html, "name=""" & name & """ id=""" & name & """ value=""([^""]*)""").Groups(1).Value
    End Function

    <Fact>
    Public Sub SignedInGetOpensThePopupForTheRecording()
        ' Escaped, "4&2=x" arrives as a single SessionRecordingID value; it is expected back in
        ' the iframe src as 4%262%3dx, and the pattern ignores case.
        Dim html = Text(Client(True).GetAsync(ShellPath & "?SessionRecordingID=" & Uri.EscapeDataString("4&2=x")).Result)

        ' The head must hold, in this order: the theme stylesheet, jQuery, the title, a style
        ' block starting with "body {", and then further style and a $(document).ready script.
        Assert.Matches("(?s)<head><link href=""[./]*App_Themes/stylesheet-8000\.css"" rel=""stylesheet""[^>]*>\s*" &
                       "<script type=""text/javascript"" src=""/App_JScript/jquery-3\.4\.1\.min\.js""></script>\s*" &
                       "<title>\s*Passwordstate\s*</title>\s*<style type=""text/css"">body \{[^<]+</style>\s*" &
                       "<style type=""text/css"">.*\$\(document\)\.ready.*</script>\s*</head>", html)
        ' The ID's & and = stay inside the one parameter.
        Assert.Matches("(?i)<iframe id=""remotesession_frame"" name=""remotesession_frame"" [^>]*src=""playrecording\.aspx\?SessionRecordingID=4%262%3dx""></iframe>", html)
        ' The footer is rendered hidden, with its Pause, Scan Ahead and Close links in that order.
        Assert.Matches("(?s)<div class=""popupFooter"" id=""popupFooter"" style=""display: none;"">.*>Pause</a>.*>Scan Ahead</a>.*>Close</a>", html)
    End Sub

    <Fact>
    Public Sub NoIdSendsTheParameterEmpty()
        Dim html = Text(Client(True).GetAsync(ShellPath).Result)

        ' Without a query string, the iframe src ends in the parameter with an empty value.
        Assert.Contains("src=""playrecording.aspx?SessionRecordingID=""", html)
    End Sub

    <Fact>
    Public Sub UnsignedGetIsSentToSignInWithThePageToComeBackTo()
        Dim answer = Client(False).GetAsync(ShellPath & "?SessionRecordingID=42").Result

        Assert.Equal(HttpStatusCode.Found, answer.StatusCode)
        ' The Location carries only the path, not its query string, URL-encoded so that each /
        ' reads %2f; the case of the hex digits is not checked.
        Assert.Equal("/login.aspx?ReturnUrl=%2fadmin%2fremotesessions%2fplayrecordingshell.aspx", answer.Headers.Location.OriginalString, ignoreCase:=True)
    End Sub

    <Fact>
    Public Sub PostbackRendersThePageWithoutRunningTheSetupAgain()
        ' The same client is used for the GET and the POST, so the sign-in cookie reaches both.
        Dim http = Client(True)
        Dim html = Text(http.GetAsync(ShellPath & "?SessionRecordingID=42").Result)
        ' This mimics the postback raised by the Close link; the view state and event validation
        ' are copied from the GET's page so the server accepts the post.
        Dim form As New Dictionary(Of String, String) From {
            {"__EVENTTARGET", "CloseButton"}, {"__EVENTARGUMENT", ""},
            {"__VIEWSTATE", HiddenField(html, "__VIEWSTATE")}, {"__EVENTVALIDATION", HiddenField(html, "__EVENTVALIDATION")}}

        ' Posted back under another ID: the setup would frame recording 7.
        html = Text(http.PostAsync(ShellPath & "?SessionRecordingID=7", New FormUrlEncodedContent(form)).Result)

        ' 42 rather than 7 shows that the page is rendered from the first request's state, not
        ' from the query string of the postback.
        Assert.Contains("src=""playrecording.aspx?SessionRecordingID=42""", html)
    End Sub

End Class
