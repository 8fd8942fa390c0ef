Imports System.Web
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls
Imports Cylaza.Sysatro.CAS.Core
Imports Cylaza.Sysatro.CAS.Domain

Partial Class Billing_PendingBillRefund
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' Lists the pending bill refund requests for the session's outlet in a repeater and lets the
    ''' user cancel the rows they tick. On first load both date boxes are set to today, the list is
    ''' loaded and the authority dropdown is filled. After that, the search, refresh and cancel
    ''' postbacks all go through LoadData. LoadData builds an SQL condition fragment from the search
    ''' boxes and passes it to BillingBLL.GetPendingBillRefund. Cancelling reads the checkbox and
    ''' hidden fields of the rows that the last LoadData bound. The session values OutletCode,
    ''' HoCode and UserCode are used across these steps.
    ''' </summary>
    Private _genfun As New GenFunction

    Protected Sub Page_Load(sender As Object, e As EventArgs) Handles Me.Load

        Try
            If Not Me.Page.IsPostBack Then
                ' Both boxes are filled, so the first load applies the date condition and lists
                ' only today's refund requests.
                txtSearchFromdate.Value = _genfun.GetDateString(Date.Now, "dd/MM/yyyy")
                txtSearchToDate.Value = _genfun.GetDateString(Date.Now, "dd/MM/yyyy")
                LoadData()
                ' The authority list is bound only on the first load. The reset after a cancel
                ' sets SelectedIndex 0 and expects the placeholder item to be there.
                LoadAuthority(Session("HoCode"))
            End If
        Catch ex As Exception
            _genfun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try

    End Sub

    Private Sub LoadData()
        Dim outletcode = Session("OutletCode")
        Dim objSettings As New SettingsBLL
        Dim objHosSettings As New HospitalSettingsDto
        Dim objBill As New BillingBLL
        Dim strQry As String
        Dim dtStore As New Data.DataTable
        strQry = ""

        Dim fromdate As DateTime
        ' Parsing is day-first (dd/MM/yyyy). If a box is blank, its DateTime stays at
        ' DateTime.MinValue.
        If Not txtSearchFromdate.Value = "" Then
            Dim strSearchFromdate As String = txtSearchFromdate.Value.Trim()
            _genfun.ConvertToDate(strSearchFromdate, fromdate, "dd/MM/yyyy")
        End If
        Dim toDate As DateTime
        If Not txtSearchToDate.Value = "" Then
            Dim strSearchToDate As String = txtSearchToDate.Value.Trim()
            _genfun.ConvertToDate(strSearchToDate, toDate, "dd/MM/yyyy")
        End If

        ' The repeater is emptied before validation, so any Exit Sub below leaves an empty list on
        ' the page rather than the previous results.
        rptBillrefund.DataSource = Nothing
        rptBillrefund.DataBind()
        Try
            objHosSettings = objSettings.GetHospitalSettings()

            If txtSearchPatientID.Value.Trim() <> "" And txtSearchPatientID.Value.Trim().Length > 0 Then
                Dim ObjPatient As New PatientBLL
                ' The converted patient number is written back into the box, so the user sees the
                ' exact value that was searched. Single quotes are doubled before it goes into the
                ' SQL literal.
                txtSearchPatientID.Value = ObjPatient.PatientNumberConvert(txtSearchPatientID.Value.Trim)
                strQry = strQry & " AND REFUNDREQMAST.PT_NO =  '" & txtSearchPatientID.Value.Trim().Replace("'", "''") & "'   "
            End If

            If txtSearchPatientName.Value.Trim() <> "" And txtSearchPatientName.Value.Trim().Length > 0 Then
                ' The name match is a case-insensitive substring search: both sides are
                ' upper-cased and the input is wrapped in % wildcards.
                strQry = strQry & " AND UPPER( PATIENT.PTC_PTNAME)  LIKE '%" & txtSearchPatientName.Value.Trim().ToUpper().Replace("'", "''") & "%'  "
            End If
            ' If exactly one date is filled, a warning is shown, the date picker is reopened and
            ' nothing is loaded.
            If txtSearchFromdate.Value <> "" And txtSearchToDate.Value = "" Then
                _genfun.RunScript(Me, "ShowError('Warning' , 'Please enter to date');", True)
                _genfun.RunScript(Me, "ShowdatePicker();", True)
                Exit Sub
            ElseIf txtSearchFromdate.Value = "" And txtSearchToDate.Value <> "" Then
                _genfun.RunScript(Me, "ShowError('Warning' , 'Please enter from date');", True)
                _genfun.RunScript(Me, "ShowdatePicker();", True)
                Exit Sub
            End If
            ' When both boxes are blank, both dates are MinValue, so this check does not trip and
            ' no date condition is added.
            If fromdate > toDate Then
                _genfun.RunScript(Me, "ShowError('Warning','From date cannot be greater than to date');", False)
                Exit Sub
            End If
            If Not txtSearchFromdate.Value = "" And Not txtSearchToDate.Value = "" Then
                If fromdate > toDate Then
                    _genfun.RunScript(Me, "ShowError('Warning','From date cannot be greater than to date');", False)
                    Exit Sub
                Else
                    ' The range covers whole days. It runs from 00:00:00 on the from date to
                    ' 23:59:59 on the to date, so equal dates give that full day. InvariantCulture
                    ' keeps the "/" separators matching the TO_DATE format whatever the server
                    ' culture is.
                    strQry = strQry & " AND  (REFUNDREQMAST.RFD_DATE) >=TO_DATE ('" & fromdate.ToString("dd/MM/yyyy 00:00:00", System.Globalization.CultureInfo.InvariantCulture) & "', 'dd/MM/yyyy hh24:mi:ss') AND  (REFUNDREQMAST.RFD_DATE) <=TO_DATE ('" & toDate.ToString("dd/MM/yyyy 23:59:59", System.Globalization.CultureInfo.InvariantCulture) & "', 'dd/MM/yyyy hh24:mi:ss')"
                End If
            End If
            ' When the outlet's refund request status is "R", only requests with RFC_APPROVED =
            ' 'Y' are listed.
            Dim strRefundReqStatus As String = objBill.RefundRequestStatus(outletcode)
            If strRefundReqStatus = "R" Then
                strQry = strQry & " AND REFUNDREQMAST.RFC_APPROVED='Y' "
            End If

            dtStore = objBill.GetPendingBillRefund(outletcode, strQry)
            Dim dcPatientPhoto As New System.Data.DataColumn
            dcPatientPhoto.ColumnName = "Photo"
            ' The Photo column is added after the fill. Its DefaultValue gives every existing row
            ' the same folder path under WebImagePath.
            dcPatientPhoto.DefaultValue = objHosSettings.WebImagePath & "\PatientPhoto\"
            dtStore.Columns.Add(dcPatientPhoto)
            rptBillrefund.DataSource = dtStore
            rptBillrefund.DataBind()
            ' The client-side SetDatatable script is registered only after a successful bind.
            _genfun.RunScript(Me, "SetDatatable();", True)
        Catch ex As Exception
            _genfun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
            _genfun.RunScript(Me, "ShowError('Error','Something went wrong');", False)
            dtStore.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' There is no Try here because LoadData catches and logs its own exceptions.
    ''' </summary>
    Protected Sub btnSearchPendBillRefund_ServerClick(sender As Object, e As EventArgs) Handles btnSearchPendBillRefund.ServerClick
        LoadData()
    End Sub
    Protected Sub btnRefreshReturn_ServerClick(sender As Object, e As EventArgs) Handles btnRefreshReturn.ServerClick
        Try
            LoadData()
        Catch ex As Exception
            _genfun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
            _genfun.RunScript(Me, "ShowError('Warning','Failed to cancel data')", False)
        End Try

    End Sub
    Protected Sub btnCancelRefund_Click(sender As Object, e As EventArgs) Handles btnCancelRefund.Click
        Try
            Dim ischeck As Boolean = False
            ' The loop stops at the first ticked box. It only confirms that at least one row is
            ' selected before saving.
            For i As Integer = 0 To rptBillrefund.Items.Count - 1
                Dim ChkRefundReqCancel As HtmlInputCheckBox = CType(rptBillrefund.Items(i).FindControl("chkRefundCancel"), HtmlInputCheckBox)
                If ChkRefundReqCancel.Checked = True Then
                    ischeck = True
                    Exit For
                End If
            Next
            If ischeck = False Then
                _genfun.RunScript(Me, "ShowError('Warning','Select an item for cancel '); $('[name$=""$chkRefundCancel""]').first().focus();", False)
                Exit Sub
            End If

            ' On success, the reason, authority code and dropdown are cleared and the list is
            ' reloaded before the confirmation message is shown.
            If SaveRefundCancellation() Then
                txtreason.Text = ""
                hdnreason.Value = ""
                hdnauthcode.Value = ""
                DdlAuthority.SelectedIndex = 0
                LoadData()
                _genfun.RunScript(Me, "ShowError('Info','Data cancelled successfully')", False)
            Else
                _genfun.RunScript(Me, "ShowError('Warning','Failed to cancel data')", False)
            End If
        Catch ex As Exception
            _genfun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
            _genfun.RunScript(Me, "ShowError('Warning','Failed to cancel data')", False)
        End Try
    End Sub
    ''' <summary>
    ''' Builds one BillingDto for each ticked row, all carrying the same reason and authority text.
    ''' It sends them in a single UpdateBillRefund call and returns that call's result. If an
    ''' exception occurs, it logs it, shows an error and returns False.
    ''' </summary>
    Private Function SaveRefundCancellation() As Boolean

        Try
            Dim lstItemUpdate As New List(Of BillingDto)
            Dim objBill As New BillingBLL
            Dim strIpAddress As String
            strIpAddress = _genfun.GetClientIPAddress()
            Dim ObjUser = Session("UserCode")

            For i As Integer = 0 To rptBillrefund.Items.Count - 1
                Dim ChkRefundReqCancel As HtmlInputCheckBox = CType(rptBillrefund.Items(i).FindControl("chkRefundCancel"), HtmlInputCheckBox)
                If ChkRefundReqCancel.Checked = True Then
                    Dim objitm As New BillingDto
                    objitm.RFC_CANCEL = "Y"c
                    objitm.RRC_SLNO = CType(rptBillrefund.Items(i).FindControl("hidRefundNo"), HtmlInputHidden).Value
                    ' Single quotes are removed from the reason, then the authority code is
                    ' appended. For example, a reason of Duplicate and a code of A1 give
                    ' "Duplicate | Authority : A1".
                    objitm.RFC_APC_REASON = hdnreason.Value.Replace("'", "") & " | Authority : " & hdnauthcode.Value.Trim()
                    objitm.PT_NO = CType(rptBillrefund.Items(i).FindControl("hidPtNO"), HtmlInputHidden).Value
                    lstItemUpdate.Add(objitm)
                End If
            Next
            'Full selected Row  need to be updated
            Return objBill.UpdateBillRefund(Session("HoCode"), strIpAddress, ObjUser, lstItemUpdate)
        Catch ex As Exception
            _genfun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " + ex.Message + " Exception Path : " + HttpContext.Current.Request.RawUrl, ex, "", "")
            _genfun.RunScript(Me, "ShowError('Error','Something went wrong');", False)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Binds the discount authorities for the given head-office code, showing DAC_DESC and
    ''' submitting DA_CODE. The "--Select--" item with value "0" is inserted after DataBind, so the
    ''' bind does not wipe it and it stays at index 0.
    ''' </summary>
    Private Sub LoadAuthority(ByVal hocode As String)
        Dim objBLL As New OPAdvanceBLL
        Dim dtAuth As New Data.DataTable
        dtAuth = objBLL.GetDiscountAuthority(hocode)
        DdlAuthority.DataSource = dtAuth
        DdlAuthority.DataTextField = "DAC_DESC"
        DdlAuthority.DataValueField = "DA_CODE"
        DdlAuthority.DataBind()
        DdlAuthority.Items.Insert(0, New ListItem("--Select--", "0"))
    End Sub

End Class
