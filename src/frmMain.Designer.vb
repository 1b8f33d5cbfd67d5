<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.rdoEncode = New System.Windows.Forms.RadioButton()
        Me.rdoDecode = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtFile = New System.Windows.Forms.TextBox()
        Me.btnBrowse = New System.Windows.Forms.Button()
        Me.ofdMain = New System.Windows.Forms.OpenFileDialog()
        Me.sfdMain = New System.Windows.Forms.SaveFileDialog()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtPass = New System.Windows.Forms.TextBox()
        Me.btnExec = New System.Windows.Forms.Button()
        Me.hppMain = New System.Windows.Forms.HelpProvider()
        Me.lblHelp = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'rdoEncode
        '
        Me.rdoEncode.AutoSize = True
        Me.rdoEncode.Checked = True
        Me.rdoEncode.Location = New System.Drawing.Point(12, 12)
        Me.rdoEncode.Name = "rdoEncode"
        Me.rdoEncode.Size = New System.Drawing.Size(62, 22)
        Me.rdoEncode.TabIndex = 0
        Me.rdoEncode.TabStop = True
        Me.rdoEncode.Text = "暗号化"
        Me.rdoEncode.UseVisualStyleBackColor = True
        '
        'rdoDecode
        '
        Me.rdoDecode.AutoSize = True
        Me.rdoDecode.Location = New System.Drawing.Point(80, 12)
        Me.rdoDecode.Name = "rdoDecode"
        Me.rdoDecode.Size = New System.Drawing.Size(62, 22)
        Me.rdoDecode.TabIndex = 1
        Me.rdoDecode.Text = "復号化"
        Me.rdoDecode.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 51)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(68, 18)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "ファイル："
        '
        'txtFile
        '
        Me.txtFile.Location = New System.Drawing.Point(98, 48)
        Me.txtFile.Name = "txtFile"
        Me.txtFile.ReadOnly = True
        Me.txtFile.Size = New System.Drawing.Size(157, 25)
        Me.txtFile.TabIndex = 3
        '
        'btnBrowse
        '
        Me.btnBrowse.Location = New System.Drawing.Point(261, 46)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(29, 28)
        Me.btnBrowse.TabIndex = 4
        Me.btnBrowse.Text = "..."
        Me.btnBrowse.UseVisualStyleBackColor = True
        '
        'ofdMain
        '
        Me.ofdMain.Filter = "すべてのファイル(*.*)|*.*"
        Me.ofdMain.Title = "ファイルを開く"
        '
        'sfdMain
        '
        Me.sfdMain.Filter = "すべてのファイル(*.*)|*.*"
        Me.sfdMain.Title = "ファイルを保存する"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 87)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 18)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "パスワード："
        '
        'txtPass
        '
        Me.txtPass.Location = New System.Drawing.Point(98, 84)
        Me.txtPass.Name = "txtPass"
        Me.txtPass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(9679)
        Me.txtPass.Size = New System.Drawing.Size(188, 25)
        Me.txtPass.TabIndex = 6
        '
        'btnExec
        '
        Me.btnExec.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExec.Location = New System.Drawing.Point(173, 115)
        Me.btnExec.Name = "btnExec"
        Me.btnExec.Size = New System.Drawing.Size(113, 33)
        Me.btnExec.TabIndex = 7
        Me.btnExec.Text = "実行(&X)..."
        Me.btnExec.UseVisualStyleBackColor = True
        '
        'hppMain
        '
        Me.hppMain.HelpNamespace = ".\EasyCrypt.chm"
        '
        'lblHelp
        '
        Me.lblHelp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblHelp.Image = CType(resources.GetObject("lblHelp.Image"), System.Drawing.Image)
        Me.lblHelp.Location = New System.Drawing.Point(270, 9)
        Me.lblHelp.Name = "lblHelp"
        Me.lblHelp.Size = New System.Drawing.Size(16, 16)
        Me.lblHelp.TabIndex = 8
        '
        'frmMain
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(298, 156)
        Me.Controls.Add(Me.lblHelp)
        Me.Controls.Add(Me.btnExec)
        Me.Controls.Add(Me.txtPass)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnBrowse)
        Me.Controls.Add(Me.txtFile)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.rdoDecode)
        Me.Controls.Add(Me.rdoEncode)
        Me.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.hppMain.SetHelpKeyword(Me, "window.html")
        Me.hppMain.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.hppMain.SetHelpString(Me, "")
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMain"
        Me.hppMain.SetShowHelp(Me, True)
        Me.Text = "EasyCrypt"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents rdoEncode As System.Windows.Forms.RadioButton
    Friend WithEvents rdoDecode As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtFile As System.Windows.Forms.TextBox
    Friend WithEvents btnBrowse As System.Windows.Forms.Button
    Friend WithEvents ofdMain As System.Windows.Forms.OpenFileDialog
    Friend WithEvents sfdMain As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtPass As System.Windows.Forms.TextBox
    Friend WithEvents btnExec As System.Windows.Forms.Button
    Friend WithEvents hppMain As System.Windows.Forms.HelpProvider
    Friend WithEvents lblHelp As System.Windows.Forms.Label

End Class
