' Runs a registration dialog: on load it decrypts twelve lines from a key file beside the
' executable into the form's text fields, then turns the disk serial number into a machine id and
' shows it. On OK, the entered code must be all digits and must yield a due date from KeyNew that
' is not in the past; a valid code is saved to a file and sent by mail. Failed attempts are
' counted across clicks, and at seven a marker file is written into the system directory.
' nRetValue tells the caller the outcome.
Imports System.IO
Imports System.Security.AccessControl

Public Class frmRegister2

    ''' <summary>
    ''' Set to 1 after a successful registration and to 0 on cancel, for the code that showed the
    ''' form.
    ''' </summary>
    Public nRetValue As Integer = 0
    ''' <summary>
    ''' Counts wrong codes for the life of this form instance, so failures add up across OK clicks.
    ''' </summary>
    Dim v_b_wrongPasskey = 0

    'tahap decrypt key file
    Dim v_b_trial_name_key As String = String.Empty
    ''' <summary>
    ''' These fields are filled in file order by CheckKeyFileForKey and later serve as message
    ''' texts, titles and file names.
    ''' </summary>
    Dim v_b_wrongPasskey_key As String = String.Empty
    Dim v_b_wrongsw_name_key As String = String.Empty
    Dim v_b_wrongsw_msg_key As String = String.Empty
    Dim v_b_success_name_key As String = String.Empty
    Dim v_b_success_msg_key As String = String.Empty
    ''' <summary>
    ''' The only text not taken from the key file; shown when anything in btnOk_Click throws.
    ''' </summary>
    Dim v_b_wrongKey_msg_key As String = "Unfamiliar Key License"
    Dim v_b_wrongKey_name_key As String = String.Empty
    Dim v_b_rescued_key84_key As String = String.Empty
    Dim v_b_rescued_msg_key As String = String.Empty
    Dim v_b_trialForm_title_key As String = String.Empty
    Dim v_b_trial_typeA_key As String = String.Empty
    ''' <summary>
    ''' Number of days the marker file's timestamps are set back from today.
    ''' </summary>
    Dim v_i_lblRemainingDay_Location_t_key As Integer = 29
    Dim v_s_iLength As String = String.Empty

    ''' <summary>
    ''' Kept so the mail sent on success can include the raw serial number.
    ''' </summary>
    Dim v_s_serialNumber As String
    Private Sub frmRegister2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'check keyfile
        If CheckKeyFileForKey() = 0 Then
            MsgBox("License file is corrupted. Unable to proceed. Please contact supplier.", MsgBoxStyle.Information, "Registration")
            Me.Close()
        End If

        If CheckKeyFileForKey() = -1 Then
            MsgBox("Unable to find the license file.Please contact supplier.", MsgBoxStyle.Information, "Registration")
            Me.Close()
        End If

        'utility usage
        Dim cls As New Utility
        cls.InitCulture()

        Dim myHDD As New HDDInfo
        Dim myKey As New KeyNew

        'get serial number
        Dim strSN As String
        strSN = myHDD.GetSerialNumber

        v_s_serialNumber = strSN
        Dim pInfo As String
        pInfo = strSN

        Dim var_s As Double
        Dim jinSN As Double

        var_s = 1
        jinSN = 0

        ' Val of a single character gives its digit, or 0 for a non-digit, so any letter in the
        ' serial makes the product 0.
        For i As Integer = 0 To Len(pInfo) - 1
            var_s = var_s * Val(pInfo.Chars(i))

        Next

        ' Example: serial "99999999" gives 9^8 = 43046721, divided by 333333 is about 129.14,
        ' whose square root is about 11.36.
        jinSN = Math.Sqrt(var_s / 333333)

        ' Dividing by 3 caps the value at 100000, so the product with t_val stays at most 9800000.
        Do Until jinSN <= 100000
            jinSN = jinSN / 3
        Loop

        Dim t_val As Integer
        Dim generator As New Random
        ' Next(51, 99) returns 51 to 98, always two digits, so both Chars(0) and Chars(1) below
        ' exist; because it is random, the machine id differs on each load.
        t_val = generator.Next(51, 99)

        ' Continuing the example with t_val 60: Int(11.36) * 60 = 660, giving "6" & "660" & "0" =
        ' "66600".
        pInfo = t_val.ToString.Chars(0) & (Int(jinSN) * t_val).ToString.Trim & t_val.ToString.Trim.Chars(1)



        Me.MachineIdTextBox.Text = myKey.formatNumber(pInfo, 0)


    End Sub
    ''' <summary>
    ''' Returns -1 when the key file is absent, 0 when a decrypted line comes out as "B" or "b", and
    ''' 1 otherwise.
    ''' </summary>
    Private Function CheckKeyFileForKey() As Integer

        Dim strPath_key As String
        Dim strPathFile As String
        Dim strMyPass As String
        strPath_key = System.Windows.Forms.Application.StartupPath.ToString

        ' The same fixed string is used as the key file's name and as its decryption pass.
        strMyPass = "BismillahirramnirRahim"

        strPathFile = strPath_key + "\" + strMyPass


        If File.Exists(strPathFile) Then

            Dim utility_Key As New Utility
            Dim strPassDecrypt = strMyPass

            Dim reader As StreamReader
            reader = File.OpenText(strPathFile)


            ' Lines are read strictly in this order; each field depends on its position in the
            ' file.
            v_b_trial_name_key = utility_Key.DecryptMD5(reader.ReadLine, strPassDecrypt)
            v_b_wrongPasskey_key = utility_Key.DecryptMD5(reader.ReadLine, strPassDecrypt)
            v_b_wrongsw_name_key = utility_Key.DecryptMD5(reader.ReadLine, strPassDecrypt)
            v_b_wrongsw_msg_key = utility_Key.DecryptMD5(reader.ReadLine, strPassDecrypt)
            v_b_success_name_key = utility_Key.DecryptMD5(reader.ReadLine, strPassDecrypt)
            v_b_success_msg_key = utility_Key.DecryptMD5(reader.ReadLine, strPassDecrypt)
            v_b_wrongKey_name_key = utility_Key.DecryptMD5(reader.ReadLine, strPassDecrypt)
            v_b_rescued_key84_key = utility_Key.DecryptMD5(reader.ReadLine, strPassDecrypt)
            v_b_rescued_msg_key = utility_Key.DecryptMD5(reader.ReadLine, strPassDecrypt)
            v_b_trialForm_title_key = utility_Key.DecryptMD5(reader.ReadLine, strPassDecrypt)
            v_b_trial_typeA_key = utility_Key.DecryptMD5(reader.ReadLine, strPassDecrypt)
            v_s_iLength = utility_Key.DecryptMD5(reader.ReadLine, strPassDecrypt)


            reader.Close()

            'jika file tak kena
            If v_b_trial_name_key = "B" Or v_b_trial_name_key = "b" Then
                Return 0
            End If

            If v_b_wrongPasskey_key = "B" Or v_b_wrongPasskey_key = "b" Then
                Return 0
            End If

            If v_b_wrongsw_name_key = "B" Or v_b_wrongsw_name_key = "b" Then
                Return 0
            End If

            If v_b_wrongsw_msg_key = "B" Or v_b_wrongsw_msg_key = "b" Then
                Return 0
            End If

            If v_b_success_name_key = "B" Or v_b_success_name_key = "b" Then
                Return 0
            End If

            If v_b_success_msg_key = "B" Or v_b_success_msg_key = "b" Then

            End If

            If v_b_wrongKey_name_key = "B" Or v_b_wrongKey_name_key = "b" Then
                Return 0
            End If

            If v_b_rescued_key84_key = "B" Or v_b_rescued_key84_key = "b" Then
                Return 0
            End If

            If v_b_trialForm_title_key = "B" Or v_b_trialForm_title_key = "b" Then
                Return 0
            End If

            If v_b_trial_typeA_key = "B" Or v_b_trial_typeA_key = "b" Then
                Return 0
            End If

            If v_s_iLength = "B" Or v_s_iLength = "b" Then
                Return 0
            End If


            Return 1 'nyatakan semua value dicapaikan dalam file

        Else

            Return -1 'nyatakan file tak wujud

        End If

    End Function

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Signals cancellation and ends the whole application, not just this form.
        nRetValue = 0
        Application.Exit()
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Dim dirKey As String
        ' The marker file's name comes from the eighth decrypted line.
        dirKey = System.Environment.SystemDirectory + "\" + v_b_rescued_key84_key

        Try
            Dim strKey As String
            ' Dashes and surrounding spaces are dropped, so "1234-5678" is checked as "12345678".
            strKey = Me.CodeTextBox.Text.Trim.Replace("-", String.Empty)

            For i As Integer = 0 To Len(strKey) - 1
                ' One non-digit character rejects the code and counts as a wrong attempt.
                If Not IsNumeric(strKey.Chars(i)) Then
                    MsgBox(v_b_wrongPasskey_key, MsgBoxStyle.Exclamation, v_b_wrongsw_name_key)

                    v_b_wrongPasskey = v_b_wrongPasskey + 1

                    ' The marker file is only created once; later failures find it present and
                    ' skip this block.
                    If v_b_wrongPasskey >= 7 And Not File.Exists(dirKey) Then

                        Dim wrongsw As StreamWriter = File.CreateText(dirKey)
                        wrongsw.WriteLine(v_b_trialForm_title_key)
                        wrongsw.WriteLine(v_b_trial_typeA_key)
                        wrongsw.Flush()
                        wrongsw.Close()
                        ' Both timestamps are set to midnight 29 days before today, rather than
                        ' the time of writing.
                        File.SetCreationTime(dirKey, Now.Date.AddDays(-(v_i_lblRemainingDay_Location_t_key)))
                        File.SetLastWriteTime(dirKey, Now.Date.AddDays(-(v_i_lblRemainingDay_Location_t_key)))

                        Me.Close()
                    End If

                    Me.CodeTextBox.Focus()
                    Exit Sub
                End If
            Next

            Dim myKey As New KeyNew
            Dim strResult As String
            strResult = String.Empty

            ' An empty result means KeyNew did not accept the code, which is counted like a
            ' non-digit code.
            strResult = myKey.getDueDateString(strKey)

            If strResult = String.Empty Then
                MsgBox(v_b_wrongPasskey_key, MsgBoxStyle.Exclamation, v_b_wrongsw_name_key)

                v_b_wrongPasskey = v_b_wrongPasskey + 1

                If v_b_wrongPasskey >= 7 And Not File.Exists(dirKey) Then

                    Dim wrongsw As StreamWriter = File.CreateText(dirKey)
                    wrongsw.WriteLine(v_b_trialForm_title_key)
                    wrongsw.WriteLine(v_b_trial_typeA_key)
                    wrongsw.Flush()
                    wrongsw.Close()
                    File.SetCreationTime(dirKey, Now.Date.AddDays(-(v_i_lblRemainingDay_Location_t_key)))
                    File.SetLastWriteTime(dirKey, Now.Date.AddDays(-(v_i_lblRemainingDay_Location_t_key)))

                    Me.Close()
                End If

                Me.CodeTextBox.Focus()
                Exit Sub
            End If

            ' Reorders the first two fields and keeps the last four characters, e.g. "25/12/2030"
            ' becomes "12/25/2030".
            strResult = Mid(strResult, 4, 2) & "/" & Strings.Left(strResult, 2) & "/" & Strings.Right(strResult, 4)
            ' The string is converted under the current culture; if it cannot be parsed, the
            ' exception lands in the Catch below.
            Dim newDate As Date = strResult

            ' A due date before today is refused but is not counted as a wrong attempt.
            If newDate < Now.Date Then
                MsgBox(v_b_wrongsw_msg_key, MsgBoxStyle.Exclamation, v_b_wrongsw_name_key)
                Exit Sub
            End If

            Dim writer As StreamWriter
            ' The file path comes from the ninth decrypted line; a relative path resolves against
            ' the current directory.
            writer = File.CreateText(v_b_rescued_msg_key)
            writer.WriteLine(Me.CodeTextBox.Text)
            writer.Flush()
            writer.Close()


            ' The text comes from the success name line and the title from the success message
            ' line.
            MsgBox(v_b_success_name_key, MsgBoxStyle.Exclamation, v_b_success_msg_key)
            nRetValue = 1

            Me.Hide()
            ' The mail body data is the trimmed code and the serial joined by a dash, plus the
            ' reordered due date.
            myKey.sendMail2(UiText.MailTo, UiText.MailFrom, UiText.MailFooter, _
                  UiText.MailSubject, Me.CodeTextBox.Text.Trim + "-" + v_s_serialNumber, strResult)

            Me.Close()

        Catch ex As Exception
            ' Any exception, including a date conversion failure, shows the fixed text without
            ' counting a wrong attempt.
            MsgBox(v_b_wrongKey_msg_key, MsgBoxStyle.Information, v_b_wrongsw_name_key)
        End Try

    End Sub

    Private Sub MachineIdTextBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MachineIdTextBox.KeyDown
        ' Enter or Down moves focus from the machine id to the code box.
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            Me.CodeTextBox.Focus()
        End If
    End Sub

    Private Sub CodeTextBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CodeTextBox.KeyDown
        If e.KeyCode = Keys.Up Then
            Me.MachineIdTextBox.Focus()
        End If

        ' Up goes back to the machine id; Down or Enter moves to the OK button.
        If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Then
            Me.btnOk.Focus()
        End If
    End Sub
End Class
