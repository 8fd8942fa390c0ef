Namespace Cylaza.Sysatro.CAS.Domain

    Public Class PatientBLL

        Private Const PatientNumberLength As Integer = 10

        ''' <summary>
        ''' A patient number typed without its leading zeros comes back padded to its 10 characters;
        ''' other text comes back as typed.
        ''' </summary>
        Public Function PatientNumberConvert(ByVal strPatientNo As String) As String
            If strPatientNo <> "" AndAlso strPatientNo.All(AddressOf Char.IsDigit) Then
                Return strPatientNo.PadLeft(PatientNumberLength, "0"c)
            End If
            Return strPatientNo
        End Function

    End Class

End Namespace
