' On first load, renders a shell page that hands its request path to a shared session-status call,
' puts shared CSS into the head literal, and points an embedded frame at the recording player with
' the recording ID.
Imports System

Partial Public Class admin_remotesessions_playrecordingshell
    Inherits System.Web.UI.Page


    Protected ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
        Get
            Return CType(Context.Profile, System.Web.Profile.DefaultProfile)
        End Get
    End Property

    Protected ReadOnly Property ApplicationInstance() As ASP.global_asax
        Get
            Return CType(Context.ApplicationInstance, ASP.global_asax)
        End Get
    End Property


    Protected Sub Page_Load(sender As Object, e As System.EventArgs) Handles Me.Load

        ' Postbacks skip this setup.
        If Not Page.IsPostBack Then

            Passwordstate.Common.QuerySessionStatus(Page.Request.Url.AbsolutePath)

            litHead.Text = System.Environment.NewLine & Passwordstate.Common.ReturnCSSStyling()

            ' URL-encoding keeps characters such as & or = in the incoming ID from adding extra
            ' parameters to the frame's query string.
            remotesession_frame.Src = "playrecording.aspx?SessionRecordingID=" & System.Web.HttpUtility.UrlEncode(Request.QueryString("SessionRecordingID"))

        End If

    End Sub


End Class
