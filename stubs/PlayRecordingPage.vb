' Stand-in for the player of recorded remote sessions, a renderer that this project does not
' rebuild. It defines the four functions that the popup calls and shows what it was given, the
' recording ID, and what it was told: playing or paused, at normal speed or scanning, or closed.
' It starts playing at normal speed.
Public Class PlayRecordingPage
    Implements IHttpHandler

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(context As HttpContext) Implements IHttpHandler.ProcessRequest
        context.Response.ContentType = "text/html"
        context.Response.Write("<html><head><title>Session recording</title></head><body>" &
            "<p>Recording <span id=""recording"">" & HttpUtility.HtmlEncode(context.Request.QueryString("SessionRecordingID")) & "</span>: " &
            "<span id=""state"">playing</span>, <span id=""speed"">normal speed</span></p>" & vbCrLf &
            "<script type=""text/javascript"">" & vbCrLf &
            "function show(id, text) { document.getElementById(id).textContent = text; }" & vbCrLf &
            "function pauseRecording() { show('state', 'paused'); }" & vbCrLf &
            "function playRecording() { show('state', 'playing'); }" & vbCrLf &
            "function scanMode(scan) { show('speed', scan ? 'scanning' : 'normal speed'); }" & vbCrLf &
            "function closeRecording() { show('state', 'closed'); }" & vbCrLf &
            "</script></body></html>")
    End Sub

End Class
