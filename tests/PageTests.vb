''' <summary>
''' The list's rules and Save's error paths, through the page as the site serves it.
''' </summary>
Public Class PageTests
    ''' <summary>
    ''' xUnit makes a new instance for each test, so each test has its own client; the cookie
    ''' container keeps the session cookie between the GET and the POST of PostSave.
    ''' </summary>
    Private ReadOnly Client As New Net.Http.HttpClient(New Net.Http.HttpClientHandler With {.CookieContainer = New Net.CookieContainer})

    <Fact>
    Public Async Function ListsOnlyTheOpenRequisitionsOfTheHospitalOnThatDay() As Task
        Dim day = FreshDay(New Date(2001, 2, 3))
        ' The next day is cleared as well, because OfNextDay is added there.
        FreshDay(day.AddDays(1))
        ' Midnight is the lower bound and is included; 23.9 hours is 23:54, still inside the day.
        AddRequisition(HoCode, "AdmissionRequest", day, "ListedAtMidnight")
        AddRequisition(HoCode, "OBRequest", day.AddHours(23.9), "ListedLateOB")
        AddRequisition("OtherHospital", "AdmissionRequest", day.AddHours(9), "OfOtherHospital")
        ' The next day's midnight falls on the exclusive upper bound, so this row stays out.
        AddRequisition(HoCode, "AdmissionRequest", day.AddDays(1), "OfNextDay")
        AddRequisition(HoCode, "AdmissionRequest", day.AddHours(9), "AlreadyClosed", close:="Y")

        Dim html = Await Client.GetStringAsync(PageUrl(day))

        Assert.Contains("ListedAtMidnight", html)
        Assert.Contains("ListedLateOB", html)
        Assert.DoesNotContain("OfOtherHospital", html)
        Assert.DoesNotContain("OfNextDay", html)
        Assert.DoesNotContain("AlreadyClosed", html)
    End Function

    <Fact>
    Public Async Function EmptyVdateListsToday() As Task
        ' GUID suffixes keep the names unique, because this test uses the real today, which
        ' FreshDay does not clear.
        Dim today = "Today" & Guid.NewGuid().ToString("N")
        Dim yesterday = "Yesterday" & Guid.NewGuid().ToString("N")
        AddRequisition(HoCode, "OBRequest", Date.Now, today)
        AddRequisition(HoCode, "OBRequest", Date.Now.AddDays(-1), yesterday)

        Dim html = Await Client.GetStringAsync(PageUrl(Nothing))
        ' Removing "?vdate=" drops the query string entirely, to check that a missing vdate
        ' behaves like an empty one.
        Dim withoutVdate = Await Client.GetAsync(PageUrl(Nothing).Replace("?vdate=", ""))
        Dim htmlWithoutVdate = Await withoutVdate.Content.ReadAsStringAsync()

        ' The rows are deleted before the asserts, so a failing assert leaves nothing behind on
        ' today.
        Scalar("DELETE FROM ip_admission_requisition WHERE ptc_ptname IN (@p0, @p1)", today, yesterday)
        Assert.Contains(today, html)
        Assert.DoesNotContain(yesterday, html)
        Assert.Equal(Net.HttpStatusCode.OK, withoutVdate.StatusCode)
        Assert.Contains(today, htmlWithoutVdate)
        Assert.DoesNotContain(yesterday, htmlWithoutVdate)
    End Function

    <Fact>
    Public Async Function SaveWithNothingTickedCannotSaveAndChangesNothing() As Task
        Dim day = FreshDay(New Date(2001, 2, 5))
        Dim slno = AddRequisition(HoCode, "AdmissionRequest", day.AddHours(8), "NotTicked")

        ' With no extra fields, only the hidden fields and btSave are posted, so no row is ticked.
        Dim html = Await PostSave(PageUrl(day))

        Assert.Contains("ShowError('Info','Data cannot be saved. ')", html)
        Assert.Equal("N", Scalar("SELECT vrc_close FROM ip_admission_requisition WHERE vrq_slno = @p0", slno))
    End Function

    <Fact>
    Public Async Function SaveOfASerialNumberThatIsNotANumberCannotSaveAndIsLogged() As Task
        Dim day = FreshDay(New Date(2001, 2, 6))
        AddRequisition(HoCode, "AdmissionRequest", day.AddHours(8), "BadSerial")
        ' The log's length before the post; only text after this offset is searched, so older
        ' entries cannot satisfy the assert. It is 0 when the log does not exist yet.
        Dim logged = If(IO.File.Exists(LogFile), New IO.FileInfo(LogFile).Length, 0)

        ' Ticks a repeater row's checkbox and replaces its serial with text that cannot be read as
        ' a number.
        Dim html = Await PostSave(PageUrl(day), "rptAdmissionRqstn$ctl01$chkReqClose", "on", "rptAdmissionRqstn$ctl01$hdslno", "not a number")

        Assert.Contains("ShowError('Info','Data cannot be saved. ')", html)
        Dim log = IO.File.ReadAllText(LogFile)
        Assert.Contains("SaveAdmissionRequisition", log.Substring(CInt(logged)))
    End Function

    ''' <summary>Loads the page, then posts its form back through Save with the given fields (name, value, ...).</summary>
    Private Async Function PostSave(url As String, ParamArray fields As String()) As Task(Of String)
        Dim html = Await Client.GetStringAsync(url)
        ' Posting btSave with its caption tells WebForms which button caused the postback, so the
        ' Save handler runs.
        Dim form As New Dictionary(Of String, String) From {{"btSave", "Save"}}
        ' Copies the page's hidden fields whose names start with "__", such as the view state,
        ' HTML-decoded, so the POST is accepted as a postback of this page; the pattern needs name
        ' before value in the tag.
        For Each hidden As Text.RegularExpressions.Match In Text.RegularExpressions.Regex.Matches(html, "name=""(__\w+)""[^>]*value=""([^""]*)""")
            form(hidden.Groups(1).Value) = Net.WebUtility.HtmlDecode(hidden.Groups(2).Value)
        Next
        ' The fields come in pairs, name then value; a later pair replaces an earlier value or a
        ' hidden field of the same name.
        For i = 0 To fields.Length - 1 Step 2
            form(fields(i)) = fields(i + 1)
        Next
        Dim response = Await Client.PostAsync(url, New Net.Http.FormUrlEncodedContent(form))
        ' Returns the body whatever the status code, so the tests can look for the page's
        ' messages.
        Return Await response.Content.ReadAsStringAsync()
    End Function
End Class
