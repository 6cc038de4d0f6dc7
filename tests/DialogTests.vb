Imports System.Reflection
Imports System.Text.RegularExpressions

' The dialog as the example host opens it. A timer closes each message box it raises and records
' it as "title|message".
Public Class DialogTests

    ' The key file's name is also its passphrase.
    Private Const KeyName As String = "BismillahirramnirRahim"
    ''' <summary>
    ''' The key file sits in the startup folder, and its name is also its passphrase; tests that
    ''' move or rewrite it put it back in a Finally block, so later tests still find the original.
    ''' </summary>
    Private Shared ReadOnly KeyFile As String = Path.Combine(Application.StartupPath, KeyName)

    ''' <summary>
    ''' Holds what one run of the dialog left behind: each message box as "title|message" in the
    ''' order it appeared, whether the dialog closed on its own, and nRetValue after ShowDialog
    ''' returned.
    ''' </summary>
    Private Class DialogRun
        Public Boxes As New List(Of String)
        Public ClosedByItself As Boolean
        Public RetValue As Integer
    End Class

    ''' <summary>
    ''' Opens a new frmRegister2 modally and, once it is shown, queues act on its message loop with
    ''' BeginInvoke, so act runs after Load and Shown have finished. Afterwards it unhooks onClosed
    ''' and closes the dialog itself. The 50 ms timer ticks on the same UI thread, so a box raised
    ''' inside act is closed from within that box's modal loop, and act then goes on.
    ''' </summary>
    Private Shared Function Run(ByVal act As Action(Of frmRegister2)) As DialogRun
        Dim result As New DialogRun
        ' The handler is kept in a variable so that the same delegate can be removed before the
        ' test closes the dialog; that close is then not counted as the dialog closing itself.
        Dim onClosed As FormClosedEventHandler = Sub() result.ClosedByItself = True

        Using dlg As New frmRegister2, timer As New Timer With {.Interval = 50}
            AddHandler timer.Tick, Sub()
                                       ' Every open form other than dlg is taken to be a message
                                       ' box. ToList copies the collection before any Close,
                                       ' because closing a form changes Application.OpenForms. The
                                       ' box's text is read from its private msgbox_text field by
                                       ' reflection.
                                       For Each box As Form In Application.OpenForms.OfType(Of Form).Where(Function(f) f IsNot dlg).ToList
                                           Dim message As FieldInfo = box.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                           result.Boxes.Add(box.Text & "|" & message.GetValue(box))
                                           box.Close()
                                       Next
                                   End Sub
            AddHandler dlg.FormClosed, onClosed
            AddHandler dlg.Shown, Sub() dlg.BeginInvoke(Sub()
                                                          If act IsNot Nothing Then act(dlg)
                                                          RemoveHandler dlg.FormClosed, onClosed
                                                          dlg.Close()
                                                      End Sub)
            timer.Start()
            dlg.ShowDialog()
            ' nRetValue is read after ShowDialog returns and before the Using block disposes the
            ' form.
            result.RetValue = dlg.nRetValue
        End Using
        Return result
    End Function

    ''' <summary>
    ''' PerformClick runs btnOk's click handler synchronously, so any box it raises has been closed
    ''' by the timer and recorded before Register returns.
    ''' </summary>
    Private Shared Sub Register(ByVal dlg As frmRegister2, ByVal number As String)
        dlg.Controls("TextBox2").Text = number
        CType(dlg.Controls("btnOk"), Button).PerformClick()
    End Sub

    ''' <summary>
    ''' Decrypts one zero-based line of the key file, so the tests compare against the file's own
    ''' texts rather than spelling them out.
    ''' </summary>
    Private Shared Function KeyLine(ByVal index As Integer) As String
        Return New Utility().DecryptMD5(File.ReadAllLines(KeyFile)(index), KeyName)
    End Function

    <Fact>
    Public Sub Load_ShowsTheCodeMadeFromTheDiskSerial()
        Dim code As String = String.Empty
        ' All non-digits are stripped from TextBox1, so any separators shown in the code don't
        ' count.
        Dim readCode As Action(Of frmRegister2) = Sub(dlg) code = Regex.Replace(dlg.Controls("TextBox1").Text, "\D", String.Empty)
        Environment.SetEnvironmentVariable("DISK_SERIAL", "99999999")
        Dim run As DialogRun = DialogTests.Run(readCode)

        Assert.Empty(run.Boxes)
        Assert.False(run.ClosedByItself)
        ' The code is read as getDueDateString reads a number: its first and last digits form t,
        ' and the middle must be 11 × t. For example, t = 57 gives the middle 627 and the code
        ' 56277.
        Dim t As Integer = CInt(code.Substring(0, 1) & code.Substring(code.Length - 1))
        Assert.InRange(t, 51, 98)
        Assert.Equal((11 * t).ToString, code.Substring(1, code.Length - 2))

        ' With a letter in the serial, the middle comes out as 0, so the code has three digits,
        ' such as 507 for t = 57. The second run assigns code again.
        Environment.SetEnvironmentVariable("DISK_SERIAL", "9999A999")
        DialogTests.Run(readCode)
        Assert.Matches("^[5-9]0[0-9]$", code)
    End Sub

    <Fact>
    Public Sub Load_WithoutKeyFile_SaysSoAndCloses()
        ' The file is moved rather than deleted so that Finally can restore it even when an
        ' assertion fails.
        File.Move(KeyFile, KeyFile & ".away")
        Try
            Dim run As DialogRun = DialogTests.Run(Nothing)
            Assert.Equal({"Registration|Unable to find the license file.Please contact supplier."}, run.Boxes)
            Assert.True(run.ClosedByItself)
        Finally
            File.Move(KeyFile & ".away", KeyFile)
        End Try
    End Sub

    <Fact>
    Public Sub Load_WithCorruptKeyFile_SaysSoAndCloses()
        Dim original As String() = File.ReadAllLines(KeyFile)
        Dim corrupt As String() = CType(original.Clone, String())
        corrupt(6) = New Utility().EncryptMD5("B", KeyName)
        File.WriteAllLines(KeyFile, corrupt)
        Try
            Dim run As DialogRun = DialogTests.Run(Nothing)
            Assert.Equal({"Registration|License file is corrupted. Unable to proceed. Please contact supplier."}, run.Boxes)
            Assert.True(run.ClosedByItself)
        Finally
            File.WriteAllLines(KeyFile, original)
        End Try
    End Sub

    <Fact>
    Public Sub Register_RefusesLettersEmptyAndNumbersWithoutDueDate()
        ' This line names the file the dialog would write on a successful registration; it must
        ' stay absent.
        Dim licence As String = KeyLine(8)
        Dim wrongBox As String = KeyLine(2) & "|" & KeyLine(1)
        Dim run As DialogRun = DialogTests.Run(Sub(dlg)
                                                   Register(dlg, "12ab")
                                                   Register(dlg, String.Empty)
                                                   ' By getDueDateString's rules, none of these three
                                                   ' holds a due date: "12ab" and "1234-5678" have
                                                   ' middles that don't parse as Long, and the empty
                                                   ' string has fewer than 3 characters.
                                                   Register(dlg, "1234-5678")
                                               End Sub)

        Assert.Equal({wrongBox, wrongBox, wrongBox}, run.Boxes)
        Assert.False(run.ClosedByItself)
        Assert.False(File.Exists(licence))
        Assert.Equal(0, run.RetValue)
    End Sub

    <Fact>
    Public Sub Register_SeventhWrongEntryWritesTheMarkerAndCloses()
        Dim marker As String = "/" & KeyLine(7)

        ' The seventh wrong entry is once a number without a due date and once a letter.
        For Each entries As String() In {New String() {"12ab", "12345"}, New String() {"12345", "12ab"}}
            ' The loop runs twice with the order of the two kinds of entry swapped, so the count
            ' of wrong entries must include both kinds together.
            Dim closedAfterSix As Boolean = True
            File.Delete(marker)
            Try
                Dim run As DialogRun = DialogTests.Run(Sub(dlg)
                                                           For i As Integer = 1 To 6
                                                               Register(dlg, entries(0))
                                                           Next
                                                           ' Six wrong entries leave the dialog visible; only
                                                           ' the seventh closes it.
                                                           closedAfterSix = Not dlg.Visible
                                                           Register(dlg, entries(1))
                                                       End Sub)

                Assert.False(closedAfterSix)
                Assert.Equal(7, run.Boxes.Count)
                Assert.True(run.ClosedByItself)
                Assert.Equal({KeyLine(9), KeyLine(10)}, File.ReadAllLines(marker))
                ' Both timestamps must equal midnight 29 days before today, exactly.
                Assert.Equal(Now.Date.AddDays(-29), File.GetCreationTime(marker))
                Assert.Equal(Now.Date.AddDays(-29), File.GetLastWriteTime(marker))
            Finally
                File.Delete(marker)
            End Try
        Next
    End Sub

    <Fact>
    Public Sub ArrowKeysMoveTheFocus()
        ' OnKeyDown is protected, so it is invoked by reflection to deliver a key as if it were
        ' pressed. Focus is called first so that the dialog's ActiveControl starts at the named
        ' box.
        Dim onKeyDown As MethodInfo = GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim focused As New List(Of String)
        DialogTests.Run(Sub(dlg)
                            For Each press As String In {"TextBox1 Enter", "TextBox2 Up", "TextBox1 Down", "TextBox2 Down", "TextBox2 Enter"}
                                Dim box As Control = dlg.Controls(press.Split(" "c)(0))
                                box.Focus()
                                onKeyDown.Invoke(box, {New KeyEventArgs(CType([Enum].Parse(GetType(Keys), press.Split(" "c)(1)), Keys))})
                                focused.Add(dlg.ActiveControl.Name)
                            Next
                        End Sub)

        ' Enter and Down move forward from TextBox1 to TextBox2 and on to btnOk, and Up moves from
        ' TextBox2 back to TextBox1. For example, "TextBox2 Down" lands on btnOk, and so does
        ' "TextBox2 Enter".
        Assert.Equal({"TextBox2", "TextBox1", "TextBox2", "btnOk", "btnOk"}, focused)
    End Sub

    <Fact>
    Public Sub Cancel_EndsTheApplicationsForms()
        ' The count starts at -1, so if act never runs the assertion fails instead of passing.
        Dim openAfterCancel As Integer = -1
        Dim run As DialogRun = DialogTests.Run(Sub(dlg)
                                                   CType(dlg.Controls("btnCancel"), Button).PerformClick()
                                                   ' The count is read inside act right after the
                                                   ' click; 0 means Cancel closed every open form, dlg
                                                   ' included.
                                                   openAfterCancel = Application.OpenForms.Count
                                               End Sub)

        Assert.Equal(0, openAfterCancel)
        Assert.Equal(0, run.RetValue)
    End Sub

End Class
