<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSettingEnv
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSettingEnv))
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtTimer = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtPass = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rdo1 = New System.Windows.Forms.RadioButton()
        Me.rdo0 = New System.Windows.Forms.RadioButton()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.txtPass2 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.grpReceive = New System.Windows.Forms.GroupBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.rdoAccount1 = New System.Windows.Forms.RadioButton()
        Me.rdoAccount0 = New System.Windows.Forms.RadioButton()
        Me.rdoR1 = New System.Windows.Forms.RadioButton()
        Me.rdoR0 = New System.Windows.Forms.RadioButton()
        Me.lblTemp = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.rdoD1 = New System.Windows.Forms.RadioButton()
        Me.rdoD0 = New System.Windows.Forms.RadioButton()
        Me.btnSelectAccount = New System.Windows.Forms.Button()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtOpenMailSec = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtCode = New System.Windows.Forms.TextBox()
        Me.lblCode = New System.Windows.Forms.Label()
        Me.cmbMIME = New System.Windows.Forms.ComboBox()
        Me.cmbCode = New System.Windows.Forms.ComboBox()
        Me.lblMIME = New System.Windows.Forms.Label()
        Me.txtRCode = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cmbRCode = New System.Windows.Forms.ComboBox()
        Me.GroupBox1.SuspendLayout()
        Me.grpReceive.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label12.Location = New System.Drawing.Point(185, 23)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(43, 15)
        Me.Label12.TabIndex = 48
        Me.Label12.Text = "分ごと"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(108, 44)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(68, 12)
        Me.Label11.TabIndex = 47
        Me.Label11.Text = "(0の時はオフ)"
        '
        'txtTimer
        '
        Me.txtTimer.AccessibleName = "自動受信 何分ごと、0の時はオフ"
        Me.txtTimer.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtTimer.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTimer.Location = New System.Drawing.Point(112, 19)
        Me.txtTimer.MaxLength = 3
        Me.txtTimer.Name = "txtTimer"
        Me.txtTimer.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtTimer.Size = New System.Drawing.Size(64, 22)
        Me.txtTimer.TabIndex = 0
        Me.txtTimer.Text = "0"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label10.Location = New System.Drawing.Point(24, 23)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(75, 15)
        Me.Label10.TabIndex = 46
        Me.Label10.Text = "自動受信："
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(24, 146)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(102, 15)
        Me.Label1.TabIndex = 49
        Me.Label1.Text = "起動パスワード："
        '
        'txtPass
        '
        Me.txtPass.AccessibleName = "起動パスワード"
        Me.txtPass.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtPass.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtPass.Location = New System.Drawing.Point(136, 143)
        Me.txtPass.Name = "txtPass"
        Me.txtPass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPass.Size = New System.Drawing.Size(251, 22)
        Me.txtPass.TabIndex = 6
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(51, 205)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(336, 12)
        Me.Label2.TabIndex = 51
        Me.Label2.Text = "*注意　簡易な仕組みなのでセキュリティとしての効果は高くありません。"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label9.Location = New System.Drawing.Point(24, 288)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(185, 15)
        Me.Label9.TabIndex = 53
        Me.Label9.Text = "終了時に一時ファイルをクリア："
        '
        'GroupBox1
        '
        Me.GroupBox1.AccessibleName = "終了時に一時ファイルをクリア"
        Me.GroupBox1.Controls.Add(Me.rdo1)
        Me.GroupBox1.Controls.Add(Me.rdo0)
        Me.GroupBox1.Location = New System.Drawing.Point(213, 277)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(178, 34)
        Me.GroupBox1.TabIndex = 9
        Me.GroupBox1.TabStop = False
        '
        'rdo1
        '
        Me.rdo1.AutoSize = True
        Me.rdo1.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdo1.Location = New System.Drawing.Point(6, 11)
        Me.rdo1.Name = "rdo1"
        Me.rdo1.Size = New System.Drawing.Size(49, 19)
        Me.rdo1.TabIndex = 9
        Me.rdo1.TabStop = True
        Me.rdo1.Text = "する"
        Me.rdo1.UseVisualStyleBackColor = True
        '
        'rdo0
        '
        Me.rdo0.AutoSize = True
        Me.rdo0.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdo0.Location = New System.Drawing.Point(97, 11)
        Me.rdo0.Name = "rdo0"
        Me.rdo0.Size = New System.Drawing.Size(61, 19)
        Me.rdo0.TabIndex = 10
        Me.rdo0.TabStop = True
        Me.rdo0.Text = "しない"
        Me.rdo0.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(251, 514)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(95, 32)
        Me.btnOK.TabIndex = 50
        Me.btnOK.Text = "OK(&O)"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(366, 514)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(95, 32)
        Me.btnCancel.TabIndex = 60
        Me.btnCancel.Text = "キャンセル(&C)"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'txtPass2
        '
        Me.txtPass2.AccessibleName = "起動パスワード再入力"
        Me.txtPass2.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtPass2.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtPass2.Location = New System.Drawing.Point(136, 171)
        Me.txtPass2.Name = "txtPass2"
        Me.txtPass2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPass2.Size = New System.Drawing.Size(251, 22)
        Me.txtPass2.TabIndex = 7
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(70, 174)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(60, 15)
        Me.Label3.TabIndex = 57
        Me.Label3.Text = "再入力："
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(24, 73)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(102, 15)
        Me.Label4.TabIndex = 58
        Me.Label4.Text = "起動時に受信："
        '
        'grpReceive
        '
        Me.grpReceive.AccessibleName = "起動時に受信"
        Me.grpReceive.Controls.Add(Me.GroupBox3)
        Me.grpReceive.Controls.Add(Me.rdoR1)
        Me.grpReceive.Controls.Add(Me.rdoR0)
        Me.grpReceive.Location = New System.Drawing.Point(136, 59)
        Me.grpReceive.Name = "grpReceive"
        Me.grpReceive.Size = New System.Drawing.Size(325, 78)
        Me.grpReceive.TabIndex = 2
        Me.grpReceive.TabStop = False
        '
        'GroupBox3
        '
        Me.GroupBox3.AccessibleName = "起動時に受信の対象"
        Me.GroupBox3.Controls.Add(Me.rdoAccount1)
        Me.GroupBox3.Controls.Add(Me.rdoAccount0)
        Me.GroupBox3.Location = New System.Drawing.Point(6, 35)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(310, 34)
        Me.GroupBox3.TabIndex = 3
        Me.GroupBox3.TabStop = False
        '
        'rdoAccount1
        '
        Me.rdoAccount1.AutoSize = True
        Me.rdoAccount1.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoAccount1.Location = New System.Drawing.Point(6, 11)
        Me.rdoAccount1.Name = "rdoAccount1"
        Me.rdoAccount1.Size = New System.Drawing.Size(122, 19)
        Me.rdoAccount1.TabIndex = 4
        Me.rdoAccount1.TabStop = True
        Me.rdoAccount1.Text = "現在のアカウント"
        Me.rdoAccount1.UseVisualStyleBackColor = True
        '
        'rdoAccount0
        '
        Me.rdoAccount0.AutoSize = True
        Me.rdoAccount0.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoAccount0.Location = New System.Drawing.Point(134, 11)
        Me.rdoAccount0.Name = "rdoAccount0"
        Me.rdoAccount0.Size = New System.Drawing.Size(152, 19)
        Me.rdoAccount0.TabIndex = 5
        Me.rdoAccount0.TabStop = True
        Me.rdoAccount0.Text = "自動受信のアカウント"
        Me.rdoAccount0.UseVisualStyleBackColor = True
        '
        'rdoR1
        '
        Me.rdoR1.AutoSize = True
        Me.rdoR1.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoR1.Location = New System.Drawing.Point(6, 11)
        Me.rdoR1.Name = "rdoR1"
        Me.rdoR1.Size = New System.Drawing.Size(49, 19)
        Me.rdoR1.TabIndex = 2
        Me.rdoR1.TabStop = True
        Me.rdoR1.Text = "する"
        Me.rdoR1.UseVisualStyleBackColor = True
        '
        'rdoR0
        '
        Me.rdoR0.AutoSize = True
        Me.rdoR0.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoR0.Location = New System.Drawing.Point(97, 11)
        Me.rdoR0.Name = "rdoR0"
        Me.rdoR0.Size = New System.Drawing.Size(61, 19)
        Me.rdoR0.TabIndex = 3
        Me.rdoR0.TabStop = True
        Me.rdoR0.Text = "しない"
        Me.rdoR0.UseVisualStyleBackColor = True
        '
        'lblTemp
        '
        Me.lblTemp.AutoSize = True
        Me.lblTemp.Location = New System.Drawing.Point(55, 316)
        Me.lblTemp.Name = "lblTemp"
        Me.lblTemp.Size = New System.Drawing.Size(30, 12)
        Me.lblTemp.TabIndex = 60
        Me.lblTemp.Text = "temp"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.Location = New System.Drawing.Point(24, 342)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(150, 15)
        Me.Label5.TabIndex = 62
        Me.Label5.Text = "終了時にごみ箱を空に："
        '
        'GroupBox2
        '
        Me.GroupBox2.AccessibleName = "終了時にゴミばこをからに"
        Me.GroupBox2.Controls.Add(Me.rdoD1)
        Me.GroupBox2.Controls.Add(Me.rdoD0)
        Me.GroupBox2.Location = New System.Drawing.Point(213, 329)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(178, 34)
        Me.GroupBox2.TabIndex = 11
        Me.GroupBox2.TabStop = False
        '
        'rdoD1
        '
        Me.rdoD1.AutoSize = True
        Me.rdoD1.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoD1.Location = New System.Drawing.Point(6, 11)
        Me.rdoD1.Name = "rdoD1"
        Me.rdoD1.Size = New System.Drawing.Size(49, 19)
        Me.rdoD1.TabIndex = 11
        Me.rdoD1.TabStop = True
        Me.rdoD1.Text = "する"
        Me.rdoD1.UseVisualStyleBackColor = True
        '
        'rdoD0
        '
        Me.rdoD0.AutoSize = True
        Me.rdoD0.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoD0.Location = New System.Drawing.Point(97, 11)
        Me.rdoD0.Name = "rdoD0"
        Me.rdoD0.Size = New System.Drawing.Size(61, 19)
        Me.rdoD0.TabIndex = 12
        Me.rdoD0.TabStop = True
        Me.rdoD0.Text = "しない"
        Me.rdoD0.UseVisualStyleBackColor = True
        '
        'btnSelectAccount
        '
        Me.btnSelectAccount.AccessibleName = "自動受信対象アカウント選択"
        Me.btnSelectAccount.Location = New System.Drawing.Point(251, 20)
        Me.btnSelectAccount.Name = "btnSelectAccount"
        Me.btnSelectAccount.Size = New System.Drawing.Size(146, 21)
        Me.btnSelectAccount.TabIndex = 1
        Me.btnSelectAccount.Text = "対象アカウント選択(&S)"
        Me.btnSelectAccount.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label14.Location = New System.Drawing.Point(313, 239)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(41, 15)
        Me.Label14.TabIndex = 65
        Me.Label14.Text = "秒(S)"
        '
        'txtOpenMailSec
        '
        Me.txtOpenMailSec.AccessibleName = "未読メールを既読にするまでの間隔（秒）　０の時はオフ"
        Me.txtOpenMailSec.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtOpenMailSec.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtOpenMailSec.Location = New System.Drawing.Point(258, 236)
        Me.txtOpenMailSec.MaxLength = 3
        Me.txtOpenMailSec.Name = "txtOpenMailSec"
        Me.txtOpenMailSec.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtOpenMailSec.Size = New System.Drawing.Size(49, 22)
        Me.txtOpenMailSec.TabIndex = 8
        Me.txtOpenMailSec.Text = "0"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label13.Location = New System.Drawing.Point(24, 239)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(233, 15)
        Me.Label13.TabIndex = 64
        Me.Label13.Text = "未読メールのを既読にするまでの間隔："
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(256, 261)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(68, 12)
        Me.Label6.TabIndex = 66
        Me.Label6.Text = "(0の時はオフ)"
        '
        'txtCode
        '
        Me.txtCode.AccessibleName = "デフォルト文字コードその他入力"
        Me.txtCode.Enabled = False
        Me.txtCode.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtCode.Location = New System.Drawing.Point(310, 390)
        Me.txtCode.MaxLength = 20
        Me.txtCode.Name = "txtCode"
        Me.txtCode.Size = New System.Drawing.Size(123, 22)
        Me.txtCode.TabIndex = 14
        '
        'lblCode
        '
        Me.lblCode.AutoSize = True
        Me.lblCode.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblCode.Location = New System.Drawing.Point(24, 393)
        Me.lblCode.Name = "lblCode"
        Me.lblCode.Size = New System.Drawing.Size(128, 15)
        Me.lblCode.TabIndex = 15
        Me.lblCode.Text = "デフォルト文字コード:"
        '
        'cmbMIME
        '
        Me.cmbMIME.AccessibleName = "デフォルトMIME選択"
        Me.cmbMIME.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMIME.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbMIME.FormattingEnabled = True
        Me.cmbMIME.Items.AddRange(New Object() {"Base64", "Quoted-Printable"})
        Me.cmbMIME.Location = New System.Drawing.Point(158, 428)
        Me.cmbMIME.Name = "cmbMIME"
        Me.cmbMIME.Size = New System.Drawing.Size(136, 23)
        Me.cmbMIME.TabIndex = 15
        '
        'cmbCode
        '
        Me.cmbCode.AccessibleName = "デフォルト文字コード選択"
        Me.cmbCode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCode.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbCode.FormattingEnabled = True
        Me.cmbCode.Items.AddRange(New Object() {"ASCII", "ISO-2022-JP", "UTF-8", "Shift_JIS", "GB2312", "その他"})
        Me.cmbCode.Location = New System.Drawing.Point(158, 390)
        Me.cmbCode.Name = "cmbCode"
        Me.cmbCode.Size = New System.Drawing.Size(136, 23)
        Me.cmbCode.TabIndex = 13
        '
        'lblMIME
        '
        Me.lblMIME.AutoSize = True
        Me.lblMIME.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMIME.Location = New System.Drawing.Point(27, 431)
        Me.lblMIME.Name = "lblMIME"
        Me.lblMIME.Size = New System.Drawing.Size(99, 15)
        Me.lblMIME.TabIndex = 18
        Me.lblMIME.Text = "デフォルトMIME:"
        '
        'txtRCode
        '
        Me.txtRCode.AccessibleName = "受信時文字コードその他入力"
        Me.txtRCode.Enabled = False
        Me.txtRCode.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtRCode.Location = New System.Drawing.Point(310, 469)
        Me.txtRCode.MaxLength = 20
        Me.txtRCode.Name = "txtRCode"
        Me.txtRCode.Size = New System.Drawing.Size(123, 22)
        Me.txtRCode.TabIndex = 17
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.Location = New System.Drawing.Point(27, 472)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(118, 15)
        Me.Label7.TabIndex = 69
        Me.Label7.Text = "受信時文字コード:"
        '
        'cmbRCode
        '
        Me.cmbRCode.AccessibleName = "受信時文字コード選択"
        Me.cmbRCode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRCode.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbRCode.FormattingEnabled = True
        Me.cmbRCode.Items.AddRange(New Object() {"ASCII", "ISO-2022-JP", "UTF-8", "Shift_JIS", "GB2312", "その他"})
        Me.cmbRCode.Location = New System.Drawing.Point(158, 469)
        Me.cmbRCode.Name = "cmbRCode"
        Me.cmbRCode.Size = New System.Drawing.Size(136, 23)
        Me.cmbRCode.TabIndex = 16
        '
        'frmSettingEnv
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(489, 558)
        Me.Controls.Add(Me.txtRCode)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.cmbRCode)
        Me.Controls.Add(Me.cmbMIME)
        Me.Controls.Add(Me.lblMIME)
        Me.Controls.Add(Me.txtCode)
        Me.Controls.Add(Me.lblCode)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.cmbCode)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.txtOpenMailSec)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.btnSelectAccount)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.lblTemp)
        Me.Controls.Add(Me.grpReceive)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtPass2)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtPass)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.txtTimer)
        Me.Controls.Add(Me.Label10)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSettingEnv"
        Me.Text = "環境設定"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.grpReceive.ResumeLayout(False)
        Me.grpReceive.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label12 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents txtTimer As TextBox
    Friend WithEvents Label10 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents txtPass As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents rdo1 As RadioButton
    Friend WithEvents rdo0 As RadioButton
    Friend WithEvents btnOK As Button
    Friend WithEvents btnCancel As Button
    Friend WithEvents txtPass2 As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents grpReceive As GroupBox
    Friend WithEvents rdoR1 As RadioButton
    Friend WithEvents rdoR0 As RadioButton
    Friend WithEvents lblTemp As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents rdoD1 As RadioButton
    Friend WithEvents rdoD0 As RadioButton
    Friend WithEvents btnSelectAccount As Button
    Friend WithEvents Label14 As Label
    Friend WithEvents txtOpenMailSec As TextBox
    Friend WithEvents Label13 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents txtCode As TextBox
    Friend WithEvents lblCode As Label
    Friend WithEvents cmbMIME As ComboBox
    Friend WithEvents cmbCode As ComboBox
    Friend WithEvents lblMIME As Label
    Friend WithEvents txtRCode As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents cmbRCode As ComboBox
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents rdoAccount1 As RadioButton
    Friend WithEvents rdoAccount0 As RadioButton
End Class
