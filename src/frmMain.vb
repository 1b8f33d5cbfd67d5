Option Explicit On
Option Strict On

Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

Public Class frmMain

    ''' <summary>
    ''' Prefills the file box from the first command-line argument, but only when that path names an
    ''' existing file; otherwise the box keeps its designed text.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim arg As String()

        arg = My.Application.CommandLineArgs.ToArray()

        If (arg.Length > 0 AndAlso System.IO.File.Exists(arg(0))) Then
            txtFile.Text = arg(0)
        End If

    End Sub

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        If (ofdMain.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
            txtFile.Text = ofdMain.FileName
        End If
    End Sub

    Private Sub lblHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblHelp.Click
        Help.ShowHelp(Me, hppMain.HelpNamespace, "window.html")
    End Sub

    ''' <summary>
    ''' Encrypt and Decrypt return False without a message when the input file is missing, the save
    ''' dialog is cancelled or the password is blank; exceptions they let through, such as read or
    ''' write failures, are reported here.
    ''' </summary>
    Private Sub btnExec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExec.Click
        Try
            If rdoEncode.Checked Then
                If Encrypt() Then MsgBox("暗号化完了", MsgBoxStyle.Information, "完了")
            ElseIf rdoDecode.Checked Then
                If Decrypt() Then MsgBox("復号化完了", MsgBoxStyle.Information, "完了")
            End If
        Catch ex As Exception
            MsgBox("実行エラー" & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, "エラー")
        End Try
    End Sub

    Private Function Encrypt() As Boolean
        Dim targetPath As String = txtFile.Text
        Dim outputPath As String = String.Empty

        If (Not System.IO.File.Exists(targetPath)) Then Return False
        If (sfdMain.ShowDialog() <> System.Windows.Forms.DialogResult.OK) Then Return False
        ' The blank check uses the trimmed text, but MakeKey receives the untrimmed password, so
        ' leading or trailing spaces change the derived key.
        If (txtPass.Text.Trim().Equals(String.Empty)) Then Return False

        outputPath = sfdMain.FileName

        Using aes As AesManaged = New AesManaged()

            Dim outputBytes As Byte()

            ' 秘密鍵とベクトル
            Dim IV() As Byte = New Byte() {}
            Dim Key() As Byte = New Byte() {}

            ' Key and IV are filled ByRef; with AesManaged defaults of a 256-bit key and 128-bit
            ' block, MakeKey yields 32 and 16 bytes.
            Call MakeKey(txtPass.Text, Key, IV, aes.KeySize, aes.BlockSize)

            ' 暗号化オブジェクトを生成
            Dim encryptor As ICryptoTransform = aes.CreateEncryptor(Key, IV)

            ' ファイルの内容をすべて読み込み、暗号化する
            Dim inputBytes As Byte() = System.IO.File.ReadAllBytes(targetPath)
            ' The whole file is encrypted in memory in one call; with the default PKCS7 padding a
            ' 100-byte file becomes 112 bytes.
            outputBytes = encryptor.TransformFinalBlock(inputBytes, 0, inputBytes.Count())

            ' 暗号化したデータを書込み
            System.IO.File.WriteAllBytes(outputPath, outputBytes)

        End Using
        Return True

    End Function

    Private Function Decrypt() As Boolean
        Dim targetPath As String = txtFile.Text
        Dim outputPath As String = String.Empty

        If (Not System.IO.File.Exists(targetPath)) Then Return False
        If (sfdMain.ShowDialog() <> System.Windows.Forms.DialogResult.OK) Then Return False
        If (txtPass.Text.Trim().Equals(String.Empty)) Then Return False

        outputPath = sfdMain.FileName

        Using aes As AesManaged = New AesManaged()

            Dim outputBytes As Byte()

            ' 秘密鍵とベクトル
            Dim IV() As Byte = New Byte() {}
            Dim Key() As Byte = New Byte() {}

            ' Decryption repeats the same checks and derivation, so only the password used for
            ' encryption reproduces the same Key and IV.
            Call MakeKey(txtPass.Text, Key, IV, aes.KeySize, aes.BlockSize)

            ' 復号オブジェクトを生成
            Dim decryptor As ICryptoTransform = aes.CreateDecryptor(Key, IV)

            ' ファイルの内容をすべて読み込み、復号する
            Dim inputBytes As Byte() = System.IO.File.ReadAllBytes(targetPath)

            Try
                ' A wrong password usually fails here as a padding error; it is caught, no output
                ' file is written, and returning False keeps btnExec from reporting success.
                outputBytes = decryptor.TransformFinalBlock(inputBytes, 0, inputBytes.Count())
                ' 復号したデータを書込み
                System.IO.File.WriteAllBytes(outputPath, outputBytes)

            Catch ex As Exception
                MsgBox("復号化エラー", MsgBoxStyle.Exclamation, "エラー")
                Return False
            End Try

        End Using
        Return True
    End Function

    ''' <summary>
    ''' Key and IV come from one PBKDF2 byte stream: the first KeySz\8 bytes become the key and the
    ''' next BlockSz\8 bytes the IV, so both depend only on the password and the fixed salt.
    ''' </summary>
    Private Sub MakeKey(ByVal Pass As String, ByRef Key As Byte(), ByRef IV As Byte(), ByVal KeySz As Integer, ByVal BlockSz As Integer)
        Dim salt As Byte()
        ' The salt is a constant, so changing this string would make files encrypted earlier
        ' impossible to decrypt.
        salt = System.Text.UTF8Encoding.UTF8.GetBytes("中元日芽香")

        ' Rfc2898DeriveBytesオブジェクトを生成
        Dim deriveBytes As New Rfc2898DeriveBytes(Pass, salt)
        ' 反復処理回数のデフォルトは1000なので、必要ない
        deriveBytes.IterationCount = 1000
        ' 実行して、秘密鍵とベクトルを取得
        Key = deriveBytes.GetBytes(KeySz \ 8)
        ' The order of the two GetBytes calls matters; swapping them would change both values and
        ' break decryption of existing files.
        IV = deriveBytes.GetBytes(BlockSz \ 8)
    End Sub


End Class
