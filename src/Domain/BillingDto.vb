Namespace Cylaza.Sysatro.CAS.Domain

    ''' <summary>
    ''' One request to cancel for UpdateBillRefund: serial, patient, cancel flag and reason.
    ''' </summary>
    Public Class BillingDto
        Public Property RFC_CANCEL As Char
        Public Property RRC_SLNO As String
        Public Property RFC_APC_REASON As String
        Public Property PT_NO As String
    End Class

End Namespace
