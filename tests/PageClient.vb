Imports System.IO
Imports System.Net
Imports System.Text.RegularExpressions

''' <summary>Requests the page and posts its form back as a browser does, keeping the session cookie.</summary>
Public Class PageClient

    ''' <summary>
    ''' Talks to the pending bill refund page over plain HTTP. Open sends a GET, Post rebuilds the
    ''' form from the previous reply and sends it back, and both pass through Send, which stores
    ''' each reply in Html. Post reads Html, so Open must come first. One cookie container keeps the
    ''' ASP.NET session, and with it the signed-in outlet, across calls.
    ''' </summary>
    Public Const Url As String = "http://127.0.0.1:8080/Billing/PendingBillRefund.aspx"
    Public Const Prefix As String = "ctl00$DoctorContentPlaceHolder$"

    Private ReadOnly _cookies As New CookieContainer
    Public Property Html As String

    Public Function Open() As String
        Return Send(Nothing)
    End Function

    ''' <summary>
    ''' Posts the form's hidden and text inputs and its lists' selections, with the fields given as
    ''' name and value pairs (names without the content's prefix) changed or added.
    ''' </summary>
    Public Function Post(ParamArray arrFields() As String) As String
        Dim dicForm As New Dictionary(Of String, String)
        For Each objInput As Match In Regex.Matches(Html, "<input [^>]*>")
            Dim strType As String = Attr(objInput.Value, "type")
            ' Checkboxes and buttons are left out. As with a browser, the caller sends only the
            ' boxes ticked and the button clicked, passing them as fields.
            If strType = "hidden" Or strType = "text" Then
                dicForm(Attr(objInput.Value, "name")) = Attr(objInput.Value, "value")
            End If
        Next
        For Each objSelect As Match In Regex.Matches(Html, "<select [\s\S]*?</select>")
            Dim objOption As Match = Regex.Match(objSelect.Value, "<option [^>]*selected[^>]*>")
            ' When no option is marked selected, the first option's value is sent, as a browser
            ' would send it.
            If Not objOption.Success Then objOption = Regex.Match(objSelect.Value, "<option [^>]*>")
            dicForm(Attr(objSelect.Value, "name")) = Attr(objOption.Value, "value")
        Next
        For i As Integer = 0 To arrFields.Length - 1 Step 2
            ' Fields come in pairs: "txtreason", "Paid twice" posts
            ' ctl00$DoctorContentPlaceHolder$txtreason, while a name beginning with "__", such as
            ' __EVENTTARGET, gets no prefix.
            dicForm(If(arrFields(i).StartsWith("__"), "", Prefix) & arrFields(i)) = arrFields(i + 1)
        Next
        ' Entries whose tag had no name are dropped.
        Return Send(String.Join("&", dicForm.Where(Function(f) f.Key <> "").Select(Function(f) Uri.EscapeDataString(f.Key) & "=" & Uri.EscapeDataString(f.Value))))
    End Function

    Private Shared Function Attr(ByVal strTag As String, ByVal strName As String) As String
        ' Only double-quoted values that follow whitespace are found; anything else yields "".
        Dim objMatch As Match = Regex.Match(strTag, "\s" & strName & "=""([^""]*)""")
        Return If(objMatch.Success, WebUtility.HtmlDecode(objMatch.Groups(1).Value), "")
    End Function

    Private Function Send(ByVal strBody As String) As String
        Dim objRequest As HttpWebRequest = CType(WebRequest.Create(Url), HttpWebRequest)
        objRequest.CookieContainer = _cookies
        If strBody IsNot Nothing Then
            objRequest.Method = "POST"
            objRequest.ContentType = "application/x-www-form-urlencoded"
            Using objWriter As New StreamWriter(objRequest.GetRequestStream())
                objWriter.Write(strBody)
            End Using
        End If
        Using objResponse As WebResponse = objRequest.GetResponse(), objReader As New StreamReader(objResponse.GetResponseStream())
            Html = objReader.ReadToEnd()
        End Using
        Return Html
    End Function

End Class
