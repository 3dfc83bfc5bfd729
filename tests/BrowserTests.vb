''' <summary>
''' Headless Chromium (Debian's chromium and chromium-driver), shared by the browser tests.
''' </summary>
Public Class Browser
    Implements IDisposable

    ''' <summary>
    ''' The one driver that every test of BrowserTests shares through the class fixture; the tests
    ''' run against it one after another, so each test first navigates to its own page.
    ''' </summary>
    Public ReadOnly Driver As ChromeDriver

    Public Sub New()
        ' Chromium is found at Debian's path; the flags run it headless and cut background traffic
        ' (networking, component updates, sync, QUIC) and first-run prompts, so the browser does
        ' little besides loading the page.
        Dim options As New ChromeOptions With {.BinaryLocation = "/usr/bin/chromium"}
        options.AddArguments("--headless", "--no-sandbox", "--disable-gpu", "--disable-quic", "--no-first-run",
                             "--disable-background-networking", "--disable-component-update", "--disable-sync")
        ' The driver service looks for the chromedriver executable in /usr/bin, beside the
        ' chromium binary.
        Driver = New ChromeDriver(ChromeDriverService.CreateDefaultService("/usr/bin", "chromedriver"), options)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Quit ends the browser and its driver process, not just one window; the fixture disposes
        ' it once, after the last test of the class.
        Driver.Quit()
    End Sub
End Class

''' <summary>
''' What a user does on the page, in a browser against the site as the start command runs it.
''' </summary>
Public Class BrowserTests
    Implements IClassFixture(Of Browser)

    Private ReadOnly Driver As ChromeDriver

    Public Sub New(browser As Browser)
        Driver = browser.Driver
    End Sub

    ''' <summary>Waits up to ten seconds for the condition; the panel may replace what it reads meanwhile.</summary>
    Private Sub WaitFor(condition As Func(Of Boolean))
        ' Polls every 100 ms; once the condition is still false after the ten seconds, Assert.True
        ' fails the test with "timed out".
        Dim until = Date.Now.AddSeconds(10)
        Do Until Holds(condition)
            Assert.True(Date.Now < until, "timed out")
            Threading.Thread.Sleep(100)
        Loop
    End Sub

    ''' <summary>
    ''' A StaleElementReferenceException means the element being read was replaced by a partial
    ''' update; counting that as "not yet" lets WaitFor read again.
    ''' </summary>
    Private Shared Function Holds(condition As Func(Of Boolean)) As Boolean
        Try
            Return condition()
        Catch ex As StaleElementReferenceException
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reads the third cell (index 2) of each visible requisition row, in page order; the tests
    ''' compare it with the names given to AddRequisition.
    ''' </summary>
    Private Function ShownNames() As String()
        Return Driver.FindElements(By.CssSelector("tr.ClassReqRow")).Where(Function(r) r.Displayed).
            Select(Function(r) r.FindElements(By.TagName("td"))(2).Text).ToArray()
    End Function

    <Fact>
    Public Sub TypeFilterReloadsTheListInPlace()
        ' FreshDay empties the day, so only the two rows added here can appear.
        Dim day = FreshDay(New Date(2001, 3, 1))
        AddRequisition(HoCode, "AdmissionRequest", day.AddHours(9), "Admission")
        AddRequisition(HoCode, "OBRequest", day.AddHours(10), "Obstetric")
        Driver.Navigate().GoToUrl(PageUrl(day))
        ' A full page reload would clear this marker, so finding it at the end shows that the
        ' filters reloaded only the panel.
        Driver.ExecuteScript("window.notReloaded = true")

        Driver.FindElement(By.Id("rdoOBRqst")).Click()
        ' WaitFor instead of a plain assert, because the list changes asynchronously after the
        ' click.
        WaitFor(Function() ShownNames().SequenceEqual({"Obstetric"}))
        Driver.FindElement(By.Id("rdoAdmissionRqst")).Click()
        WaitFor(Function() ShownNames().SequenceEqual({"Admission"}))
        Driver.FindElement(By.Id("rdoAll")).Click()
        WaitFor(Function() ShownNames().SequenceEqual({"Admission", "Obstetric"}))

        ' The script returns Boolean True only while the marker survives; after a reload it would
        ' return null.
        Assert.Equal(True, Driver.ExecuteScript("return window.notReloaded"))
    End Sub

    <Fact>
    Public Sub ListShowsTenRowsAPage()
        Dim day = FreshDay(New Date(2001, 3, 2))
        ' Twelve rows, one minute apart; the list is ordered by request time, so Row1 to Row10
        ' fill page one and Row11 and Row12 page two.
        For i = 1 To 12
            AddRequisition(HoCode, "AdmissionRequest", day.AddMinutes(i), "Row" & i)
        Next
        Driver.Navigate().GoToUrl(PageUrl(day))

        Assert.Equal(Enumerable.Range(1, 10).Select(Function(i) "Row" & i), ShownNames())
        Driver.FindElement(By.LinkText("2")).Click()
        Assert.Equal({"Row11", "Row12"}, ShownNames())
    End Sub

    <Fact>
    Public Sub PickingARowShowsItsRemarks()
        Dim day = FreshDay(New Date(2001, 3, 3))
        AddRequisition(HoCode, "AdmissionRequest", day.AddHours(9), "First", "Needs a bed")
        AddRequisition(HoCode, "AdmissionRequest", day.AddHours(10), "Second", "Wheelchair, ward 3")
        Driver.Navigate().GoToUrl(PageUrl(day))

        ' Index 1 is the second row, "Second", because 10:00 sorts after 9:00.
        Driver.FindElements(By.CssSelector("tr.ClassReqRow"))(1).Click()

        Assert.Equal("Wheelchair, ward 3", Driver.FindElement(By.Id("txtFRemarks")).GetAttribute("value"))
    End Sub

    <Fact>
    Public Sub SaveClosesTheTickedRows()
        Dim day = FreshDay(New Date(2001, 3, 4))
        Dim kept = AddRequisition(HoCode, "AdmissionRequest", day.AddHours(9), "StaysOpen")
        Dim closed = AddRequisition(HoCode, "OBRequest", day.AddHours(10), "GetsClosed")
        Driver.Navigate().GoToUrl(PageUrl(day))

        ' The second checkbox ticks "GetsClosed", the OBRequest row at 10:00, and leaves
        ' "StaysOpen" open.
        Driver.FindElements(By.CssSelector("tr.ClassReqRow input[type=checkbox]"))(1).Click()
        Driver.FindElement(By.Id("btSave")).Click()

        WaitFor(Function() Driver.FindElement(By.Id("divMessage")).Text.Contains("Data Updated Successfully"))
        Assert.Equal({"StaysOpen"}, ShownNames())
        ' The query joins the close flag, the closing user and whether a close date was set;
        ' PostgreSQL renders the boolean as "true", and UserCode is the one the sign-in puts into
        ' the session.
        Assert.Equal($"Y {UserCode} true", Scalar("SELECT vrc_close || ' ' || vrc_closeduscode || ' ' || (vrc_closeddate IS NOT NULL) FROM ip_admission_requisition WHERE vrq_slno = @p0", closed))
        Assert.Equal("N", Scalar("SELECT vrc_close FROM ip_admission_requisition WHERE vrq_slno = @p0", kept))
    End Sub

    <Fact>
    Public Sub CloseClosesTheWindow()
        ' Nothing gives an empty vdate, which lists today.
        Driver.Navigate().GoToUrl(PageUrl(Nothing))
        Dim opener = Driver.CurrentWindowHandle
        ' Opens the page from script, because browsers let script close only windows that script
        ' opened; this gives Close a window it can shut.
        Driver.ExecuteScript($"window.open('{PageUrl(Nothing)}', 'requisitions')")
        WaitFor(Function() Driver.WindowHandles.Count = 2)
        Driver.SwitchTo().Window(Driver.WindowHandles.First(Function(h) h <> opener))

        Driver.FindElement(By.Id("btnClose")).Click()

        ' Success is the handle count dropping back to one; switching back leaves the shared
        ' driver on a live window for the next test.
        WaitFor(Function() Driver.WindowHandles.Count = 1)
        Driver.SwitchTo().Window(opener)
    End Sub
End Class
