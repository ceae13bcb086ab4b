Imports OpenQA.Selenium
Imports OpenQA.Selenium.Chrome
Imports Xunit

''' <summary>The page's markup and scripts in headless Chromium: the entry rows work and Save shows its result.</summary>
Public Class VitalsBrowserTests

    ''' <summary>
    ''' Drives the real page in a browser so its client scripts run: the Fahrenheit field fills as
    ''' the user types, and Save posts back and lists the entry.
    ''' </summary>
    <Fact>
    Public Sub TypedVitalsSaveWithTheSuccessMessageAndTheNewRow()
        Dim options As New ChromeOptions With {.BinaryLocation = "/usr/bin/chromium"}
        ' Runs Chromium headless, and without a sandbox, GPU, sync or background updates, so the
        ' test can run on a server with no display.
        options.AddArguments("--headless", "--no-sandbox", "--disable-gpu", "--disable-quic", "--no-first-run", "--disable-background-networking", "--disable-component-update", "--disable-sync")
        Using driver As New ChromeDriver(ChromeDriverService.CreateDefaultService("/usr/bin", "chromedriver"), options)
            driver.Navigate().GoToUrl(PageClient.BaseUrl & "NS/Vitals.aspx?IpNo=IP0002&DoCode=D001")
            driver.FindElement(By.Id("rptVitals1_txtTemp")).SendKeys("37.1")
            ' The page fills the Fahrenheit box as Celsius is typed: 37.1 × 9 / 5 + 32 = 98.78.
            Assert.Equal("98.78", driver.FindElement(By.Id("rptVitals1_txtTempFaren")).GetAttribute("value"))
            driver.FindElement(By.Id("rptVitals1_txtPulse")).SendKeys("131")
            driver.FindElement(By.Id("btSave")).Click()
            Dim message As IWebElement = driver.FindElement(By.Id("divMessage"))
            ' Waits up to 50 × 100 ms = 5 s for the message to become visible after the postback.
            For i As Integer = 1 To 50
                If message.Displayed Then Exit For
                Threading.Thread.Sleep(100)
            Next
            Assert.Contains("The vitals are saved.", message.Text)
            ' Rows are listed newest first, so the first repeater item (ctl01) holds the new
            ' entry.
            Assert.Contains("37.1", driver.FindElement(By.Id("rptVitals1_ctl01_trvital_0")).Text)
        End Using
    End Sub
End Class
