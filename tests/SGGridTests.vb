Imports OpenQA.Selenium
Imports OpenQA.Selenium.Chrome
Imports Xunit

' The SG grid's jobs, tried in headless Chromium on the example page that start.sh serves.
Public Class SGGridTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test gets its own headless browser,
    ''' closed again in Dispose.
    ''' </summary>
    Private ReadOnly _driver As ChromeDriver

    Public Sub New()
        Dim options As New ChromeOptions
        options.BinaryLocation = "/usr/bin/chromium"
        options.AddArguments("--headless", "--no-sandbox", "--disable-gpu", "--disable-background-networking")
        _driver = New ChromeDriver(ChromeDriverService.CreateDefaultService("/usr/bin", "chromedriver"), options)
        ' Each test starts on the list of Pending SGs of account 100.
        _driver.Navigate().GoToUrl("http://localhost:8080/Default.aspx?status=Pending&account=100")
    End Sub

    Private Function Rows() As List(Of String)
        ' A data row is any table row holding an lc_link span; its Text joins the cell texts with
        ' spaces, which the assertions rely on.
        Return _driver.FindElements(By.XPath("//tr[td//span[@class='lc_link']]")).Select(Function(row) row.Text).ToList()
    End Function

    <Fact>
    Public Sub ListShowsTheFirstTenSGsOfTheAccountAndStatus()
        Dim list As List(Of String) = Rows()
        Assert.Equal(10, list.Count)
        Assert.Equal("SG1001 SD-1001 Pending 02/11/2026 Applicant 1 officer1 Goods 1", list(0))
        Assert.Equal("SG1010 SD-1010 Pending 11/11/2026 Applicant 10 officer1 Goods 10", list(9))
    End Sub

    <Fact>
    Public Sub PageTwoShowsTheRest()
        _driver.FindElement(By.LinkText("2")).Click()
        ' The pager posts back after Click returns: wait for page 2's link to page 1.
        _driver.Manage().Timeouts().ImplicitWait = TimeSpan.FromSeconds(10)
        _driver.FindElement(By.LinkText("1"))
        ' The first word of each row is its SG id.
        Assert.Equal({"SG1011", "SG1012", "SG1013"}, Rows().Select(Function(row) row.Split(" "c)(0)))
    End Sub

    <Fact>
    Public Sub ClickingAnIdOpensTheSG()
        _driver.FindElement(By.ClassName("lc_link")).Click()
        ' The link keeps the page's query string and adds the sgid of the clicked row.
        Assert.EndsWith("/Default.aspx?status=Pending&account=100&sgid=1001", _driver.Url)
    End Sub

    <Fact>
    Public Sub LoadFailureIsShownAsAMessage()
        ' Without an account the load fails, and the failure comes back as a browser alert.
        _driver.Navigate().GoToUrl("http://localhost:8080/Default.aspx?status=Pending")
        Dim alert As IAlert = _driver.SwitchTo().Alert()
        Assert.Equal("Parameter '@AccountId' must have its value set", alert.Text)
        ' The alert must be closed before the driver can read the page again.
        alert.Accept()
        Assert.Empty(Rows())
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Quit closes the browser and ends its chromedriver process.
        _driver.Quit()
    End Sub
End Class
