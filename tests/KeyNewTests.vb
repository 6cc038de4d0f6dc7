''' <summary>
''' Checks that getDueDateString refuses numbers that hold no due date, and that sendMail2 delivers
''' mail. Delivery is checked by reading the files that appear in the "new" subfolder of the
''' directory named by SMTP_MAILBOX.
''' </summary>
Public Class KeyNewTests

    <Fact>
    Public Sub GetDueDateString_RefusesNumbersThatHoldNoDueDate()
        Dim myKey As New KeyNew

        Assert.Equal(String.Empty, myKey.getDueDateString("12"))
        ' The first and last digits give t = 0, which is refused before any division.
        Assert.Equal(String.Empty, myKey.getDueDateString("0123450"))
        ' Here t = 15 and the middle is 234, and 234 mod 15 = 9, so the number is refused.
        Assert.Equal(String.Empty, myKey.getDueDateString("12345"))
        ' The 20-digit middle overflows Long, so TryParse fails.
        Assert.Equal(String.Empty, myKey.getDueDateString("1" & New String("9"c, 20) & "1"))
        ' 223314652 is 11 x 20301332, which has no month 13.
        Assert.Equal(String.Empty, myKey.getDueDateString("12233146521"))
    End Sub

    <Fact>
    Public Sub SendMail2_DeliversEachRegistrationToTheSupplier()
        Dim mailbox As String = Path.Combine(Environment.GetEnvironmentVariable("SMTP_MAILBOX"), "new")
        Dim before As String() = Directory.GetFiles(mailbox)
        Dim calls As String()() = {New String() {"sales@one.example", "host@one.example", "Footer one", "Subject one", "12ab-99999999", "25/12/2030"},
                                   New String() {"sales@two.example", "host@two.example", "Footer two", "Subject two", "34cd-11111111", "01/02/2031"}}
        Dim myKey As New KeyNew

        For Each sent As String() In calls
            myKey.sendMail2(sent(0), sent(1), sent(2), sent(3), sent(4), sent(5))
        Next

        ' Files present before the calls are excluded so that earlier mail doesn't count, and CRLF
        ' is turned into LF so the checks need only one line ending.
        Dim mails As String() = Directory.GetFiles(mailbox).Except(before).Select(Function(f) File.ReadAllText(f).Replace(vbCrLf, vbLf)).ToArray
        Assert.Equal(2, mails.Length)
        For Each sent As String() In calls
            ' After the blank line that ends the headers, the body must hold the key, the due date
            ' and the footer, in that order.
            Assert.Single(mails, Function(m) m.Contains(vbLf & "From: " & sent(1) & vbLf) AndAlso m.Contains(vbLf & "To: " & sent(0) & vbLf) AndAlso
                                             m.Contains(vbLf & "Subject: " & sent(3) & vbLf) AndAlso m.Contains(vbLf & vbLf & sent(4) & vbLf & sent(5) & vbLf & sent(2)))
        Next
    End Sub

End Class
