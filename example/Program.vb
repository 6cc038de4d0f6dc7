Imports Protect

' A host program's part: it sets the mail texts, shows the registration dialog and reads its result.
Module Program

    <STAThread()> _
    Sub Main()
        UiText.MailTo = "registrations@supplier.example"
        UiText.MailFrom = "host@customer.example"
        UiText.MailFooter = "Sent by the example host."
        UiText.MailSubject = "New registration"

        Using dlg As New frmRegister2
            dlg.ShowDialog()
            Console.WriteLine("nRetValue = " & dlg.nRetValue)
        End Using
    End Sub

End Module
