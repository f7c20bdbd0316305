''' <summary>The popup's controls in a browser, through the example host page.</summary>
Public Class PopupTests
    Implements IClassFixture(Of Browser)

    Private ReadOnly browser As Browser
    Private ReadOnly driver As ChromeDriver

    Public Sub New(browser As Browser)
        Me.browser = browser
        driver = browser.Driver
        browser.OpenPopup()
    End Sub

    <Fact>
    Public Sub InTheAppsPopupTheLoadingPanelIsHiddenAndTheControlsShown()
        Assert.True(driver.FindElement(By.Id("PauseButton")).Displayed)
        Assert.True(driver.FindElement(By.Id("ScanButton")).Displayed)
        Assert.True(driver.FindElement(By.Id("CloseButton")).Displayed)
        driver.SwitchTo().DefaultContent().SwitchTo().Frame("shell_frame")
        Assert.False(driver.FindElement(By.Id("loadingPanel")).Displayed)
    End Sub

    ''' <summary>Clicks the button twice: it reads toggledText and the player shows toggledShown, then both go back.</summary>
    Private Sub AssertToggles(buttonId As String, playerField As String, text As String, shown As String, toggledText As String, toggledShown As String)
        Dim button = driver.FindElement(By.Id(buttonId))
        Assert.Equal(shown, browser.Player(playerField))

        button.Click()
        Assert.Equal(toggledText, button.Text)
        Assert.Equal(toggledShown, browser.Player(playerField))

        button.Click()
        Assert.Equal(text, button.Text)
        Assert.Equal(shown, browser.Player(playerField))
    End Sub

    <Fact>
    Public Sub PauseThenPlay()
        AssertToggles("PauseButton", "state", "Pause", "playing", "Play", "paused")
    End Sub

    <Fact>
    Public Sub ScanAheadThenResumeNormalSpeed()
        AssertToggles("ScanButton", "speed", "Scan Ahead", "normal speed", "Resume Normal Speed", "scanning")
    End Sub

    <Fact>
    Public Sub CloseClosesTheRecordingAndThePopup()
        ' The postback that follows Close replaces the player, so the test notes what the player
        ' showed right after closeRecording, and marks this copy of the page.
        driver.ExecuteScript("window.beforePostback = true; var player = frames['remotesession_frame'], close = player.closeRecording;" &
                             "player.closeRecording = function () { close(); top.closedPlayerState = player.document.getElementById('state').textContent; };")

        driver.FindElement(By.Id("CloseButton")).Click()

        driver.SwitchTo().DefaultContent()
        Assert.Equal("closed", CStr(driver.ExecuteScript("return window.closedPlayerState;")))
        Assert.False(driver.FindElement(By.Id("popup")).Displayed)
        driver.SwitchTo().Frame("popup")
        browser.WaitFor(Function() CBool(driver.ExecuteScript("return document.readyState == 'complete' && !window.beforePostback;")))
        Assert.Equal("42", browser.Player("recording"))
    End Sub

End Class
