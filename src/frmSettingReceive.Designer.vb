<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSettingReceive
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライド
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSettingReceive))
        Me.Label9 = New System.Windows.Forms.Label()
        Me.rdo1 = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rdo0 = New System.Windows.Forms.RadioButton()
        Me.chkAgain = New System.Windows.Forms.CheckBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblColor1 = New System.Windows.Forms.Label()
        Me.lblColor2 = New System.Windows.Forms.Label()
        Me.txtR1 = New System.Windows.Forms.TextBox()
        Me.txtR2 = New System.Windows.Forms.TextBox()
        Me.txtG1 = New System.Windows.Forms.TextBox()
        Me.txtG2 = New System.Windows.Forms.TextBox()
        Me.txtB1 = New System.Windows.Forms.TextBox()
        Me.txtB2 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.btnColor1 = New System.Windows.Forms.Button()
        Me.btnColor2 = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.rdoUID = New System.Windows.Forms.RadioButton()
        Me.rdoMID = New System.Windows.Forms.RadioButton()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.rdoReceiving0 = New System.Windows.Forms.RadioButton()
        Me.rdoReceiving1 = New System.Windows.Forms.RadioButton()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.rdoNew0 = New System.Windows.Forms.RadioButton()
        Me.rdoNew1 = New System.Windows.Forms.RadioButton()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.rdoSort1 = New System.Windows.Forms.RadioButton()
        Me.rdoSort0 = New System.Windows.Forms.RadioButton()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtTimeout = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label9.Location = New System.Drawing.Point(15, 25)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(206, 15)
        Me.Label9.TabIndex = 22
        Me.Label9.Text = "受信後メールをサーバーから削除："
        '
        'rdo1
        '
        Me.rdo1.AutoSize = True
        Me.rdo1.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdo1.Location = New System.Drawing.Point(6, 11)
        Me.rdo1.Name = "rdo1"
        Me.rdo1.Size = New System.Drawing.Size(49, 19)
        Me.rdo1.TabIndex = 1
        Me.rdo1.TabStop = True
        Me.rdo1.Text = "する"
        Me.rdo1.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.AccessibleName = "受信後メールをサーバーから削除"
        Me.GroupBox1.Controls.Add(Me.rdo1)
        Me.GroupBox1.Controls.Add(Me.rdo0)
        Me.GroupBox1.Location = New System.Drawing.Point(227, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(191, 34)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'rdo0
        '
        Me.rdo0.AutoSize = True
        Me.rdo0.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdo0.Location = New System.Drawing.Point(97, 11)
        Me.rdo0.Name = "rdo0"
        Me.rdo0.Size = New System.Drawing.Size(61, 19)
        Me.rdo0.TabIndex = 2
        Me.rdo0.TabStop = True
        Me.rdo0.Text = "しない"
        Me.rdo0.UseVisualStyleBackColor = True
        '
        'chkAgain
        '
        Me.chkAgain.AccessibleName = "リストにあるメールは再受診しない"
        Me.chkAgain.AutoSize = True
        Me.chkAgain.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chkAgain.Location = New System.Drawing.Point(18, 64)
        Me.chkAgain.Name = "chkAgain"
        Me.chkAgain.Size = New System.Drawing.Size(220, 19)
        Me.chkAgain.TabIndex = 3
        Me.chkAgain.Text = "リストにあるメールは再受信しない"
        Me.chkAgain.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(385, 354)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(97, 26)
        Me.btnCancel.TabIndex = 51
        Me.btnCancel.Text = "キャンセル(&C)"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(273, 354)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(97, 26)
        Me.btnOK.TabIndex = 50
        Me.btnOK.Text = "OK(&O)"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(15, 214)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(106, 15)
        Me.Label1.TabIndex = 26
        Me.Label1.Text = "未読メールの色："
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(15, 254)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(106, 15)
        Me.Label2.TabIndex = 27
        Me.Label2.Text = "既読メールの色："
        '
        'lblColor1
        '
        Me.lblColor1.Location = New System.Drawing.Point(133, 208)
        Me.lblColor1.Name = "lblColor1"
        Me.lblColor1.Size = New System.Drawing.Size(57, 24)
        Me.lblColor1.TabIndex = 28
        '
        'lblColor2
        '
        Me.lblColor2.Location = New System.Drawing.Point(133, 241)
        Me.lblColor2.Name = "lblColor2"
        Me.lblColor2.Size = New System.Drawing.Size(57, 24)
        Me.lblColor2.TabIndex = 29
        '
        'txtR1
        '
        Me.txtR1.AccessibleName = "未読メールの色(R)"
        Me.txtR1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtR1.Location = New System.Drawing.Point(219, 210)
        Me.txtR1.MaxLength = 3
        Me.txtR1.Name = "txtR1"
        Me.txtR1.Size = New System.Drawing.Size(46, 19)
        Me.txtR1.TabIndex = 13
        Me.txtR1.Text = "255"
        '
        'txtR2
        '
        Me.txtR2.AccessibleName = "既読メールの色(R)"
        Me.txtR2.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtR2.Location = New System.Drawing.Point(219, 250)
        Me.txtR2.MaxLength = 3
        Me.txtR2.Name = "txtR2"
        Me.txtR2.Size = New System.Drawing.Size(46, 19)
        Me.txtR2.TabIndex = 17
        Me.txtR2.Text = "255"
        '
        'txtG1
        '
        Me.txtG1.AccessibleName = "未読メールの色(G)"
        Me.txtG1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtG1.Location = New System.Drawing.Point(290, 210)
        Me.txtG1.MaxLength = 3
        Me.txtG1.Name = "txtG1"
        Me.txtG1.Size = New System.Drawing.Size(46, 19)
        Me.txtG1.TabIndex = 14
        Me.txtG1.Text = "255"
        '
        'txtG2
        '
        Me.txtG2.AccessibleName = "未読メールの色(G)"
        Me.txtG2.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtG2.Location = New System.Drawing.Point(290, 250)
        Me.txtG2.MaxLength = 3
        Me.txtG2.Name = "txtG2"
        Me.txtG2.Size = New System.Drawing.Size(46, 19)
        Me.txtG2.TabIndex = 18
        Me.txtG2.Text = "255"
        '
        'txtB1
        '
        Me.txtB1.AccessibleName = "未読メールの色(B)"
        Me.txtB1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtB1.Location = New System.Drawing.Point(361, 210)
        Me.txtB1.MaxLength = 3
        Me.txtB1.Name = "txtB1"
        Me.txtB1.Size = New System.Drawing.Size(46, 19)
        Me.txtB1.TabIndex = 15
        Me.txtB1.Text = "255"
        '
        'txtB2
        '
        Me.txtB2.AccessibleName = "未読メールの色(B)"
        Me.txtB2.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtB2.Location = New System.Drawing.Point(361, 250)
        Me.txtB2.MaxLength = 3
        Me.txtB2.Name = "txtB2"
        Me.txtB2.Size = New System.Drawing.Size(46, 19)
        Me.txtB2.TabIndex = 19
        Me.txtB2.Text = "255"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(200, 213)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(13, 12)
        Me.Label3.TabIndex = 36
        Me.Label3.Text = "R"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(271, 213)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(13, 12)
        Me.Label4.TabIndex = 37
        Me.Label4.Text = "G"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(342, 213)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(13, 12)
        Me.Label5.TabIndex = 38
        Me.Label5.Text = "B"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(342, 253)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(13, 12)
        Me.Label6.TabIndex = 41
        Me.Label6.Text = "B"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(271, 253)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(13, 12)
        Me.Label7.TabIndex = 40
        Me.Label7.Text = "G"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(200, 253)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(13, 12)
        Me.Label8.TabIndex = 39
        Me.Label8.Text = "R"
        '
        'btnColor1
        '
        Me.btnColor1.AccessibleName = "未読メールの色選択"
        Me.btnColor1.Location = New System.Drawing.Point(420, 208)
        Me.btnColor1.Name = "btnColor1"
        Me.btnColor1.Size = New System.Drawing.Size(62, 19)
        Me.btnColor1.TabIndex = 16
        Me.btnColor1.Text = "選択"
        Me.btnColor1.UseVisualStyleBackColor = True
        '
        'btnColor2
        '
        Me.btnColor2.AccessibleName = "既読メールの色選択"
        Me.btnColor2.Location = New System.Drawing.Point(420, 250)
        Me.btnColor2.Name = "btnColor2"
        Me.btnColor2.Size = New System.Drawing.Size(62, 19)
        Me.btnColor2.TabIndex = 20
        Me.btnColor2.Text = "選択"
        Me.btnColor2.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.AccessibleName = "リストにあるメールは再受診しないの判別方式"
        Me.GroupBox2.Controls.Add(Me.rdoUID)
        Me.GroupBox2.Controls.Add(Me.rdoMID)
        Me.GroupBox2.Location = New System.Drawing.Point(129, 82)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(216, 36)
        Me.GroupBox2.TabIndex = 4
        Me.GroupBox2.TabStop = False
        '
        'rdoUID
        '
        Me.rdoUID.AutoSize = True
        Me.rdoUID.Checked = True
        Me.rdoUID.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoUID.Location = New System.Drawing.Point(6, 11)
        Me.rdoUID.Name = "rdoUID"
        Me.rdoUID.Size = New System.Drawing.Size(49, 19)
        Me.rdoUID.TabIndex = 5
        Me.rdoUID.TabStop = True
        Me.rdoUID.Text = "UID"
        Me.rdoUID.UseVisualStyleBackColor = True
        '
        'rdoMID
        '
        Me.rdoMID.AutoSize = True
        Me.rdoMID.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoMID.Location = New System.Drawing.Point(97, 11)
        Me.rdoMID.Name = "rdoMID"
        Me.rdoMID.Size = New System.Drawing.Size(102, 19)
        Me.rdoMID.TabIndex = 6
        Me.rdoMID.TabStop = True
        Me.rdoMID.Text = "Message-ID"
        Me.rdoMID.UseVisualStyleBackColor = True
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label15.Location = New System.Drawing.Point(46, 96)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(75, 15)
        Me.Label15.TabIndex = 56
        Me.Label15.Text = "判別方式："
        '
        'GroupBox3
        '
        Me.GroupBox3.AccessibleName = "受信ちゅう表示"
        Me.GroupBox3.Controls.Add(Me.rdoReceiving0)
        Me.GroupBox3.Controls.Add(Me.rdoReceiving1)
        Me.GroupBox3.Location = New System.Drawing.Point(129, 127)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(216, 34)
        Me.GroupBox3.TabIndex = 7
        Me.GroupBox3.TabStop = False
        '
        'rdoReceiving0
        '
        Me.rdoReceiving0.AutoSize = True
        Me.rdoReceiving0.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoReceiving0.Location = New System.Drawing.Point(85, 12)
        Me.rdoReceiving0.Name = "rdoReceiving0"
        Me.rdoReceiving0.Size = New System.Drawing.Size(61, 19)
        Me.rdoReceiving0.TabIndex = 9
        Me.rdoReceiving0.TabStop = True
        Me.rdoReceiving0.Text = "しない"
        Me.rdoReceiving0.UseVisualStyleBackColor = True
        '
        'rdoReceiving1
        '
        Me.rdoReceiving1.AutoSize = True
        Me.rdoReceiving1.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoReceiving1.Location = New System.Drawing.Point(9, 11)
        Me.rdoReceiving1.Name = "rdoReceiving1"
        Me.rdoReceiving1.Size = New System.Drawing.Size(49, 19)
        Me.rdoReceiving1.TabIndex = 8
        Me.rdoReceiving1.TabStop = True
        Me.rdoReceiving1.Text = "する"
        Me.rdoReceiving1.UseVisualStyleBackColor = True
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label16.Location = New System.Drawing.Point(15, 139)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(90, 15)
        Me.Label16.TabIndex = 58
        Me.Label16.Text = "受信中表示："
        '
        'GroupBox4
        '
        Me.GroupBox4.AccessibleName = "新着ポップアップ"
        Me.GroupBox4.Controls.Add(Me.rdoNew0)
        Me.GroupBox4.Controls.Add(Me.rdoNew1)
        Me.GroupBox4.Location = New System.Drawing.Point(129, 167)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(207, 34)
        Me.GroupBox4.TabIndex = 10
        Me.GroupBox4.TabStop = False
        '
        'rdoNew0
        '
        Me.rdoNew0.AutoSize = True
        Me.rdoNew0.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoNew0.Location = New System.Drawing.Point(85, 10)
        Me.rdoNew0.Name = "rdoNew0"
        Me.rdoNew0.Size = New System.Drawing.Size(61, 19)
        Me.rdoNew0.TabIndex = 12
        Me.rdoNew0.TabStop = True
        Me.rdoNew0.Text = "しない"
        Me.rdoNew0.UseVisualStyleBackColor = True
        '
        'rdoNew1
        '
        Me.rdoNew1.AutoSize = True
        Me.rdoNew1.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoNew1.Location = New System.Drawing.Point(9, 10)
        Me.rdoNew1.Name = "rdoNew1"
        Me.rdoNew1.Size = New System.Drawing.Size(49, 19)
        Me.rdoNew1.TabIndex = 11
        Me.rdoNew1.TabStop = True
        Me.rdoNew1.Text = "する"
        Me.rdoNew1.UseVisualStyleBackColor = True
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label17.Location = New System.Drawing.Point(15, 177)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(108, 15)
        Me.Label17.TabIndex = 60
        Me.Label17.Text = "新着ポップアップ："
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label10.Location = New System.Drawing.Point(15, 294)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(112, 15)
        Me.Label10.TabIndex = 62
        Me.Label10.Text = "メールの振り分け："
        '
        'rdoSort1
        '
        Me.rdoSort1.AutoSize = True
        Me.rdoSort1.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoSort1.Location = New System.Drawing.Point(6, 11)
        Me.rdoSort1.Name = "rdoSort1"
        Me.rdoSort1.Size = New System.Drawing.Size(49, 19)
        Me.rdoSort1.TabIndex = 22
        Me.rdoSort1.TabStop = True
        Me.rdoSort1.Text = "する"
        Me.rdoSort1.UseVisualStyleBackColor = True
        '
        'rdoSort0
        '
        Me.rdoSort0.AutoSize = True
        Me.rdoSort0.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoSort0.Location = New System.Drawing.Point(79, 11)
        Me.rdoSort0.Name = "rdoSort0"
        Me.rdoSort0.Size = New System.Drawing.Size(61, 19)
        Me.rdoSort0.TabIndex = 22
        Me.rdoSort0.TabStop = True
        Me.rdoSort0.Text = "しない"
        Me.rdoSort0.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.AccessibleName = "メールの振り分け"
        Me.GroupBox5.Controls.Add(Me.rdoSort1)
        Me.GroupBox5.Controls.Add(Me.rdoSort0)
        Me.GroupBox5.Location = New System.Drawing.Point(135, 283)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(165, 34)
        Me.GroupBox5.TabIndex = 21
        Me.GroupBox5.TabStop = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label12.Location = New System.Drawing.Point(205, 330)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(22, 15)
        Me.Label12.TabIndex = 70
        Me.Label12.Text = "秒"
        '
        'txtTimeout
        '
        Me.txtTimeout.AccessibleName = "タイムアウト（秒）"
        Me.txtTimeout.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtTimeout.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTimeout.Location = New System.Drawing.Point(135, 327)
        Me.txtTimeout.MaxLength = 3
        Me.txtTimeout.Name = "txtTimeout"
        Me.txtTimeout.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtTimeout.Size = New System.Drawing.Size(64, 22)
        Me.txtTimeout.TabIndex = 23
        Me.txtTimeout.Text = "0"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label11.Location = New System.Drawing.Point(15, 330)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(81, 15)
        Me.Label11.TabIndex = 69
        Me.Label11.Text = "タイムアウト："
        '
        'frmSettingReceive
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(501, 393)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.txtTimeout)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.btnColor2)
        Me.Controls.Add(Me.btnColor1)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtB2)
        Me.Controls.Add(Me.txtB1)
        Me.Controls.Add(Me.txtG2)
        Me.Controls.Add(Me.txtG1)
        Me.Controls.Add(Me.txtR2)
        Me.Controls.Add(Me.txtR1)
        Me.Controls.Add(Me.lblColor2)
        Me.Controls.Add(Me.lblColor1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.chkAgain)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSettingReceive"
        Me.Text = "受信設定"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents rdo1 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rdo0 As System.Windows.Forms.RadioButton
    Friend WithEvents chkAgain As System.Windows.Forms.CheckBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblColor1 As System.Windows.Forms.Label
    Friend WithEvents lblColor2 As System.Windows.Forms.Label
    Friend WithEvents txtR1 As System.Windows.Forms.TextBox
    Friend WithEvents txtR2 As System.Windows.Forms.TextBox
    Friend WithEvents txtG1 As System.Windows.Forms.TextBox
    Friend WithEvents txtG2 As System.Windows.Forms.TextBox
    Friend WithEvents txtB1 As System.Windows.Forms.TextBox
    Friend WithEvents txtB2 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents btnColor1 As System.Windows.Forms.Button
    Friend WithEvents btnColor2 As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents rdoUID As System.Windows.Forms.RadioButton
    Friend WithEvents rdoMID As System.Windows.Forms.RadioButton
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents rdoReceiving0 As System.Windows.Forms.RadioButton
    Friend WithEvents rdoReceiving1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents rdoNew0 As System.Windows.Forms.RadioButton
    Friend WithEvents rdoNew1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents rdoSort1 As System.Windows.Forms.RadioButton
    Friend WithEvents rdoSort0 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtTimeout As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
End Class
