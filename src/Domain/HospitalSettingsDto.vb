Namespace Cylaza.Sysatro.CAS.Domain

    Public Class HospitalSettingsDto
        ''' <summary>The URL folder that holds the PatientPhoto folder of the patients' photos.</summary>
        Public Property WebImagePath As String
    End Class

End Namespace
