''' <summary>
''' Drives the EasyCrypt main form through its controls as a user would, then checks the files and
''' messages it produces. Each test gets a fresh temporary folder holding a small UTF-8 plain file.
''' The constructor creates the folder and Dispose deletes it with its contents. Answer and Exec
''' both start a UI timer that handles modal dialogs while a button click blocks. This lets the
''' encrypt and decrypt tests name their output files and collect the message box texts.
''' </summary>
Public Class FrmMainTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for every test, so each test gets its own random folder and
    ''' outputs such as plain.enc never carry over to another test.
    ''' </summary>
    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly plain As String = Path.Combine(dir, "plain.txt")
    Private ReadOnly plainBytes As Byte() = Encoding.UTF8.GetBytes("EasyCrypt のテスト")

    Public Sub New()
        Directory.CreateDirectory(dir)
        File.WriteAllBytes(plain, plainBytes)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(dir, True)
    End Sub

    ' Runs action while answering the modal dialogs it opens, as a user would: a file dialog
    ' gets fileName typed in and is accepted; a message box is read and closed. Returns the messages.
    Private Shared Function Answer(fileName As String, action As Action) As List(Of String)
        Dim messages As New List(Of String)
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick,
            Sub()
                ' The modal dialog opened by the action is the newest entry in OpenForms. Ticks
                ' also fire before it appears or after it closes, and the next check skips those.
                Dim dialog As Form = Application.OpenForms(Application.OpenForms.Count - 1)
                If Not dialog.Modal OrElse Not dialog.Visible Then Return
                ' Only the message box form has this private field, so file dialogs add no
                ' message.
                Dim text = dialog.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                If text IsNot Nothing Then messages.Add(CStr(text.GetValue(dialog)))
                ' The editable combo box is the file name field of the file dialog.
                For Each box In dialog.Controls.OfType(Of ComboBox)().Where(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
                    box.Text = fileName
                Next
                dialog.AcceptButton.PerformClick()
            End Sub
        timer.Start()
        Try
            action()
        Finally
            ' Stopping in Finally keeps the timer from clicking dialogs of later code, even when
            ' the action throws.
            timer.Stop()
        End Try
        Return messages
    End Function

    ' Fills in frmMain as a user would and presses 実行; the save dialog is answered with output.
    Private Shared Function Exec(encode As Boolean, target As String, pass As String, output As String) As List(Of String)
        Using form As New EasyCrypt.frmMain()
            form.Show()
            ' Both radio buttons are set, so the mode does not depend on the form's default.
            form.rdoEncode.Checked = encode
            form.rdoDecode.Checked = Not encode
            form.txtFile.Text = target
            form.txtPass.Text = pass
            Return Answer(output, Sub() form.btnExec.PerformClick())
        End Using
    End Function

    <Fact>
    Public Sub Start_fills_the_file_box_from_an_existing_first_argument_only()
        Dim shown As New List(Of String)
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick,
            Sub()
                ' Main blocks in its message loop until the form closes, so closing it from the
                ' timer lets each call return after the file box is recorded. ToList copies the
                ' list because Close changes OpenForms.
                For Each form In Application.OpenForms.OfType(Of EasyCrypt.frmMain)().ToList()
                    shown.Add(form.txtFile.Text)
                    form.Close()
                Next
            End Sub
        timer.Start()
        EasyCrypt.My.MyApplication.Main({plain})
        EasyCrypt.My.MyApplication.Main({Path.Combine(dir, "missing.txt")})
        timer.Stop()
        ' The first argument names an existing file and fills the box; the missing file leaves it
        ' empty.
        Assert.Equal({plain, ""}, shown)
    End Sub

    <Fact>
    Public Sub Browse_fills_the_file_box_with_the_chosen_file()
        Using form As New EasyCrypt.frmMain()
            form.Show()
            Answer(plain, Sub() form.btnBrowse.PerformClick())
            Assert.Equal(plain, form.txtFile.Text)
        End Using
    End Sub

    <Fact>
    Public Sub Encrypt_writes_AES_with_the_key_and_IV_derived_from_the_password()
        Dim output = Path.Combine(dir, "plain.enc")
        Assert.Equal({"暗号化完了"}, Exec(True, plain, "秘密の合言葉", output))

        ' The key is the first 32 bytes and the IV the next 16 from one generator, so swapping the
        ' calls would change both. Salt and 1000 iterations are fixed.
        Dim derive As New Rfc2898DeriveBytes("秘密の合言葉", Encoding.UTF8.GetBytes("中元日芽香"), 1000)
        Dim key = derive.GetBytes(32), iv = derive.GetBytes(16)
        Dim encrypted = File.ReadAllBytes(output)
        Using aes As New AesManaged()
            ' AesManaged defaults (CBC, PKCS7 padding) must match what the form wrote, or this
            ' throws or returns other bytes.
            Assert.Equal(plainBytes, aes.CreateDecryptor(key, iv).TransformFinalBlock(encrypted, 0, encrypted.Length))
        End Using
    End Sub

    <Fact>
    Public Sub Decrypt_with_the_same_password_gives_back_the_original_bytes()
        Dim encrypted = Path.Combine(dir, "plain.enc"), output = Path.Combine(dir, "plain.dec")
        Exec(True, plain, "秘密の合言葉", encrypted)
        Assert.Equal({"復号化完了"}, Exec(False, encrypted, "秘密の合言葉", output))
        Assert.Equal(plainBytes, File.ReadAllBytes(output))
    End Sub

    <Fact>
    Public Sub Decrypt_with_a_wrong_password_shows_the_error_and_writes_nothing()
        Dim encrypted = Path.Combine(dir, "plain.enc"), output = Path.Combine(dir, "plain.dec")
        Exec(True, plain, "秘密の合言葉", encrypted)
        Assert.Equal({"復号化エラー"}, Exec(False, encrypted, "違う合言葉", output))
        ' Besides the error message, no output file may be left behind.
        Assert.False(File.Exists(output))
    End Sub

    <Fact>
    Public Sub Empty_password_writes_nothing_and_reports_no_success()
        Dim output = Path.Combine(dir, "plain.out")
        ' A whitespace-only password counts as empty: no message box at all, not even an error, in
        ' either mode.
        Assert.Empty(Exec(True, plain, "  ", output))
        Assert.Empty(Exec(False, plain, "  ", output))
        Assert.False(File.Exists(output))
    End Sub

    <Fact>
    Public Sub Help_icon_hands_the_viewer_window_html_of_the_built_help_file()
        Dim viewer = Path.Combine(dir, "viewer"), seen = Path.Combine(dir, "seen")
        ' The script writes its first argument to a temp file and then renames it, so the poll
        ' below never reads a half-written file.
        File.WriteAllText(viewer, "#!/bin/sh" & vbLf & "echo ""$1"" > '" & seen & ".tmp' && mv '" & seen & ".tmp' '" & seen & "'" & vbLf)
        Process.Start("chmod", "+x " & viewer).WaitForExit()
        ' The form's help call is expected to start the program named in this variable, which
        ' records the argument it receives.
        Environment.SetEnvironmentVariable("MONO_HELP_VIEWER", viewer)
        Using form As New EasyCrypt.frmMain()
            form.Show()
            ' OnClick is protected, so reflection raises the label's Click as a mouse click would.
            GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(form.lblHelp, {EventArgs.Empty})
        End Using
        ' Waits up to 100 × 100 ms = 10 s, because the viewer runs apart from the test.
        For wait = 1 To 100
            If File.Exists(seen) Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Assert.Equal("./EasyCrypt.chm::/window.html", File.ReadAllText(seen).Trim())
        ' Also checks that the built help file next to the test binaries contains that page name.
        Assert.Contains("/window.html", Encoding.ASCII.GetString(File.ReadAllBytes(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "EasyCrypt.chm"))))
    End Sub
End Class
