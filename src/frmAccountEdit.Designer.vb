<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAccountEdit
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAccountEdit))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtSMTP = New System.Windows.Forms.TextBox()
        Me.txtPOP = New System.Windows.Forms.TextBox()
        Me.txtPOPUser = New System.Windows.Forms.TextBox()
        Me.txtPOPPort = New System.Windows.Forms.TextBox()
        Me.txtSMTPPort = New System.Windows.Forms.TextBox()
        Me.txtPOPPass = New System.Windows.Forms.TextBox()
        Me.txtFrom = New System.Windows.Forms.TextBox()
        Me.txtAccount = New System.Windows.Forms.TextBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtSenderName = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtSMTPUser = New System.Windows.Forms.TextBox()
        Me.txtSMTPPass = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.chkSSL = New System.Windows.Forms.CheckBox()
        Me.btnDel = New System.Windows.Forms.Button()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.lstReplyTo = New System.Windows.Forms.ListBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.chkSSLr = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(29, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(85, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "アカウント名："
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(29, 67)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(157, 15)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "送信(SMTP)サーバー名："
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(29, 100)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(158, 15)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "送信(SMTP)ポート番号："
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(29, 133)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(156, 15)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "受信(POP3)サーバー名："
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.Location = New System.Drawing.Point(29, 166)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(157, 15)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "受信(POP3)ポート番号："
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.Location = New System.Drawing.Point(29, 199)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(155, 15)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "受信(POP3)ユーザー名："
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.Location = New System.Drawing.Point(29, 232)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(149, 15)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "受信(POP3)パスワード："
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label8.Location = New System.Drawing.Point(29, 385)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(141, 15)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "送信者(From)アドレス:"
        '
        'txtSMTP
        '
        Me.txtSMTP.AccessibleName = "送信(SMTP)サーバー名："
        Me.txtSMTP.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSMTP.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtSMTP.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtSMTP.Location = New System.Drawing.Point(193, 63)
        Me.txtSMTP.MaxLength = 100
        Me.txtSMTP.Name = "txtSMTP"
        Me.txtSMTP.Size = New System.Drawing.Size(320, 23)
        Me.txtSMTP.TabIndex = 1
        '
        'txtPOP
        '
        Me.txtPOP.AccessibleName = "受信(POP3)サーバー名"
        Me.txtPOP.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPOP.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtPOP.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtPOP.Location = New System.Drawing.Point(193, 129)
        Me.txtPOP.MaxLength = 100
        Me.txtPOP.Name = "txtPOP"
        Me.txtPOP.Size = New System.Drawing.Size(320, 23)
        Me.txtPOP.TabIndex = 3
        '
        'txtPOPUser
        '
        Me.txtPOPUser.AccessibleName = "受信(POP3)ユーザー名"
        Me.txtPOPUser.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPOPUser.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtPOPUser.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtPOPUser.Location = New System.Drawing.Point(193, 195)
        Me.txtPOPUser.MaxLength = 50
        Me.txtPOPUser.Name = "txtPOPUser"
        Me.txtPOPUser.Size = New System.Drawing.Size(320, 23)
        Me.txtPOPUser.TabIndex = 5
        '
        'txtPOPPort
        '
        Me.txtPOPPort.AccessibleName = "受信(POP3)ポート番号"
        Me.txtPOPPort.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtPOPPort.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtPOPPort.Location = New System.Drawing.Point(193, 162)
        Me.txtPOPPort.MaxLength = 4
        Me.txtPOPPort.Name = "txtPOPPort"
        Me.txtPOPPort.Size = New System.Drawing.Size(65, 23)
        Me.txtPOPPort.TabIndex = 4
        '
        'txtSMTPPort
        '
        Me.txtSMTPPort.AccessibleName = "送信(SMTP)ポート番号"
        Me.txtSMTPPort.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtSMTPPort.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtSMTPPort.Location = New System.Drawing.Point(193, 96)
        Me.txtSMTPPort.MaxLength = 4
        Me.txtSMTPPort.Name = "txtSMTPPort"
        Me.txtSMTPPort.Size = New System.Drawing.Size(65, 23)
        Me.txtSMTPPort.TabIndex = 2
        '
        'txtPOPPass
        '
        Me.txtPOPPass.AccessibleName = "受信(POP3)パスワード"
        Me.txtPOPPass.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtPOPPass.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtPOPPass.Location = New System.Drawing.Point(193, 228)
        Me.txtPOPPass.MaxLength = 30
        Me.txtPOPPass.Name = "txtPOPPass"
        Me.txtPOPPass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPOPPass.Size = New System.Drawing.Size(208, 23)
        Me.txtPOPPass.TabIndex = 6
        '
        'txtFrom
        '
        Me.txtFrom.AccessibleName = "送信者(From)アドレス"
        Me.txtFrom.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFrom.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtFrom.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtFrom.Location = New System.Drawing.Point(193, 381)
        Me.txtFrom.MaxLength = 50
        Me.txtFrom.Name = "txtFrom"
        Me.txtFrom.Size = New System.Drawing.Size(320, 23)
        Me.txtFrom.TabIndex = 11
        '
        'txtAccount
        '
        Me.txtAccount.AccessibleName = "アカウントめい"
        Me.txtAccount.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAccount.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtAccount.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.txtAccount.Location = New System.Drawing.Point(193, 26)
        Me.txtAccount.MaxLength = 20
        Me.txtAccount.Name = "txtAccount"
        Me.txtAccount.Size = New System.Drawing.Size(146, 23)
        Me.txtAccount.TabIndex = 0
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(416, 493)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(97, 26)
        Me.btnCancel.TabIndex = 51
        Me.btnCancel.Text = "キャンセル(&C)"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(304, 493)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(97, 26)
        Me.btnOK.TabIndex = 50
        Me.btnOK.Text = "OK(&O)"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label9.Location = New System.Drawing.Point(29, 356)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(105, 15)
        Me.Label9.TabIndex = 27
        Me.Label9.Text = "送信者表示名："
        '
        'txtSenderName
        '
        Me.txtSenderName.AccessibleName = "送信者表示名"
        Me.txtSenderName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSenderName.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtSenderName.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.txtSenderName.Location = New System.Drawing.Point(193, 352)
        Me.txtSenderName.MaxLength = 50
        Me.txtSenderName.Name = "txtSenderName"
        Me.txtSenderName.Size = New System.Drawing.Size(320, 23)
        Me.txtSenderName.TabIndex = 10
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label10.Location = New System.Drawing.Point(28, 265)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(156, 15)
        Me.Label10.TabIndex = 28
        Me.Label10.Text = "送信(SMTP)ユーザー名："
        '
        'txtSMTPUser
        '
        Me.txtSMTPUser.AccessibleName = "送信(SMTP)ユーザー名　必要な場合のみ"
        Me.txtSMTPUser.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSMTPUser.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtSMTPUser.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtSMTPUser.Location = New System.Drawing.Point(193, 261)
        Me.txtSMTPUser.MaxLength = 50
        Me.txtSMTPUser.Name = "txtSMTPUser"
        Me.txtSMTPUser.Size = New System.Drawing.Size(320, 23)
        Me.txtSMTPUser.TabIndex = 7
        '
        'txtSMTPPass
        '
        Me.txtSMTPPass.AccessibleName = "送信(SMTP)パスワード　必要な場合のみ"
        Me.txtSMTPPass.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtSMTPPass.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtSMTPPass.Location = New System.Drawing.Point(193, 295)
        Me.txtSMTPPass.MaxLength = 30
        Me.txtSMTPPass.Name = "txtSMTPPass"
        Me.txtSMTPPass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtSMTPPass.Size = New System.Drawing.Size(208, 23)
        Me.txtSMTPPass.TabIndex = 8
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label11.Location = New System.Drawing.Point(29, 299)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(150, 15)
        Me.Label11.TabIndex = 31
        Me.Label11.Text = "送信(SMTP)パスワード："
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label12.Location = New System.Drawing.Point(59, 280)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(96, 12)
        Me.Label12.TabIndex = 32
        Me.Label12.Text = "＊必要な場合のみ"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label13.Location = New System.Drawing.Point(59, 314)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(96, 12)
        Me.Label13.TabIndex = 33
        Me.Label13.Text = "＊必要な場合のみ"
        '
        'chkSSL
        '
        Me.chkSSL.AccessibleName = "送信にはSSLが必要"
        Me.chkSSL.AutoSize = True
        Me.chkSSL.Location = New System.Drawing.Point(193, 328)
        Me.chkSSL.Name = "chkSSL"
        Me.chkSSL.Size = New System.Drawing.Size(121, 16)
        Me.chkSSL.TabIndex = 9
        Me.chkSSL.Text = "送信にはSSLが必要"
        Me.chkSSL.UseVisualStyleBackColor = True
        '
        'btnDel
        '
        Me.btnDel.AccessibleName = "返信先リスト削除"
        Me.btnDel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDel.Location = New System.Drawing.Point(462, 449)
        Me.btnDel.Name = "btnDel"
        Me.btnDel.Size = New System.Drawing.Size(60, 23)
        Me.btnDel.TabIndex = 14
        Me.btnDel.Text = "削除"
        Me.btnDel.UseVisualStyleBackColor = True
        '
        'btnAdd
        '
        Me.btnAdd.AccessibleName = "返信先リスト追加"
        Me.btnAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAdd.Location = New System.Drawing.Point(462, 420)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(60, 23)
        Me.btnAdd.TabIndex = 13
        Me.btnAdd.Text = "追加"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'lstReplyTo
        '
        Me.lstReplyTo.AccessibleName = "返信先リスト(Reply-To)　必要な場合のみ"
        Me.lstReplyTo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstReplyTo.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lstReplyTo.FormattingEnabled = True
        Me.lstReplyTo.ItemHeight = 15
        Me.lstReplyTo.Location = New System.Drawing.Point(192, 420)
        Me.lstReplyTo.Name = "lstReplyTo"
        Me.lstReplyTo.Size = New System.Drawing.Size(264, 49)
        Me.lstReplyTo.TabIndex = 12
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label14.Location = New System.Drawing.Point(28, 420)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(155, 15)
        Me.Label14.TabIndex = 66
        Me.Label14.Text = "返信先リスト(Reply-To):"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label15.Location = New System.Drawing.Point(42, 442)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(90, 12)
        Me.Label15.TabIndex = 67
        Me.Label15.Text = "*必要な場合のみ"
        '
        'chkSSLr
        '
        Me.chkSSLr.AccessibleName = "受信にはSSLが必要"
        Me.chkSSLr.AutoSize = True
        Me.chkSSLr.Location = New System.Drawing.Point(304, 165)
        Me.chkSSLr.Name = "chkSSLr"
        Me.chkSSLr.Size = New System.Drawing.Size(121, 16)
        Me.chkSSLr.TabIndex = 5
        Me.chkSSLr.Text = "受信にはSSLが必要"
        Me.chkSSLr.UseVisualStyleBackColor = True
        '
        'frmAccountEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(537, 531)
        Me.Controls.Add(Me.chkSSLr)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.btnDel)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.lstReplyTo)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.chkSSL)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.txtSMTPPass)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.txtSMTPUser)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txtSenderName)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.txtAccount)
        Me.Controls.Add(Me.txtFrom)
        Me.Controls.Add(Me.txtPOPPass)
        Me.Controls.Add(Me.txtSMTPPort)
        Me.Controls.Add(Me.txtPOPPort)
        Me.Controls.Add(Me.txtPOPUser)
        Me.Controls.Add(Me.txtPOP)
        Me.Controls.Add(Me.txtSMTP)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmAccountEdit"
        Me.Text = "アカウントの設定"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents txtSMTP As TextBox
    Friend WithEvents txtPOP As TextBox
    Friend WithEvents txtPOPUser As TextBox
    Friend WithEvents txtPOPPort As TextBox
    Friend WithEvents txtSMTPPort As TextBox
    Friend WithEvents txtPOPPass As TextBox
    Friend WithEvents txtFrom As TextBox
    Friend WithEvents txtAccount As TextBox
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnOK As Button
    Friend WithEvents Label9 As Label
    Friend WithEvents txtSenderName As TextBox
    Friend WithEvents Label10 As Label
    Friend WithEvents txtSMTPUser As TextBox
    Friend WithEvents txtSMTPPass As TextBox
    Friend WithEvents Label11 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents chkSSL As CheckBox
    Friend WithEvents btnDel As Button
    Friend WithEvents btnAdd As Button
    Friend WithEvents lstReplyTo As ListBox
    Friend WithEvents Label14 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents chkSSLr As CheckBox
End Class
