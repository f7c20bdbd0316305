' Stand-in for System.Web.UI.HtmlControls.HtmlIframe, which Mono's System.Web lacks:
' an iframe container control whose Src renders as the src attribute.
Namespace System.Web.UI.HtmlControls

    Public Class HtmlIframe
        Inherits HtmlContainerControl

        Public Sub New()
            MyBase.New("iframe")
        End Sub

        Public Property Src As String
            Get
                Return Attributes("src")
            End Get
            Set(value As String)
                Attributes("src") = value
            End Set
        End Property

    End Class

End Namespace
