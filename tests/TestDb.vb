Imports System.Configuration
Imports Npgsql

''' <summary>Puts the tests' own rows into the hospital database and reads them back.</summary>
Module TestDb

    ''' <summary>
    ''' Runs one SQL statement on a connection of its own to the CASConnection database and returns
    ''' the first column of the first row, or Nothing when the statement yields no rows. Values bind
    ''' by position as p0, p1 and onward, and a Nothing value is sent as DBNull. AddOutlet and
    ''' AddRequest build the tests' rows on it: patients, bills and user U1 are inserted only when
    ''' missing, while the request itself is always inserted. An outlet's description is its code
    ''' followed by " outlet", and a request's bill number is its serial with a B in front.
    ''' </summary>
    Function Scalar(ByVal strQry As String, ParamArray arrValues() As Object) As Object
        Using objCon As New NpgsqlConnection(ConfigurationManager.ConnectionStrings("CASConnection").ConnectionString)
            objCon.Open()
            Using objCmd As New NpgsqlCommand(strQry, objCon)
                For i As Integer = 0 To arrValues.Length - 1
                    objCmd.Parameters.AddWithValue("p" & i, If(arrValues(i), DBNull.Value))
                Next
                Return objCmd.ExecuteScalar()
            End Using
        End Using
    End Function

    Sub AddOutlet(ByVal strOutlet As String, ByVal strHoCode As String, ByVal strRefundReq As String)
        Scalar("INSERT INTO OUTLET VALUES (@p0, @p1, @p0 || ' outlet', @p2)", strOutlet, strHoCode, strRefundReq)
    End Sub

    ''' <summary>A refund request with its patient, bill and requesting user.</summary>
    Sub AddRequest(ByVal strHoCode As String, ByVal strOutlet As String, ByVal strSlNo As String, ByVal strPtNo As String, ByVal strPtName As String,
                   ByVal dtRefund As Date, Optional ByVal strApproved As String = "N", Optional ByVal strCancel As String = "N", Optional ByVal strPhoto As String = Nothing)
        Scalar("INSERT INTO PATIENT VALUES (@p0, @p1, @p2) ON CONFLICT DO NOTHING", strPtNo, strPtName, strPhoto)
        Scalar("INSERT INTO BILLMAST VALUES (@p0, @p1, 'C', @p2) ON CONFLICT DO NOTHING", "B" & strSlNo, strPtNo, dtRefund)
        Scalar("INSERT INTO USERMAST VALUES ('U1', 'Clerk One') ON CONFLICT DO NOTHING")
        Scalar("INSERT INTO REFUNDREQMAST (RRC_SLNO, HO_CODE, OU_CODE, PT_NO, BM_NO, US_CODE, RFD_DATE, RFC_REFPAYMODE, RFC_REMARKS, RFC_APPROVED, RFC_CANCEL) " &
               "VALUES (@p0, @p1, @p2, @p3, @p4, 'U1', @p5, 'CASH', 'refund ' || @p0, @p6, @p7)",
               strSlNo, strHoCode, strOutlet, strPtNo, "B" & strSlNo, dtRefund, strApproved, strCancel)
    End Sub

End Module
