Imports System.Globalization
Imports Cylaza.Sysatro.CAS.Core
Imports Cylaza.Sysatro.CAS.Domain
Imports Xunit

''' <summary>
''' Checks BillingBLL, PatientBLL and GenFunction against the hospital database, adding rows with
''' TestDb's AddOutlet and AddRequest and reading them back through the classes under test or
''' through Scalar. Each test works on outlet codes of its own, so requests that other tests add
''' never enter its listing.
''' </summary>
Public Class DomainTests

    ''' <summary>
    ''' Keeps the row order, so comparing with an array checks the sort as well.
    ''' </summary>
    Private Shared Function SlNos(ByVal dtRows As DataTable) As String()
        Return dtRows.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("RRC_SLNO"))).ToArray()
    End Function

    <Fact>
    Public Sub ListsOnlyTheOutletsPendingRequests()
        AddOutlet("DL1", "H1", "A")
        AddOutlet("DL2", "H1", "A")
        AddRequest("H1", "DL1", "DL1-2", "0000000101", "Asha", Date.Today, strPhoto:="101.jpg")
        AddRequest("H1", "DL1", "DL1-1", "0000000102", "Binu", Date.Today.AddDays(-1))
        AddRequest("H1", "DL1", "DL1-3", "0000000101", "Asha", Date.Today, strCancel:="Y")
        AddRequest("H1", "DL2", "DL2-1", "0000000101", "Asha", Date.Today)

        Dim dtRows As DataTable = New BillingBLL().GetPendingBillRefund("DL1", "")

        ' DL1-3 is cancelled and DL2-1 belongs to another outlet, so both are left out; DL1-1,
        ' dated yesterday, sorts ahead of DL1-2.
        Assert.Equal({"DL1-1", "DL1-2"}, SlNos(dtRows))
        Assert.Equal("101.jpg", dtRows.Rows(1)("PtPhoto"))
        ' Row 1 is DL1-2 with its photo; DL1-1 has no photo, and COALESCE turns it into "".
        Assert.Equal("", dtRows.Rows(0)("PtPhoto"))
        ' The name comes from user U1, whom AddRequest inserts for every request.
        Assert.Equal("Clerk One", dtRows.Rows(0)("USC_NAME"))
    End Sub

    <Fact>
    Public Sub ApprovalOutletListsApprovedRequestsWithThePagesFilter()
        AddOutlet("DA1", "H1", "R")
        AddRequest("H1", "DA1", "DA1-1", "0000000201", "Chitra", Date.Today, strApproved:="Y")
        AddRequest("H1", "DA1", "DA1-2", "0000000201", "Chitra", Date.Today)
        Dim objBill As New BillingBLL

        Assert.Equal("R", objBill.RefundRequestStatus("DA1"))
        ' The filter is passed in the form GetPendingBillRefund expects, starting with AND; DA1-2
        ' keeps the default approval "N" and drops out.
        Assert.Equal({"DA1-1"}, SlNos(objBill.GetPendingBillRefund("DA1", " AND REFUNDREQMAST.RFC_APPROVED='Y' ")))
    End Sub

    <Fact>
    Public Sub DateRangeFilterKeepsBothEndDays()
        AddOutlet("DD1", "H1", "A")
        AddRequest("H1", "DD1", "DD1-1", "0000000301", "Deepa", New Date(2026, 3, 9))
        AddRequest("H1", "DD1", "DD1-2", "0000000301", "Deepa", New Date(2026, 3, 10))
        AddRequest("H1", "DD1", "DD1-3", "0000000301", "Deepa", New Date(2026, 3, 12))
        AddRequest("H1", "DD1", "DD1-4", "0000000301", "Deepa", New Date(2026, 3, 13))
        ' The bounds are 10 and 12 March, so the requests on the 9th and the 13th fall out while
        ' both end days stay in.
        Dim strQry As String = " AND  (REFUNDREQMAST.RFD_DATE) >=TO_DATE ('10/03/2026 00:00:00', 'dd/MM/yyyy hh24:mi:ss') AND  (REFUNDREQMAST.RFD_DATE) <=TO_DATE ('12/03/2026 23:59:59', 'dd/MM/yyyy hh24:mi:ss')"

        Assert.Equal({"DD1-2", "DD1-3"}, SlNos(New BillingBLL().GetPendingBillRefund("DD1", strQry)))
    End Sub

    <Fact>
    Public Sub UpdateCancelsOnlyTheListedRequests()
        AddOutlet("DU1", "H1", "A")
        AddRequest("H1", "DU1", "DU1-1", "0000000401", "Elsa", Date.Today)
        AddRequest("H1", "DU1", "DU1-2", "0000000402", "Fathima", Date.Today)
        AddRequest("H1", "DU1", "DU1-3", "0000000401", "Elsa", Date.Today)
        Dim lstItems As New List(Of BillingDto) From {
            New BillingDto With {.RFC_CANCEL = "Y"c, .RRC_SLNO = "DU1-1", .PT_NO = "0000000401", .RFC_APC_REASON = "Paid twice | Authority : A1"},
            New BillingDto With {.RFC_CANCEL = "Y"c, .RRC_SLNO = "DU1-2", .PT_NO = "0000000402", .RFC_APC_REASON = "Paid twice | Authority : A1"}}

        ' Only DU1-1 and DU1-2 are named, so DU1-3 must remain listed.
        Assert.True(New BillingBLL().UpdateBillRefund("H1", "127.0.0.9", "U7", lstItems))

        Assert.Equal({"DU1-3"}, SlNos(New BillingBLL().GetPendingBillRefund("DU1", "")))
        ' The concatenation shows every stored value at once; the boolean becomes the text true
        ' when the cancel time lies within the last minute.
        Assert.Equal("Y|Paid twice | Authority : A1|U7|127.0.0.9|true",
                     Scalar("SELECT RFC_CANCEL || '|' || RFC_APC_REASON || '|' || RFC_CANUSER || '|' || RFC_CANIPADDR || '|' || (RFD_CANDATE > LOCALTIMESTAMP - INTERVAL '1 minute') FROM REFUNDREQMAST WHERE RRC_SLNO = 'DU1-2'"))
    End Sub

    <Fact>
    Public Sub UpdateNamingAnUnknownRequestChangesNothing()
        AddOutlet("DX1", "H1", "A")
        AddRequest("H1", "DX1", "DX1-1", "0000000501", "Gita", Date.Today)
        ' DX1-2 belongs to hospital H2, so the update for H1 finds no row for it and the whole
        ' transaction rolls back, leaving DX1-1 pending as well.
        AddRequest("H2", "DX1", "DX1-2", "0000000501", "Gita", Date.Today)
        Dim lstItems As New List(Of BillingDto) From {
            New BillingDto With {.RFC_CANCEL = "Y"c, .RRC_SLNO = "DX1-1", .PT_NO = "0000000501", .RFC_APC_REASON = "r"},
            New BillingDto With {.RFC_CANCEL = "Y"c, .RRC_SLNO = "DX1-2", .PT_NO = "0000000501", .RFC_APC_REASON = "r"}}

        Assert.False(New BillingBLL().UpdateBillRefund("H1", "127.0.0.9", "U7", lstItems))

        Assert.Equal({"DX1-1", "DX1-2"}, SlNos(New BillingBLL().GetPendingBillRefund("DX1", "")))
    End Sub

    <Fact>
    Public Sub PatientNumberIsPaddedOnlyWhenAllDigits()
        Dim objPatient As New PatientBLL
        ' "42" gains eight zeros to reach ten characters, while a number already ten characters
        ' long and a name come back unchanged.
        Assert.Equal("0000000042", objPatient.PatientNumberConvert("42"))
        Assert.Equal("0000000042", objPatient.PatientNumberConvert("0000000042"))
        Assert.Equal("Asha", objPatient.PatientNumberConvert("Asha"))
    End Sub

    <Fact>
    Public Sub ConvertToDateRefusesAnotherFormat()
        Dim dtDate As DateTime
        Assert.True(New GenFunction().ConvertToDate("31/12/2026", dtDate, "dd/MM/yyyy"))
        Assert.Equal(New Date(2026, 12, 31), dtDate)
        Assert.False(New GenFunction().ConvertToDate("2026-12-31", dtDate, "dd/MM/yyyy"))
    End Sub

    <Fact>
    Public Sub AddToLogFileAppendsTheMessageTheExceptionAndTheTexts()
        Dim strFolder As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Logs")
        ' Deleting the folder leaves exactly one log file for Single to find. The folder is read
        ' as Logs, which must match the LogFolder setting.
        If IO.Directory.Exists(strFolder) Then IO.Directory.Delete(strFolder, True)

        Call New GenFunction().AddToLogFile("Method : LoadData", New InvalidOperationException("no connection"), "first text", "")

        Dim strLog As String = IO.File.ReadAllText(IO.Directory.GetFiles(strFolder).Single())
        ' An exception that was never thrown has no stack trace, so its text is one line, and the
        ' empty second text adds no line.
        Assert.Matches("^\d\d/\d\d/\d{4} \d\d:\d\d:\d\d Method : LoadData\r?\nSystem.InvalidOperationException: no connection\r?\nfirst text\r?\n$", strLog)
    End Sub

End Class
