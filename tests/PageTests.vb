Imports OpenQA.Selenium
Imports OpenQA.Selenium.Chrome
Imports OpenQA.Selenium.Support.UI
Imports Xunit

''' <summary>The page as a browser uses it, served by the site that the test command starts.</summary>
Public Class PageTests

    ''' <summary>
    ''' Drives PendingBillRefund.aspx over HTTP with PageClient and, in the last test, in headless
    ''' Chromium through Selenium, checking the page's HTML and the rows left in the database. xUnit
    ''' makes a new instance for each test, so the constructor runs before every one. It deletes
    ''' outlet OP1's requests and adds P-1 to P-4 afresh, while the outlet, settings and authority
    ''' rows go in only when missing. P-3 is cancelled and P-4 is dated yesterday, so a listing of
    ''' today alone holds P-1 and P-2.
    ''' </summary>
    Private ReadOnly _page As New PageClient
    ''' <summary>
    ''' Today in the dd/MM/yyyy form, used to find the date boxes filled with it.
    ''' </summary>
    Private ReadOnly _today As String = Date.Today.ToString("dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture)

    ''' <summary>The signed-in outlet OP1 of hospital H1 (web.config), with only these tests' requests.</summary>
    Public Sub New()
        Scalar("DELETE FROM REFUNDREQMAST WHERE OU_CODE = 'OP1'")
        Scalar("INSERT INTO OUTLET VALUES ('OP1', 'H1', 'Pharmacy', 'A') ON CONFLICT DO NOTHING")
        ' The page builds photo URLs from this path, as /Images\PatientPhoto\101.jpg shows.
        Scalar("INSERT INTO HOSPITALSETTINGS VALUES ('H1', '/Images') ON CONFLICT DO NOTHING")
        ' A9 belongs to hospital H2 and must not reach H1's list.
        Scalar("INSERT INTO DISCAUTHORITY VALUES ('A1', 'H1', 'Medical Superintendent'), ('A2', 'H1', 'Accounts Manager'), ('A9', 'H2', 'Other Hospital') ON CONFLICT DO NOTHING")
        AddRequest("H1", "OP1", "P-1", "0000000101", "Asha", Date.Today, strPhoto:="101.jpg")
        AddRequest("H1", "OP1", "P-2", "0000000102", "Binu", Date.Today)
        AddRequest("H1", "OP1", "P-3", "0000000101", "Asha", Date.Today, strCancel:="Y")
        AddRequest("H1", "OP1", "P-4", "0000000102", "Binu", Date.Today.AddDays(-1))
    End Sub

    Private Function Listed() As String()
        ' Reads the serial numbers from the rows' hidRefundNo fields in page order.
        Return Text.RegularExpressions.Regex.Matches(_page.Html, "hidRefundNo[^>]*value=""([^""]*)""").
            Cast(Of Text.RegularExpressions.Match)().Select(Function(m) m.Groups(1).Value).ToArray()
    End Function

    <Fact>
    Public Sub OpensWithTodaysPendingRequestsAndTheAuthorities()
        Dim strHtml As String = _page.Open()

        Assert.Equal(2, Text.RegularExpressions.Regex.Matches(strHtml, "value=""" & _today & """").Count)
        Assert.Equal({"P-1", "P-2"}, Listed())
        Assert.Contains("src='/Images\PatientPhoto\101.jpg'", strHtml)
        Assert.Contains("src='../Img/nophoto.png'", strHtml)
        Assert.Contains("SetDatatable();", strHtml)
        ' Authorities sort by description, so A2 comes before A1, both after the --Select-- entry
        ' of value 0, and A9 stays out.
        Assert.Matches("<option [^>]*value=""0"">--Select--</option>\s*<option [^>]*value=""A2"">Accounts Manager</option>\s*<option [^>]*value=""A1"">Medical Superintendent</option>\s*</select>", strHtml)
    End Sub

    <Fact>
    Public Sub SearchesByPatientNumberWithoutZerosAndByName()
        _page.Open()

        ' The dates are emptied, so yesterday's P-4 is found too, ahead of P-2; "102" is looked up
        ' as 0000000102.
        _page.Post("txtSearchPatientID", "102", "txtSearchFromdate", "", "txtSearchToDate", "", "__EVENTTARGET", PageClient.Prefix & "btnSearchPendBillRefund")
        Assert.Equal({"P-4", "P-2"}, Listed())
        Assert.Contains("value=""0000000102""", _page.Html)

        ' Only Asha matches "sh"; her P-3 is cancelled and stays out.
        _page.Post("txtSearchPatientID", "", "txtSearchPatientName", "sh", "__EVENTTARGET", PageClient.Prefix & "btnSearchPendBillRefund")
        Assert.Equal({"P-1"}, Listed())

        AddRequest("H1", "OP1", "P-6", "0000000106", "Mary D'Souza", Date.Today)
        ' The case differs and the name holds an apostrophe, yet the search still finds the row.
        _page.Post("txtSearchPatientName", "mary d'souza", "__EVENTTARGET", PageClient.Prefix & "btnSearchPendBillRefund")
        Assert.Equal({"P-6"}, Listed())
    End Sub

    <Theory>
    <InlineData("01/12/2026", "", "ShowError('Warning' , 'Please enter to date');")>
    <InlineData("", "01/12/2026", "ShowError('Warning' , 'Please enter from date');")>
    <InlineData("02/12/2026", "01/12/2026", "ShowError('Warning','From date cannot be greater than to date');")>
    Public Sub WarnsOfAMissingOrReversedDate(ByVal strFrom As String, ByVal strTo As String, ByVal strWarning As String)
        _page.Open()

        _page.Post("txtSearchFromdate", strFrom, "txtSearchToDate", strTo, "__EVENTTARGET", PageClient.Prefix & "btnSearchPendBillRefund")

        Assert.Contains(strWarning, _page.Html)
        ' The date picker script comes back only when a date is missing, not for a reversed range.
        Assert.Equal(strFrom = "" Or strTo = "", _page.Html.Contains("ShowdatePicker();"))
        Assert.Empty(Listed())
    End Sub

    <Fact>
    Public Sub CancelWithNothingSelectedWarns()
        _page.Open()

        ' Only the button is posted, with no checkbox, as when a user clicks Cancel with nothing
        ' ticked.
        _page.Post("btnCancelRefund", "Cancel [Alt+C]")

        Assert.Contains("ShowError('Warning','Select an item for cancel ');", _page.Html)
        ' 'N' sorts below 'Y', so a maximum of N shows that neither request was cancelled.
        Assert.Equal("N", Scalar("SELECT MAX(RFC_CANCEL) FROM REFUNDREQMAST WHERE RRC_SLNO IN ('P-1', 'P-2')"))
    End Sub

    <Fact>
    Public Sub CancelsTheSelectedRequests()
        _page.Open()

        ' ctl01 and ctl02 are the first two repeater rows, P-1 and P-2 in listed order. The reason
        ' and the authority go in both the hidden and the visible fields.
        _page.Post("rptBillrefund$ctl01$chkRefundCancel", "on", "rptBillrefund$ctl02$chkRefundCancel", "on",
                   "hdnreason", "Paid twice", "hdnauthcode", "A1", "txtreason", "Paid twice", "DdlAuthority", "A1", "btnCancelRefund", "Cancel [Alt+C]")

        Assert.Contains("ShowError('Info','Data cancelled successfully')", _page.Html)
        Assert.Empty(Listed())
        ' The stored reason joins the text and the authority code; COUNT comes back as a 64-bit
        ' Long.
        Assert.Equal(2L, Scalar("SELECT COUNT(*) FROM REFUNDREQMAST WHERE RRC_SLNO IN ('P-1', 'P-2') AND RFC_CANCEL = 'Y' AND RFC_APC_REASON = 'Paid twice | Authority : A1' AND RFC_CANUSER = 'U1'"))
    End Sub

    <Fact>
    Public Sub RefreshListsNewRequests()
        _page.Open()
        ' The request is added after the page loaded, so only the refresh can bring it in.
        AddRequest("H1", "OP1", "P-5", "0000000102", "Binu", Date.Today)

        _page.Post("__EVENTTARGET", PageClient.Prefix & "btnRefreshReturn")

        Assert.Equal({"P-1", "P-2", "P-5"}, Listed())
    End Sub

    <Fact>
    Public Sub CancelsEveryListedRequestInTheBrowser()
        Dim objOptions As New ChromeOptions With {.BinaryLocation = "/usr/bin/chromium"}
        objOptions.AddArguments("--headless", "--no-sandbox", "--disable-gpu", "--disable-quic", "--no-first-run", "--disable-background-networking",
                                "--disable-component-update", "--disable-sync", "--user-data-dir=" & IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString()))
        Using objDriver As New ChromeDriver(ChromeDriverService.CreateDefaultService("/usr/bin", "chromedriver"), objOptions)
            Dim objWait As New WebDriverWait(objDriver, TimeSpan.FromSeconds(20))
            objDriver.Navigate().GoToUrl(PageClient.Url)

            objDriver.FindElement(By.Id("btnToolSearch")).Click()
            ' Selecting by the end of the name skips the generated prefix.
            objDriver.FindElement(By.CssSelector("[name$='$btnClearSearch']")).Click()
            objDriver.FindElement(By.CssSelector("[name$='$btnCancelRefund']")).Click()
            objWait.Until(Function(d) d.FindElement(By.Id("divAlert")).Text = "Warning: Select an item for cancel")
            objDriver.FindElement(By.CssSelector("[name$='$ChkAll']")).Click()
            objDriver.FindElement(By.CssSelector("[name$='$txtreason']")).SendKeys("Paid twice")
            objDriver.FindElement(By.CssSelector("[name$='$DdlAuthority'] option[value='A1']")).Click()
            objDriver.FindElement(By.CssSelector("[name$='$btnCancelRefund']")).Click()

            objWait.Until(Function(d) d.FindElement(By.Id("divAlert")).Text = "Info: Data cancelled successfully")
            Assert.Equal("", objDriver.FindElement(By.CssSelector("[name$='$txtSearchFromdate']")).GetAttribute("value"))
        End Using
        Assert.Equal(2L, Scalar("SELECT COUNT(*) FROM REFUNDREQMAST WHERE RRC_SLNO IN ('P-1', 'P-2') AND RFC_CANCEL = 'Y' AND RFC_APC_REASON = 'Paid twice | Authority : A1'"))
        ' P-4 was not among the rows that ChkAll ticked, so it stays uncancelled.
        Assert.Equal("N", Scalar("SELECT RFC_CANCEL FROM REFUNDREQMAST WHERE RRC_SLNO = 'P-4'"))
    End Sub

End Class
