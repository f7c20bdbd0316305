''' <summary>Headless Debian chromium, signed in once, on the README's example host page.</summary>
Public Class Browser
    Implements IDisposable

    ''' <summary>
    ''' Selenium's driver for the one browser; OpenPopup leaves it inside the popup frame, and later
    ''' calls use whatever frame it was last switched to.
    ''' </summary>
    Public ReadOnly Driver As ChromeDriver

    Public Sub New()
        Dim options As New ChromeOptions With {.BinaryLocation = "/usr/bin/chromium"}
        options.AddArguments("--headless", "--no-sandbox", "--disable-gpu", "--disable-quic", "--no-first-run",
                             "--disable-background-networking", "--disable-component-update", "--disable-sync")
        Driver = New ChromeDriver(ChromeDriverService.CreateDefaultService("/usr/bin", "chromedriver"), options)
        ' The sign-in form signs in any non-empty user name and redirects to ReturnUrl, so after
        ' the click the forms cookie is set and the browser is on the example page.
        Driver.Navigate().GoToUrl(Site.Url & "/login.aspx?ReturnUrl=%2fexample.html")
        Driver.FindElement(By.Name("UserName")).SendKeys("tester")
        Driver.FindElement(By.CssSelector("input[type=submit]")).Click()
    End Sub

    ''' <summary>Opens the popup for recording 42 and waits, inside it, for its footer.</summary>
    Public Sub OpenPopup()
        Driver.Navigate().GoToUrl(Site.Url & "/example.html?SessionRecordingID=42")
        ' The driver stays inside the popup frame after this, so callers find the popup's controls
        ' directly.
        Driver.SwitchTo().Frame("popup")
        WaitFor(Function() Driver.FindElement(By.Id("popupFooter")).Displayed)
    End Sub

    Public Sub WaitFor(condition As Func(Of Boolean))
        Dim wait As New WebDriverWait(Driver, TimeSpan.FromSeconds(10))
        ' While the popup loads or posts back, its elements and frames may not exist yet or may be
        ' replaced; these errors count as not yet, until 10 seconds pass.
        wait.IgnoreExceptionTypes(GetType(NoSuchElementException), GetType(StaleElementReferenceException), GetType(NoSuchFrameException))
        wait.Until(Function(d) condition())
    End Sub

    ''' <summary>What the framed player shows in the element with this ID.</summary>
    Public Function Player(id As String) As String
        ' The player's frame is a child of the popup frame; returning to the parent leaves the
        ' caller in the popup, where it started.
        Driver.SwitchTo().Frame("remotesession_frame")
        Dim shown = Driver.FindElement(By.Id(id)).GetDomProperty("textContent")
        Driver.SwitchTo().ParentFrame()
        Return shown
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Driver.Quit()
    End Sub

End Class
