Imports OpenQA.Selenium
Imports OpenQA.Selenium.Chrome

' Runs against the example page that ./run.sh serves.
Public Class GridTests
    Private Const Site As String = "http://127.0.0.1:8080/Default.aspx"
    ''' <summary>
    ''' The import=1 flag selects one list of letters for account 1 and status Open; the first test
    ''' shows that import=0 gives a different list, LC13 and LC14.
    ''' </summary>
    Private Const Example As String = Site & "?account=1&status=Open&import=1"
    Private ReadOnly Client As New HttpClient()

    ''' <summary>
    ''' Imitates an ASP.NET grid postback. It first does a fresh GET to pull the page's __VIEWSTATE,
    ''' then posts it with the grid as event target, so each call makes two requests. Arguments
    ''' follow the grid's "Command$value" form, such as "Page$2".
    ''' </summary>
    Private Function PostBack(ByVal argument As String) As String
        Dim viewState = Regex.Match(Client.GetStringAsync(Example).Result, "id=""__VIEWSTATE"" value=""([^""]*)""").Groups(1).Value
        Dim form As New FormUrlEncodedContent(New Dictionary(Of String, String) From {
            {"__EVENTTARGET", "uxGrid$uxLCTaskGrid"}, {"__EVENTARGUMENT", argument}, {"__VIEWSTATE", viewState}})
        Return Client.PostAsync(Example, form).Result.Content.ReadAsStringAsync().Result
    End Function

    ''' <summary>
    ''' Collects, in page order, the text of every element whose whole content is LC followed by
    ''' digits.
    ''' </summary>
    Private Shared Function LcNumbers(ByVal html As String) As IEnumerable(Of String)
        Return Regex.Matches(html, ">(LC\d+)<").Select(Function(m) m.Groups(1).Value)
    End Function

    <Fact>
    Public Sub ListsTheAccountsLettersTenToAPage()
        Dim html = Client.GetStringAsync(Example).Result
        ' Ten LC links appear on page one, and the pager test expects LC11 and LC12 on page two.
        Assert.Equal(10, Regex.Matches(html, "class=""lc_link"">LC\d+<").Count)
        Assert.Contains(">LC10</span>", html)
        Assert.Contains("<td align=""left"">1002</td><td align=""left"">Open</td><td align=""left"">03/01/2026</td>", html)
        ' The angle brackets must come out HTML-encoded in the rendered cell.
        Assert.Contains("Steel &lt;grade A&gt; bars", html)
        Dim exports = Client.GetStringAsync(Site & "?account=1&status=Open&import=0").Result
        Assert.Equal({"LC13", "LC14"}, LcNumbers(exports))
    End Sub

    <Fact>
    Public Sub PagerShowsTheRemainingLetters()
        Dim html = PostBack("Page$2")
        Assert.Equal({"LC11", "LC12"}, LcNumbers(html))
    End Sub

    <Fact>
    Public Sub SelectingARowSetsSystemIdToItsReferenceNo()
        ' "Select$1" selects row index 1 of the first page.
        Assert.Contains("Selected: 1002", PostBack("Select$1"))
    End Sub

    <Fact>
    Public Sub LoadErrorIsShownAsAnAlert()
        Dim response = Client.GetAsync(Site & "?account=abc&status=Open&import=1").Result
        Dim html = response.Content.ReadAsStringAsync().Result
        Assert.Equal(200, CInt(response.StatusCode))
        Assert.Contains("alert(""Incorrect integer value: \u0027abc\u0027", html)
        Assert.DoesNotContain("class=""lc_link""", html)
    End Sub

    <Fact>
    Public Sub ClickingAnLcNumberOpensThatLetter()
        ' Needs Chromium and chromedriver installed at these fixed paths.
        Dim options As New ChromeOptions With {.BinaryLocation = "/usr/bin/chromium"}
        options.AddArguments("--headless", "--no-sandbox", "--disable-gpu", "--disable-background-networking")
        Using driver As New ChromeDriver(ChromeDriverService.CreateDefaultService("/usr/bin/chromedriver"), options)
            driver.Navigate().GoToUrl(Example)
            ' The LC number is a span rather than a link, so the click must navigate through
            ' client script to the detail view with the letter's id.
            driver.FindElement(By.XPath("//span[text()='LC7']")).Click()
            Assert.EndsWith("Default.aspx?view=detail&id=7", driver.Url)
        End Using
    End Sub
End Class
