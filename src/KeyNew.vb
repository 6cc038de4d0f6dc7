Imports System.Globalization
Imports System.Net.Mail

Public Class KeyNew

    Public Function formatNumber(ByVal strNumber As String, ByVal iDigits As Integer) As String
        Return Strings.FormatNumber(strNumber, iDigits)
    End Function

    ''' <summary>
    ''' The registration number's first and last digits form t; the digits between them are the due
    ''' date as the number yyyyMMdd multiplied by t. Returns that date as MM/dd/yyyy, or
    ''' String.Empty when the number holds none.
    ''' </summary>
    Public Function getDueDateString(ByVal strKey As String) As String
        Dim t As Integer
        Dim middle As Long
        Dim dueDate As Date

        If Len(strKey) < 3 Then Return String.Empty

        t = Val(strKey.Chars(0) & strKey.Chars(strKey.Length - 1))
        If t = 0 OrElse Not Long.TryParse(strKey.Substring(1, strKey.Length - 2), middle) OrElse middle Mod t <> 0 Then
            Return String.Empty
        End If

        If Not Date.TryParseExact((middle \ t).ToString, "yyyyMMdd", CultureInfo.InvariantCulture, DateTimeStyles.None, dueDate) Then
            Return String.Empty
        End If

        Return dueDate.ToString("MM/dd/yyyy", CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Mails the registration to the supplier through the SMTP server that the host program's
    ''' .config names (system.net/mailSettings/smtp/network).
    ''' </summary>
    Public Sub sendMail2(ByVal strTo As String, ByVal strFrom As String, ByVal strFooter As String, _
                         ByVal strSubject As String, ByVal strKey As String, ByVal strDueDate As String)
        Dim body As String = strKey & vbCrLf & strDueDate & vbCrLf & strFooter

        Using message As New MailMessage(strFrom, strTo, strSubject, body), client As New SmtpClient()
            client.Send(message)
        End Using
    End Sub

End Class
