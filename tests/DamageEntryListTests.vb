Imports System.Net.Http
Imports System.Text.RegularExpressions
Imports OpenQA.Selenium
Imports OpenQA.Selenium.Chrome
Imports OpenQA.Selenium.Support.UI
Imports Xunit

''' <summary>
''' The page as ./serve test serves it: the SQL Server stand-in with tests/data.sql, then
''' mono-fastcgi-server4 behind nginx on 127.0.0.1:8080. The scripts' jobs run in headless chromium.
''' </summary>
Public Class DamageEntryListTests
    Implements IDisposable

    ''' <summary>
    ''' Every request goes to this one page: the browser tests open it in chromium, and the others
    ''' fetch and post it directly through Http.
    ''' </summary>
    Private Const PageUrl As String = "http://127.0.0.1:8080/Laundry/DamageEntryList.aspx"
    Private Shared ReadOnly Http As New HttpClient()
    ''' <summary>
    ''' Stays Nothing in the tests that use only Http, which is why Dispose quits it with ?. and
    ''' does nothing when no browser was started; xUnit builds a new instance for each test, so each
    ''' browser test gets its own browser and Dispose closes it after that test.
    ''' </summary>
    Private page As ChromeDriver

    Public Sub Dispose() Implements IDisposable.Dispose
        page?.Quit()
    End Sub

    Private Sub OpenInBrowser()
        Dim options As New ChromeOptions() With {.BinaryLocation = "/usr/bin/chromium"}
        options.AddArguments("--headless", "--no-sandbox", "--disable-gpu", "--disable-background-networking",
                             "--disable-component-update", "--disable-sync", "--no-first-run")
        page = New ChromeDriver(ChromeDriverService.CreateDefaultService("/usr/bin", "chromedriver"), options)
        page.Navigate().GoToUrl(PageUrl)
    End Sub

    Private Sub WaitFor(condition As Func(Of IWebDriver, Boolean))
        ' Until polls the condition until it returns True and throws WebDriverTimeoutException
        ' after 30 seconds, so a condition that never holds fails the test instead of hanging it.
        Call New WebDriverWait(page, TimeSpan.FromSeconds(30)).Until(condition)
    End Sub

    ''' <summary>Show in the browser; returns the cells' text of each listed row.</summary>
    Private Function ShowInBrowser(fromDate As String, toDate As String) As String()()
        page.FindElement(By.Id("txtFRMdate")).SendKeys(fromDate)
        page.FindElement(By.Id("txtTOdate")).SendKeys(toDate)
        page.FindElement(By.Id("btnSearchDate")).Click()
        ' Waits for at least one listed row, so this helper only suits ranges that hold entries; a
        ' range with none would time out here.
        WaitFor(Function(d) d.FindElements(By.CssSelector("#divRpt tr.TableData")).Count > 0)
        Return ListedRows()
    End Function

    Private Function ListedRows() As String()()
        Return page.FindElements(By.CssSelector("#divRpt tr.TableData")).
            Select(Function(row) row.FindElements(By.TagName("td")).Select(Function(cell) cell.Text).ToArray()).ToArray()
    End Function

    ''' <summary>Show as a plain form post; returns the page.</summary>
    Private Shared Function PostShow(fromDate As String, toDate As String) As String
        ' A fresh GET supplies the __VIEWSTATE that the post sends back, so the page treats the
        ' post as a postback; if the field is missing, the regex group is empty and an empty value
        ' is posted.
        Dim viewState = Regex.Match(Http.GetStringAsync(PageUrl).Result, "id=""__VIEWSTATE"" value=""([^""]*)""").Groups(1).Value
        ' __EVENTTARGET carries the button's full control name, so the post raises the Show click;
        ' the field names must match the names the page renders for the two date boxes.
        Dim form As New FormUrlEncodedContent(New Dictionary(Of String, String) From {
            {"__VIEWSTATE", viewState}, {"__EVENTTARGET", "ctl00$ContentPlaceHolder1$btnSearchDate"}, {"__EVENTARGUMENT", ""},
            {"ctl00$ContentPlaceHolder1$txtFRMdate", fromDate}, {"ctl00$ContentPlaceHolder1$txtTOdate", toDate}})
        Return Http.PostAsync(PageUrl, form).Result.Content.ReadAsStringAsync().Result
    End Function

    <Fact>
    Public Sub OpeningThePageShowsTheSearchAndNoData()
        Dim response = Http.GetAsync(PageUrl).Result
        Dim html = response.Content.ReadAsStringAsync().Result
        Assert.True(response.IsSuccessStatusCode, html)
        Assert.Contains("Damage Entry List", html)
        Assert.Contains("id=""txtFRMdate""", html)
        Assert.Contains("id=""txtTOdate""", html)
        Assert.Contains("value=""Show""", html)
        Assert.Contains("No Data Found !", html)
    End Sub

    <Fact>
    Public Sub ShowListsTheEntriesOfTheRangeNumberedInDateOrderWithoutLeavingThePage()
        OpenInBrowser()
        ' A full page load would replace the window object and lose this flag, so reading it back
        ' at the end shows that Show updated the list in place.
        page.ExecuteScript("window.stayed = true;")
        Dim rows = ShowInBrowser("01/03/2026", "05/03/2026")
        Assert.Equal({"1", "01/03/2026", "Towel", "1", "Burn", ""}, rows(0))
        ' The expected texts keep the < and & from the stored data; cell.Text would show "Torn &
        ' stained" if the page had rendered that markup as HTML instead of as text.
        Assert.Equal({"2", "05/03/2026", "Bed <Sheet>", "2", "Torn & <b>stained</b>", ""}, rows(1))
        Assert.Equal(2, rows.Length)
        Assert.Equal("EditDamageEntry('7');", page.FindElements(By.CssSelector("#divRpt img"))(1).GetAttribute("onclick"))
        Assert.False(page.FindElement(By.Id("infodiv")).Displayed)
        Assert.Equal(True, page.ExecuteScript("return window.stayed;"))
    End Sub

    <Theory>
    <InlineData("21/03/2026", "31/03/2026")>
    <InlineData("", "05/03/2026")>
    Public Sub ShowWithoutEntriesOrWithoutAValidDateSaysNoDataFound(fromDate As String, toDate As String)
        Dim html = PostShow(fromDate, toDate)
        ' The to-date must come back in hidToDate even when there is no valid range, as with the
        ' empty from-date case.
        Assert.Matches("id=""hidToDate""[^>]*value=""" & toDate, html)
        Assert.Matches("id=""infodiv""[^>]*display: ?block", html)
        Assert.DoesNotContain("class=""TableData""", html)
    End Sub

    <Fact>
    Public Sub TheCalendarWritesThePickedDayIntoTheBox()
        OpenInBrowser()
        page.FindElement(By.Id("txtTOdate")).Click()
        page.FindElement(By.XPath("//div[@id='divCal']//a[text()='15']")).Click()
        ' The calendar opens on the current month, so picking 15 gives day 15 of today's month in
        ' the box's dd/MM/yyyy form.
        Assert.Equal("15/" & Date.Today.ToString("MM/yyyy"), page.FindElement(By.Id("txtTOdate")).GetAttribute("value"))
        Assert.False(page.FindElement(By.Id("divCal")).Displayed)
    End Sub

    <Fact>
    Public Sub EditingAnEntrySavesItAndRefreshesTheList()
        OpenInBrowser()
        ShowInBrowser("10/03/2026", "10/03/2026")
        page.ExecuteScript("window.stayed = true;")
        page.FindElement(By.CssSelector("#divRpt img")).Click()
        Dim quantity = page.FindElement(By.Id("txtEditQty"))
        Dim remark = page.FindElement(By.Id("txtEditRemark"))
        Assert.Equal("3", quantity.GetAttribute("value"))
        Assert.Equal("Loose button", remark.GetAttribute("value"))
        quantity.Clear()
        quantity.SendKeys("6")
        remark.Clear()
        remark.SendKeys("Sewn <again>")
        page.FindElement(By.Id("btnEditSave")).Click()
        ' Saving refreshes the list asynchronously, so the test waits for the new quantity before
        ' reading the remark.
        WaitFor(Function(d) ListedRows()(0)(3) = "6")
        Assert.Equal("Sewn <again>", ListedRows()(0)(4))
        Assert.Equal(True, page.ExecuteScript("return window.stayed;"))
    End Sub

    <Fact>
    Public Sub AQuantityThatIsNotANumberIsRefused()
        OpenInBrowser()
        ShowInBrowser("20/03/2026", "20/03/2026")
        page.FindElement(By.CssSelector("#divRpt img")).Click()
        ' SendKeys adds to the text already in the boxes, so the quantity becomes the old value
        ' followed by "x" and the remark becomes "Frayed again".
        page.FindElement(By.Id("txtEditQty")).SendKeys("x")
        page.FindElement(By.Id("txtEditRemark")).SendKeys(" again")
        page.FindElement(By.Id("btnEditSave")).Click()
        WaitFor(Function(d) d.FindElement(By.Id("lblEditMsg")).Text <> "")
        Assert.Equal("Quantity must be a number.", page.FindElement(By.Id("lblEditMsg")).Text)
        ' A separate form post reads the list from the server again, showing that the refused edit
        ' left the stored remark "Frayed" unchanged.
        Dim html = PostShow("20/03/2026", "20/03/2026")
        Assert.Contains("Frayed", html)
        Assert.DoesNotContain("Frayed again", html)
    End Sub
End Class
