Imports Npgsql

Namespace Cylaza.Sysatro.CAS.Domain

    ''' <summary>
    ''' Reads and cancels an outlet's refund requests through DataAccess. RefundRequestStatus reads
    ''' the outlet's setting, GetPendingBillRefund lists the requests that are not cancelled
    ''' together with their patient, bill, outlet and requesting user, and UpdateBillRefund marks
    ''' chosen requests cancelled in one transaction. The listing selects by outlet, but the update
    ''' selects by hospital, serial number and patient, so a caller sends the hospital code together
    ''' with the serials and patients it took from the listing.
    ''' </summary>
    Public Class BillingBLL

        ''' <summary>The outlet's refund request setting: "R" when its refund requests need approval.</summary>
        Public Function RefundRequestStatus(ByVal strOutletCode As String) As String
            Dim dtOutlet As DataTable = GetDataTable("SELECT OUC_REFUNDREQ FROM OUTLET WHERE OU_CODE = @OutletCode",
                                                     New NpgsqlParameter("OutletCode", strOutletCode))
            ' An unknown outlet gives "", the same result as an empty setting.
            If dtOutlet.Rows.Count = 0 Then
                Return ""
            End If
            ' Convert.ToString turns a database null into "", and Trim drops surrounding spaces so
            ' that a padded value still equals "R".
            Return Convert.ToString(dtOutlet.Rows(0)("OUC_REFUNDREQ")).Trim()
        End Function

        ''' <summary>
        ''' The outlet's refund requests that are not cancelled, ordered by refund date. strFilter,
        ''' conditions that begin with AND, is appended as given.
        ''' </summary>
        Public Function GetPendingBillRefund(ByVal strOutletCode As String, ByVal strFilter As String) As DataTable
            ' Inner joins leave out any request whose patient, bill, outlet or user row is
            ' missing, and a null RFC_CANCEL also fails the <> 'Y' test. The quoted aliases keep
            ' the upper-case names that callers read, since PostgreSQL folds unquoted names to
            ' lower case. A patient without a photo gives ''. strFilter is joined into the SQL
            ' text rather than passed as a parameter. Rows come ordered by date, then serial, so a
            ' request from yesterday precedes today's.
            Dim strQry As String = "SELECT REFUNDREQMAST.RFD_DATE AS ""RFD_DATE"", REFUNDREQMAST.RRC_SLNO AS ""RRC_SLNO"", REFUNDREQMAST.BM_NO AS ""BM_NO"", " &
                "BILLMAST.BMC_CACR AS ""BMC_CACR"", OUTLET.OUC_DESC AS ""OUC_DESC"", REFUNDREQMAST.PT_NO AS ""PT_NO"", BILLMAST.BMD_DATE AS ""BMD_DATE"", " &
                "REFUNDREQMAST.RFC_REFPAYMODE AS ""RFC_REFPAYMODE"", COALESCE(PATIENT.PTC_PHOTO, '') AS ""PtPhoto"", PATIENT.PTC_PTNAME AS ""PTC_PTNAME"", " &
                "USERMAST.USC_NAME AS ""USC_NAME"", REFUNDREQMAST.RFC_REMARKS AS ""RFC_REMARKS"" " &
                "FROM REFUNDREQMAST " &
                "JOIN PATIENT ON PATIENT.PT_NO = REFUNDREQMAST.PT_NO " &
                "JOIN BILLMAST ON BILLMAST.BM_NO = REFUNDREQMAST.BM_NO " &
                "JOIN OUTLET ON OUTLET.OU_CODE = REFUNDREQMAST.OU_CODE " &
                "JOIN USERMAST ON USERMAST.US_CODE = REFUNDREQMAST.US_CODE " &
                "WHERE REFUNDREQMAST.OU_CODE = @OutletCode AND REFUNDREQMAST.RFC_CANCEL <> 'Y' " & strFilter &
                " ORDER BY REFUNDREQMAST.RFD_DATE, REFUNDREQMAST.RRC_SLNO"
            Return GetDataTable(strQry, New NpgsqlParameter("OutletCode", strOutletCode))
        End Function

        ''' <summary>
        ''' Cancels each listed request of the hospital, with its reason, the user, the IP address and
        ''' the time, in one transaction. False, with nothing changed, when any of them is not found.
        ''' </summary>
        Public Function UpdateBillRefund(ByVal strHoCode As String, ByVal strIpAddress As String, ByVal strUserCode As String, ByVal lstItems As List(Of BillingDto)) As Boolean
            Using objCon As NpgsqlConnection = OpenConnection()
                Using objTrans As NpgsqlTransaction = objCon.BeginTransaction()
                    ' An empty list commits nothing and returns True.
                    For Each objItem As BillingDto In lstItems
                        Using objCmd As New NpgsqlCommand("UPDATE REFUNDREQMAST SET RFC_CANCEL = @Cancel, RFC_APC_REASON = @Reason, RFC_CANUSER = @UserCode, " &
                                                          "RFC_CANIPADDR = @IpAddress, RFD_CANDATE = LOCALTIMESTAMP " &
                                                          "WHERE HO_CODE = @HoCode AND RRC_SLNO = @SlNo AND PT_NO = @PtNo", objCon, objTrans)
                            objCmd.Parameters.AddWithValue("Cancel", objItem.RFC_CANCEL.ToString())
                            objCmd.Parameters.AddWithValue("Reason", objItem.RFC_APC_REASON)
                            objCmd.Parameters.AddWithValue("UserCode", strUserCode)
                            objCmd.Parameters.AddWithValue("IpAddress", strIpAddress)
                            objCmd.Parameters.AddWithValue("HoCode", strHoCode)
                            objCmd.Parameters.AddWithValue("SlNo", objItem.RRC_SLNO)
                            objCmd.Parameters.AddWithValue("PtNo", objItem.PT_NO)
                            ' When no row matches this hospital, serial and patient, the rollback
                            ' also undoes the items already updated, so none of them is cancelled.
                            If objCmd.ExecuteNonQuery() = 0 Then
                                objTrans.Rollback()
                                Return False
                            End If
                        End Using
                    Next
                    objTrans.Commit()
                End Using
            End Using
            Return True
        End Function

    End Class

End Namespace
