Imports System.Globalization
Imports System.IO
Imports System.Web
Imports System.Web.UI

Namespace Cylaza.Sysatro.CAS.Core

    ''' <summary>
    ''' Gives web pages small helpers: dates written and read in one exact format with the invariant
    ''' culture, scripts sent to the browser through the AJAX ScriptManager, timestamped entries
    ''' appended to a daily log file, and the client's address from the current request. The class
    ''' keeps no fields, so its methods may be called on any instance in any order.
    ''' </summary>
    Public Class GenFunction

        Public Function GetDateString(ByVal dtDate As DateTime, ByVal strFormat As String) As String
            Return dtDate.ToString(strFormat, CultureInfo.InvariantCulture)
        End Function

        ''' <summary>
        ''' The text must match the format in full. With "dd/MM/yyyy", "31/12/2026" gives 31
        ''' December 2026 and True, while "2026-12-31" gives False.
        ''' </summary>
        Public Function ConvertToDate(ByVal strDate As String, ByRef dtDate As DateTime, ByVal strFormat As String) As Boolean
            Return DateTime.TryParseExact(strDate, strFormat, CultureInfo.InvariantCulture, DateTimeStyles.None, dtDate)
        End Function

        ''' <summary>
        ''' Runs the script in the browser when the response arrives, after partial postbacks too.
        ''' A script that runs beside others gets a key of its own; a lone message shares one key,
        ''' so only the first message of a response is sent.
        ''' </summary>
        Public Sub RunScript(ByVal objPage As Page, ByVal strScript As String, ByVal blnOwnKey As Boolean)
            Dim strKey As String = "Message"
            If blnOwnKey Then
                ' The "N" format writes the GUID as 32 hex digits, so each such script gets a key
                ' that no other registration shares.
                strKey = "Script" & Guid.NewGuid().ToString("N")
            End If
            ScriptManager.RegisterStartupScript(objPage, objPage.GetType(), strKey, strScript, True)
        End Sub

        Public Sub AddToLogFile(ByVal strMessage As String, ByVal ex As Exception, ByVal strText1 As String, ByVal strText2 As String)
            Dim strFolder As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, System.Configuration.ConfigurationManager.AppSettings("LogFolder"))
            Directory.CreateDirectory(strFolder)
            Dim strLog As String = DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss", CultureInfo.InvariantCulture) & " " & strMessage & Environment.NewLine
            If ex IsNot Nothing Then
                strLog = strLog & ex.ToString() & Environment.NewLine
            End If
            ' VB compares Nothing as equal to "", so a missing text adds no line.
            If strText1 <> "" Then
                strLog = strLog & strText1 & Environment.NewLine
            End If
            If strText2 <> "" Then
                strLog = strLog & strText2 & Environment.NewLine
            End If
            ' Each day gets its own file, named from the date, such as Log_20261231.txt;
            ' AppendAllText creates the file when it is absent.
            File.AppendAllText(Path.Combine(strFolder, "Log_" & DateTime.Now.ToString("yyyyMMdd", CultureInfo.InvariantCulture) & ".txt"), strLog)
        End Sub

        Public Function GetClientIPAddress() As String
            Return HttpContext.Current.Request.UserHostAddress
        End Function

    End Class

End Namespace
