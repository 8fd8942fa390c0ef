Namespace Cylaza.Sysatro.CAS.Domain

    ''' <summary>
    ''' Reads the web image path from the hospital settings row that comes first in hospital code
    ''' order. With no rows, the object returned still exists but its path is left Nothing.
    ''' </summary>
    Public Class SettingsBLL

        Public Function GetHospitalSettings() As HospitalSettingsDto
            Dim objSettings As New HospitalSettingsDto
            Dim dtSettings As DataTable = GetDataTable("SELECT HSC_WEBIMAGEPATH FROM HOSPITALSETTINGS ORDER BY HO_CODE LIMIT 1")
            If dtSettings.Rows.Count > 0 Then
                objSettings.WebImagePath = Convert.ToString(dtSettings.Rows(0)("HSC_WEBIMAGEPATH"))
            End If
            Return objSettings
        End Function

    End Class

End Namespace
