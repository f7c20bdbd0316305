' Builds the server control tree for a popup page that plays a recorded remote session inside an
' iframe and offers Pause, Scan Ahead and Close controls in a footer. __BuildControlTree assembles
' the page from the top: the opening html literal, the head from __BuildControl__control3, a body
' literal, the form from __BuildControlform1, and the closing tags. Each builder creates one
' control or literal and adds its children through IParserAccessor.AddParsedSubObject, so the
' order of calls is the order of the rendered markup. Builders for named controls also store the
' instance in the member of the same name so page code can reach it. The head script drives
' playback by calling functions inside the iframe's document from the footer buttons.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
<System.Runtime.CompilerServices.CompilerGlobalScope()>
Partial Public Class admin_remotesessions_playrecordingshell_aspx
    Inherits Global.admin_remotesessions_playrecordingshell

    ''' <summary>
    ''' Set after the first construction so that later instances reuse __fileDependencies instead of
    ''' rebuilding it.
    ''' </summary>
    Private Shared __initialized As Boolean
    ''' <summary>
    ''' Holds the wrapped dependency object for the .aspx file and its .vb file, computed once and
    ''' attached to each request in FrameworkInitialize.
    ''' </summary>
    Private Shared __fileDependencies As Object

    ''' <summary>
    ''' Sets the page's virtual path, builds the shared dependency list on first use, and raises the
    ''' script timeout for every instance.
    ''' </summary>
    <DebuggerNonUserCode()>
    Public Sub New()
        MyBase.New()
        Me.AppRelativeVirtualPath = "~/admin/remotesessions/playrecordingshell.aspx"
        If Not __initialized Then
            ' A VB array bound of 1 gives two slots, indices 0 and 1, one for each path below.
            Dim dependencies(1) As String
            dependencies(0) = "~/admin/remotesessions/playrecordingshell.aspx"
            dependencies(1) = "~/admin/remotesessions/playrecordingshell.aspx.vb"
            __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
            __initialized = True
        End If
        ' ScriptTimeout is in seconds, so 30000000 allows about 347 days (30000000 / 86400 ≈
        ' 347.2) before the request is cut off.
        Me.Server.ScriptTimeout = 30000000
    End Sub

    ''' <summary>
    ''' Returning False turns off automatic wiring of handlers by method name such as Page_Load, so
    ''' any page events must be attached explicitly.
    ''' </summary>
    Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
        Get
            Return False
        End Get
    End Property

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control2() As LiteralControl
        Return New LiteralControl(vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf)
    End Function

    ''' <summary>
    ''' Builds the stylesheet link; the leading "~" is resolved against the application root when
    ''' the link renders.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control4() As HtmlLink
        Dim link As New HtmlLink()
        link.Href = "~/App_Themes/stylesheet-8000.css"
        ' IAttributeAccessor writes raw attributes that HtmlLink exposes no property for.
        DirectCast(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
        DirectCast(link, IAttributeAccessor).SetAttribute("type", "text/css")
        Return link
    End Function

    ''' <summary>
    ''' jQuery is emitted before the inline script from __BuildControl__control8, which depends on
    ''' $(document).ready, so this literal must stay ahead of it in the head.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control5() As LiteralControl
        Return New LiteralControl(vbCrLf & "        <script type=""text/javascript"" src=""/App_JScript/jquery-3.4.1.min.js""></script>" & vbCrLf & "    ")
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control7() As LiteralControl
        Return New LiteralControl("Passwordstate")
    End Function

    ''' <summary>
    ''' The title text is added as a parsed child literal rather than set as a property, matching
    ''' how the rest of the tree is filled.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control6() As HtmlTitle
        Dim title As New HtmlTitle()
        Dim titleText As LiteralControl = __BuildControl__control7()
        Dim parser As IParserAccessor = title
        parser.AddParsedSubObject(titleText)
        Return title
    End Function

    ''' <summary>
    ''' An empty Literal placed after the title and before the inline style and script; any text
    ''' assigned to litHead renders at that point in the head.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControllitHead() As Literal
        Dim headLiteral As New Literal()
        litHead = headLiteral
        headLiteral.ID = "litHead"
        Return headLiteral
    End Function

    ''' <summary>
    ''' The CSS gives html, body and form 100% height so that the percentage heights of MainPanel
    ''' and the iframe have a sized parent. On ready, the script hides the loading panel in the top
    ''' window's shell_frame and shows the footer only when GetRadWindow finds a radWindow, so the
    ''' buttons appear only inside a RadWindow popup.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control8() As LiteralControl
        ' Each toggle uses the button's own label as its state: label "Pause" means the recording
        ' is playing, so a click switches the label to "Play" and calls pauseRecording in the
        ' iframe. Scan Ahead works the same way with scanMode(true/false). Both return false so
        ' the LinkButton does not post back.
        Return New LiteralControl(vbCrLf &
            "    <style type=""text/css"">" & vbCrLf &
            "    html, body, form" & vbCrLf &
            "    {" & vbCrLf &
            "        height: 100%;" & vbCrLf &
            "        margin: 0;" & vbCrLf &
            "        padding: 0;" & vbCrLf &
            "        overflow: auto;" & vbCrLf &
            "    }" & vbCrLf &
            "    " & vbCrLf &
            "</style>" & vbCrLf &
            "<script type=""text/javascript"">" & vbCrLf &
            vbCrLf &
            "    $(document).ready(function () {" & vbCrLf &
            "        //If the window.top.shell_frame.HideLoadingPanel() exists, then we need to display the popupFooter so users can close the popup window" & vbCrLf &
            "        " & vbCrLf &
            "        //Hide the loading panel" & vbCrLf &
            "        window.top.shell_frame.HideLoadingPanel();" & vbCrLf &
            vbCrLf &
            "        var wnd = GetRadWindow();" & vbCrLf &
            "        if (wnd) {" & vbCrLf &
            "            $(""#popupFooter"").show();" & vbCrLf &
            "        }" & vbCrLf &
            vbCrLf &
            "        if (!document.getElementById(""remotesession_frame""))" & vbCrLf &
            "            alert('iframe does not exist');" & vbCrLf &
            "    });" & vbCrLf &
            vbCrLf &
            "    " & vbCrLf &
            "    function GetRadWindow() {" & vbCrLf &
            "        var oWindow = null;" & vbCrLf &
            "        if (window.radWindow) oWindow = window.radWindow; //Will work in Moz in all cases, including clasic dialog  " & vbCrLf &
            "        else if (window.frameElement.radWindow) oWindow = window.frameElement.radWindow; //IE (and Moz as well)  " & vbCrLf &
            "        " & vbCrLf &
            "        return oWindow;" & vbCrLf &
            "    }" & vbCrLf &
            vbCrLf &
            "    function Close_Window() {" & vbCrLf &
            "                " & vbCrLf &
            "        if (document.getElementById(""remotesession_frame""))" & vbCrLf &
            "            frames['remotesession_frame'].closeRecording();" & vbCrLf &
            vbCrLf &
            "        GetRadWindow().close();" & vbCrLf &
            "    }" & vbCrLf &
            vbCrLf &
            "    function playPauseRecording() {" & vbCrLf &
            "        var buttonValue = document.getElementById('PauseButton').innerText;" & vbCrLf &
            "        if (buttonValue == 'Pause') {" & vbCrLf &
            "            document.getElementById('PauseButton').innerText = 'Play';" & vbCrLf &
            "            frames['remotesession_frame'].pauseRecording();" & vbCrLf &
            "        }" & vbCrLf &
            "        else {" & vbCrLf &
            "            document.getElementById('PauseButton').innerText = 'Pause';" & vbCrLf &
            "            frames['remotesession_frame'].playRecording();" & vbCrLf &
            "        }" & vbCrLf &
            " " & vbCrLf &
            "        return false;" & vbCrLf &
            "    }" & vbCrLf &
            vbCrLf &
            "    function scanMode() {" & vbCrLf &
            "        var buttonValue = document.getElementById('ScanButton').innerText;" & vbCrLf &
            vbCrLf &
            "        if (buttonValue == 'Scan Ahead') {" & vbCrLf &
            "            document.getElementById('ScanButton').innerText = 'Resume Normal Speed';" & vbCrLf &
            "            frames['remotesession_frame'].scanMode(true);" & vbCrLf &
            "        }" & vbCrLf &
            "        else {" & vbCrLf &
            "            document.getElementById('ScanButton').innerText = 'Scan Ahead';" & vbCrLf &
            "            frames['remotesession_frame'].scanMode(false);" & vbCrLf &
            "        }" & vbCrLf &
            vbCrLf &
            "        return false;" & vbCrLf &
            "    }" & vbCrLf &
            vbCrLf &
            "</script>" & vbCrLf)
    End Function

    ''' <summary>
    ''' Builds the head in fixed order: stylesheet link, jQuery script, title, litHead, then the
    ''' inline style and script that rely on jQuery being loaded first.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control3() As HtmlHead
        ' The string passed to HtmlHead is the tag name it renders.
        Dim head As New HtmlHead("head")
        Dim styleLink As HtmlLink = __BuildControl__control4()
        Dim scriptLiteral As LiteralControl
        Dim title As HtmlTitle
        Dim headLiteral As Literal
        Dim styleLiteral As LiteralControl
        Dim parser As IParserAccessor = head
        parser.AddParsedSubObject(styleLink)
        scriptLiteral = __BuildControl__control5()
        parser.AddParsedSubObject(scriptLiteral)
        title = __BuildControl__control6()
        parser.AddParsedSubObject(title)
        headLiteral = __BuildControllitHead()
        parser.AddParsedSubObject(headLiteral)
        styleLiteral = __BuildControl__control8()
        parser.AddParsedSubObject(styleLiteral)
        Return head
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control9() As LiteralControl
        Return New LiteralControl(vbCrLf & "<body>" & vbCrLf & "    ")
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control10() As LiteralControl
        Return New LiteralControl(vbCrLf & "    ")
    End Function

    ''' <summary>
    ''' The script manager must sit in the form ahead of MainPanel, because the ajax panel needs it
    ''' for its async postbacks.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlRadScriptManager1() As Telerik.Web.UI.RadScriptManager
        Dim scriptManager As New Telerik.Web.UI.RadScriptManager()
        Me.RadScriptManager1 = scriptManager
        scriptManager.ID = "RadScriptManager1"
        ' AsyncPostBackTimeout is in seconds, so 3600 allows one hour per async postback.
        scriptManager.AsyncPostBackTimeout = 3600
        Return scriptManager
    End Function

    ''' <summary>
    ''' Opens outerPageContainer, which is closed at the start of the literal from
    ''' __BuildControl__control15.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control11() As LiteralControl
        Return New LiteralControl(vbCrLf & "    <div id=""outerPageContainer"" class=""outerPageContainer"">" & vbCrLf & "    ")
    End Function

    ''' <summary>
    ''' Opens innerPageContainer, paddingContainer and the title div; the title div is closed by
    ''' __BuildControl__control13 and the other two by __BuildControl__control14.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control12() As LiteralControl
        Return New LiteralControl(vbCrLf &
            "    <div id=""innerPageContainer"" class=""innerPageContainer"" style=""overflow: visible;"">" & vbCrLf &
            "        <div id=""paddingContainer"" class=""paddingContainer"" style=""padding-bottom"">" & vbCrLf &
            "        <div class=""title"">")
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlImage2() As Image
        Dim titleImage As New Image()
        Image2 = titleImage
        ' The theme skin is applied before the properties below are set, so the explicit ID,
        ' ImageUrl and ImageAlign take precedence over skin values.
        titleImage.ApplyStyleSheetSkin(Me)
        titleImage.ID = "Image2"
        titleImage.ImageUrl = "~/images/black-play-16.png"
        titleImage.ImageAlign = ImageAlign.Baseline
        Return titleImage
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control13() As LiteralControl
        Return New LiteralControl("&nbsp;Play Session Recording</div> " & vbCrLf &
            "        <div class=""line"" style=""width: 100%;""></div>  " & vbCrLf &
            vbCrLf &
            "        ")
    End Function

    ''' <summary>
    ''' The iframe needs both an id and a name. The head script finds it with
    ''' getElementById("remotesession_frame") and calls into it through
    ''' frames['remotesession_frame'], which resolves by name.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlremotesession_frame() As HtmlIframe
        Dim sessionFrame As New HtmlIframe()
        remotesession_frame = sessionFrame
        sessionFrame.ID = "remotesession_frame"
        DirectCast(sessionFrame, IAttributeAccessor).SetAttribute("name", "remotesession_frame")
        ' The !important heights let the iframe fill MainPanel despite other stylesheet rules.
        DirectCast(sessionFrame, IAttributeAccessor).SetAttribute("style", "width: 100% !important; height: 100% !important; border: none; BACKGROUND-COLOR:transparent")
        Return sessionFrame
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control14() As LiteralControl
        Return New LiteralControl("  " & vbCrLf &
            vbCrLf &
            "        </div>" & vbCrLf &
            "        <br /><br />" & vbCrLf &
            "        </div>" & vbCrLf &
            "    ")
    End Function

    ''' <summary>
    ''' MainPanel wraps the title and the iframe in fixed order, with width and height set as
    ''' percentages. Together with the 100% page CSS, this lets the recording fill the popup.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlMainPanel() As Telerik.Web.UI.RadAjaxPanel
        Dim panel As New Telerik.Web.UI.RadAjaxPanel()
        Me.MainPanel = panel
        panel.ApplyStyleSheetSkin(Me)
        panel.ID = "MainPanel"
        Dim openingLiteral As LiteralControl
        Dim titleImage As Image
        Dim titleLiteral As LiteralControl
        Dim sessionFrame As HtmlIframe
        Dim closingLiteral As LiteralControl
        Dim parser As IParserAccessor
        panel.Width = New Unit(100.0R, UnitType.Percentage)
        panel.Height = New Unit(100.0R, UnitType.Percentage)
        panel.CssClass = "mainPanel"
        openingLiteral = __BuildControl__control12()
        parser = panel
        parser.AddParsedSubObject(openingLiteral)
        titleImage = __BuildControlImage2()
        parser.AddParsedSubObject(titleImage)
        titleLiteral = __BuildControl__control13()
        parser.AddParsedSubObject(titleLiteral)
        sessionFrame = __BuildControlremotesession_frame()
        parser.AddParsedSubObject(sessionFrame)
        closingLiteral = __BuildControl__control14()
        parser.AddParsedSubObject(closingLiteral)
        Return panel
    End Function

    ''' <summary>
    ''' Closes outerPageContainer and opens the footer with display:none; the ready handler reveals
    ''' it only inside a RadWindow. The fileInfo paragraph starts empty.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControl__control15() As LiteralControl
        Return New LiteralControl(vbCrLf &
            "    </div>" & vbCrLf &
            "        <div class=""popupFooter"" id=""popupFooter"" style=""display: none;"">" & vbCrLf &
            "            <p id=""fileInfo"" style=""float: left; margin-top: -3px; padding-left: 20px;""></p>" & vbCrLf &
            "            ")
    End Function

    ''' <summary>
    ''' The client handler returns playPauseRecording's false, which cancels the LinkButton
    ''' postback. The button only toggles playback in the iframe. CausesValidation is off so a click
    ''' never triggers page validation.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlPauseButton() As LinkButton
        Dim button As New LinkButton()
        PauseButton = button
        button.ApplyStyleSheetSkin(Me)
        button.ID = "PauseButton"
        button.CssClass = "stLink2"
        button.Text = "Pause"
        button.CausesValidation = False
        ' The initial label "Pause" must match the string playPauseRecording compares against, or
        ' the first click would take the wrong branch.
        button.OnClientClick = "return playPauseRecording();"
        Return button
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control16() As LiteralControl
        Return New LiteralControl(vbCrLf & "            ")
    End Function

    ''' <summary>
    ''' Same pattern as PauseButton, toggling scan speed through scanMode.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlScanButton() As LinkButton
        Dim button As New LinkButton()
        ScanButton = button
        button.ApplyStyleSheetSkin(Me)
        button.ID = "ScanButton"
        button.CssClass = "stLink2"
        ' "Scan Ahead" must match the label scanMode tests for, since the label is the only record
        ' of the current mode.
        button.Text = "Scan Ahead"
        button.CausesValidation = False
        button.OnClientClick = "return scanMode();"
        Return button
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control17() As LiteralControl
        Return New LiteralControl(vbCrLf & "            ")
    End Function

    ''' <summary>
    ''' Close_Window calls closeRecording in the iframe when the iframe exists, then closes the
    ''' enclosing RadWindow.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlCloseButton() As LinkButton
        Dim button As New LinkButton()
        CloseButton = button
        button.ApplyStyleSheetSkin(Me)
        button.ID = "CloseButton"
        button.CssClass = "stLink2"
        button.Text = "Close"
        button.CausesValidation = False
        button.OnClientClick = "Close_Window();"
        ' The right margin is set as a raw style attribute, which keeps the last footer link off
        ' the popup's edge.
        DirectCast(button, IAttributeAccessor).SetAttribute("style", "margin-right: 25px;")
        Return button
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control18() As LiteralControl
        Return New LiteralControl(vbCrLf & "        </div>" & vbCrLf)
    End Function

    ''' <summary>
    ''' Builds the form in markup order: spacer, script manager, outer container, MainPanel, then
    ''' the footer with the Pause, Scan Ahead and Close buttons and their spacers.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Function __BuildControlform1() As HtmlForm
        Dim form As New HtmlForm()
        form1 = form
        form.ID = "form1"
        Dim leadingLiteral As LiteralControl = __BuildControl__control10()
        Dim closeLinkButton As LinkButton
        Dim footerEndLiteral As LiteralControl
        Dim scriptManager As Telerik.Web.UI.RadScriptManager
        Dim containerLiteral As LiteralControl
        Dim panel As Telerik.Web.UI.RadAjaxPanel
        Dim footerLiteral As LiteralControl
        Dim pauseLinkButton As LinkButton
        Dim pauseSpacer As LiteralControl
        Dim scanLinkButton As LinkButton
        Dim scanSpacer As LiteralControl
        Dim parser As IParserAccessor = form
        parser.AddParsedSubObject(leadingLiteral)
        scriptManager = __BuildControlRadScriptManager1()
        parser.AddParsedSubObject(scriptManager)
        containerLiteral = __BuildControl__control11()
        parser.AddParsedSubObject(containerLiteral)
        panel = __BuildControlMainPanel()
        parser.AddParsedSubObject(panel)
        footerLiteral = __BuildControl__control15()
        parser.AddParsedSubObject(footerLiteral)
        pauseLinkButton = __BuildControlPauseButton()
        parser.AddParsedSubObject(pauseLinkButton)
        pauseSpacer = __BuildControl__control16()
        parser.AddParsedSubObject(pauseSpacer)
        scanLinkButton = __BuildControlScanButton()
        parser.AddParsedSubObject(scanLinkButton)
        scanSpacer = __BuildControl__control17()
        parser.AddParsedSubObject(scanSpacer)
        closeLinkButton = __BuildControlCloseButton()
        parser.AddParsedSubObject(closeLinkButton)
        footerEndLiteral = __BuildControl__control18()
        parser.AddParsedSubObject(footerEndLiteral)
        Return form
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control19() As LiteralControl
        Return New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>")
    End Function

    ''' <summary>
    ''' Builds the whole page under __ctrl, which is this instance when called from
    ''' FrameworkInitialize.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Sub __BuildControlTree(ByVal __ctrl As admin_remotesessions_playrecordingshell_aspx)
        ' With Always, view state for this page is encrypted regardless of whether any control
        ' asks for it.
        __ctrl.ViewStateEncryptionMode = ViewStateEncryptionMode.Always
        ' Culture is set up before any child is built, so culture-dependent values created during
        ' the build use the request's culture.
        Me.InitializeCulture()
        Dim openingLiteral As LiteralControl = __BuildControl__control2()
        Dim head As HtmlHead
        Dim bodyLiteral As LiteralControl
        Dim form As HtmlForm
        Dim closingLiteral As LiteralControl
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(openingLiteral)
        head = __BuildControl__control3()
        parser.AddParsedSubObject(head)
        bodyLiteral = __BuildControl__control9()
        parser.AddParsedSubObject(bodyLiteral)
        form = __BuildControlform1()
        parser.AddParsedSubObject(form)
        closingLiteral = __BuildControl__control19()
        parser.AddParsedSubObject(closingLiteral)
    End Sub

    ''' <summary>
    ''' Order matters here: the base setup runs first, then the control tree is built, the shared
    ''' file dependencies are attached, and finally request validation is switched on.
    ''' </summary>
    <DebuggerNonUserCode()>
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        __BuildControlTree(Me)
        Me.AddWrappedFileDependencies(__fileDependencies)
        ' Enables request validation, so potentially dangerous input in form, query string or
        ' cookie values raises an error when those collections are read.
        Me.Request.ValidateInput()
    End Sub

    ''' <summary>
    ''' Returns a fixed value that ASP.NET uses to tie posted view state to this page type; it must
    ''' stay stable across requests.
    ''' </summary>
    <DebuggerNonUserCode()>
    Public Overrides Function GetTypeHashCode() As Integer
        Return 1798966583
    End Function

    ''' <summary>
    ''' Hands the request to the base page processing with no extra work.
    ''' </summary>
    <DebuggerNonUserCode()>
    Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
        MyBase.ProcessRequest(context)
    End Sub

End Class
End Namespace
