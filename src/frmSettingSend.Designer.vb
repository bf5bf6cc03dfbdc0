<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmSettingSend
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSettingSend))
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.rdoSending0 = New System.Windows.Forms.RadioButton()
        Me.rdoSending1 = New System.Windows.Forms.RadioButton()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtTimeout = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.cmbCode_h = New System.Windows.Forms.ComboBox()
        Me.txtCode_h = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmbCode_s = New System.Windows.Forms.ComboBox()
        Me.txtCode_s = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmbCode_b = New System.Windows.Forms.ComboBox()
        Me.txtCode_b = New System.Windows.Forms.TextBox()
        Me.lblMIME = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmbMIME_h = New System.Windows.Forms.ComboBox()
        Me.cmbMIME_b = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtReSub = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtFwdSub = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtReQuote = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtFwdQuote = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtRePrefix = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.btnRe = New System.Windows.Forms.Button()
        Me.txtFwdPrefix = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtSignature = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rdoS0 = New System.Windows.Forms.RadioButton()
        Me.rdoS1 = New System.Windows.Forms.RadioButton()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox3
        '
        Me.GroupBox3.AccessibleName = "送信ちゅう表示"
        Me.GroupBox3.Controls.Add(Me.rdoSending0)
        Me.GroupBox3.Controls.Add(Me.rdoSending1)
        Me.GroupBox3.Location = New System.Drawing.Point(130, 12)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(174, 34)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        '
        'rdoSending0
        '
        Me.rdoSending0.AutoSize = True
        Me.rdoSending0.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoSending0.Location = New System.Drawing.Point(75, 11)
        Me.rdoSending0.Name = "rdoSending0"
        Me.rdoSending0.Size = New System.Drawing.Size(61, 19)
        Me.rdoSending0.TabIndex = 1
        Me.rdoSending0.TabStop = True
        Me.rdoSending0.Text = "しない"
        Me.rdoSending0.UseVisualStyleBackColor = True
        '
        'rdoSending1
        '
        Me.rdoSending1.AutoSize = True
        Me.rdoSending1.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoSending1.Location = New System.Drawing.Point(6, 11)
        Me.rdoSending1.Name = "rdoSending1"
        Me.rdoSending1.Size = New System.Drawing.Size(49, 19)
        Me.rdoSending1.TabIndex = 2
        Me.rdoSending1.TabStop = True
        Me.rdoSending1.Text = "する"
        Me.rdoSending1.UseVisualStyleBackColor = True
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label16.Location = New System.Drawing.Point(10, 23)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(90, 15)
        Me.Label16.TabIndex = 60
        Me.Label16.Text = "送信中表示："
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label17.Location = New System.Drawing.Point(10, 52)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(123, 15)
        Me.Label17.TabIndex = 62
        Me.Label17.Text = "文字コード初期値："
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(305, 53)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(94, 15)
        Me.Label1.TabIndex = 64
        Me.Label1.Text = "MIME初期値："
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label12.Location = New System.Drawing.Point(176, 162)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(22, 15)
        Me.Label12.TabIndex = 67
        Me.Label12.Text = "秒"
        '
        'txtTimeout
        '
        Me.txtTimeout.AccessibleName = "タイムアウト（秒）"
        Me.txtTimeout.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtTimeout.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTimeout.Location = New System.Drawing.Point(106, 159)
        Me.txtTimeout.MaxLength = 3
        Me.txtTimeout.Name = "txtTimeout"
        Me.txtTimeout.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtTimeout.Size = New System.Drawing.Size(64, 22)
        Me.txtTimeout.TabIndex = 11
        Me.txtTimeout.Text = "0"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label10.Location = New System.Drawing.Point(10, 162)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(81, 15)
        Me.Label10.TabIndex = 66
        Me.Label10.Text = "タイムアウト："
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(510, 523)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(97, 26)
        Me.btnCancel.TabIndex = 51
        Me.btnCancel.Text = "キャンセル(&C)"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(389, 523)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(97, 26)
        Me.btnOK.TabIndex = 50
        Me.btnOK.Text = "OK(&O)"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'cmbCode_h
        '
        Me.cmbCode_h.AccessibleName = "文字コード初期値（ヘッダ）選択"
        Me.cmbCode_h.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCode_h.FormattingEnabled = True
        Me.cmbCode_h.Items.AddRange(New Object() {"ISO-2022-JP", "UTF-8", "Shift_JIS", "その他"})
        Me.cmbCode_h.Location = New System.Drawing.Point(101, 70)
        Me.cmbCode_h.Name = "cmbCode_h"
        Me.cmbCode_h.Size = New System.Drawing.Size(98, 20)
        Me.cmbCode_h.TabIndex = 3
        '
        'txtCode_h
        '
        Me.txtCode_h.AccessibleName = "文字コード初期値（ヘッダ）その他指定入力"
        Me.txtCode_h.Enabled = False
        Me.txtCode_h.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtCode_h.Location = New System.Drawing.Point(205, 71)
        Me.txtCode_h.Name = "txtCode_h"
        Me.txtCode_h.Size = New System.Drawing.Size(92, 19)
        Me.txtCode_h.TabIndex = 4
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(65, 77)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(31, 12)
        Me.Label5.TabIndex = 78
        Me.Label5.Text = "ヘッダ"
        '
        'cmbCode_s
        '
        Me.cmbCode_s.AccessibleName = "文字コード初期値（サブジェクト）選択"
        Me.cmbCode_s.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCode_s.FormattingEnabled = True
        Me.cmbCode_s.Items.AddRange(New Object() {"ISO-2022-JP", "UTF-8", "Shift_JIS", "その他"})
        Me.cmbCode_s.Location = New System.Drawing.Point(101, 96)
        Me.cmbCode_s.Name = "cmbCode_s"
        Me.cmbCode_s.Size = New System.Drawing.Size(98, 20)
        Me.cmbCode_s.TabIndex = 5
        '
        'txtCode_s
        '
        Me.txtCode_s.AccessibleName = "文字コード初期値（サブジェクト）その他指定入力"
        Me.txtCode_s.Enabled = False
        Me.txtCode_s.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtCode_s.Location = New System.Drawing.Point(205, 97)
        Me.txtCode_s.Name = "txtCode_s"
        Me.txtCode_s.Size = New System.Drawing.Size(92, 19)
        Me.txtCode_s.TabIndex = 6
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(38, 102)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(57, 12)
        Me.Label2.TabIndex = 79
        Me.Label2.Text = "サブジェクト"
        '
        'cmbCode_b
        '
        Me.cmbCode_b.AccessibleName = "文字コード初期値（ボディ）選択"
        Me.cmbCode_b.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCode_b.FormattingEnabled = True
        Me.cmbCode_b.Items.AddRange(New Object() {"ISO-2022-JP", "UTF-8", "Shift_JIS", "その他"})
        Me.cmbCode_b.Location = New System.Drawing.Point(101, 122)
        Me.cmbCode_b.Name = "cmbCode_b"
        Me.cmbCode_b.Size = New System.Drawing.Size(98, 20)
        Me.cmbCode_b.TabIndex = 7
        '
        'txtCode_b
        '
        Me.txtCode_b.AccessibleName = "文字コード初期値（ボディ）その他指定入力"
        Me.txtCode_b.Enabled = False
        Me.txtCode_b.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtCode_b.Location = New System.Drawing.Point(205, 123)
        Me.txtCode_b.Name = "txtCode_b"
        Me.txtCode_b.Size = New System.Drawing.Size(92, 19)
        Me.txtCode_b.TabIndex = 8
        '
        'lblMIME
        '
        Me.lblMIME.AutoSize = True
        Me.lblMIME.Location = New System.Drawing.Point(64, 126)
        Me.lblMIME.Name = "lblMIME"
        Me.lblMIME.Size = New System.Drawing.Size(32, 12)
        Me.lblMIME.TabIndex = 82
        Me.lblMIME.Text = "ボディ"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(313, 97)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(32, 12)
        Me.Label7.TabIndex = 88
        Me.Label7.Text = "ボディ"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(314, 79)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(31, 12)
        Me.Label6.TabIndex = 87
        Me.Label6.Text = "ヘッダ"
        '
        'cmbMIME_h
        '
        Me.cmbMIME_h.AccessibleName = "MIME初期値（ヘッダ）選択"
        Me.cmbMIME_h.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMIME_h.FormattingEnabled = True
        Me.cmbMIME_h.Items.AddRange(New Object() {"Base64", "Quoted-Printable"})
        Me.cmbMIME_h.Location = New System.Drawing.Point(351, 71)
        Me.cmbMIME_h.Name = "cmbMIME_h"
        Me.cmbMIME_h.Size = New System.Drawing.Size(115, 20)
        Me.cmbMIME_h.TabIndex = 9
        '
        'cmbMIME_b
        '
        Me.cmbMIME_b.AccessibleName = "MIME初期値（ボディ）選択"
        Me.cmbMIME_b.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMIME_b.FormattingEnabled = True
        Me.cmbMIME_b.Items.AddRange(New Object() {"Base64", "Quoted-Printable", "7bit", "8bit"})
        Me.cmbMIME_b.Location = New System.Drawing.Point(351, 94)
        Me.cmbMIME_b.Name = "cmbMIME_b"
        Me.cmbMIME_b.Size = New System.Drawing.Size(115, 20)
        Me.cmbMIME_b.TabIndex = 10
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(10, 196)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(105, 15)
        Me.Label3.TabIndex = 89
        Me.Label3.Text = "返信件名付加："
        '
        'txtReSub
        '
        Me.txtReSub.AccessibleName = "返信件名付加"
        Me.txtReSub.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtReSub.Location = New System.Drawing.Point(128, 192)
        Me.txtReSub.MaxLength = 20
        Me.txtReSub.Name = "txtReSub"
        Me.txtReSub.Size = New System.Drawing.Size(112, 19)
        Me.txtReSub.TabIndex = 12
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(10, 224)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(105, 15)
        Me.Label4.TabIndex = 91
        Me.Label4.Text = "転送件名付加："
        '
        'txtFwdSub
        '
        Me.txtFwdSub.AccessibleName = "転送件名付加"
        Me.txtFwdSub.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtFwdSub.Location = New System.Drawing.Point(128, 220)
        Me.txtFwdSub.MaxLength = 20
        Me.txtFwdSub.Name = "txtFwdSub"
        Me.txtFwdSub.Size = New System.Drawing.Size(112, 19)
        Me.txtFwdSub.TabIndex = 13
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label8.Location = New System.Drawing.Point(255, 196)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(120, 15)
        Me.Label8.TabIndex = 93
        Me.Label8.Text = "返信本文引用符："
        '
        'txtReQuote
        '
        Me.txtReQuote.AccessibleName = "返信本文引用符"
        Me.txtReQuote.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtReQuote.Location = New System.Drawing.Point(381, 192)
        Me.txtReQuote.MaxLength = 20
        Me.txtReQuote.Name = "txtReQuote"
        Me.txtReQuote.Size = New System.Drawing.Size(112, 19)
        Me.txtReQuote.TabIndex = 14
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label9.Location = New System.Drawing.Point(255, 224)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(120, 15)
        Me.Label9.TabIndex = 95
        Me.Label9.Text = "転送本文引用符："
        '
        'txtFwdQuote
        '
        Me.txtFwdQuote.AccessibleName = "転送本文引用符"
        Me.txtFwdQuote.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtFwdQuote.Location = New System.Drawing.Point(381, 220)
        Me.txtFwdQuote.MaxLength = 20
        Me.txtFwdQuote.Name = "txtFwdQuote"
        Me.txtFwdQuote.Size = New System.Drawing.Size(112, 19)
        Me.txtFwdQuote.TabIndex = 15
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label11.Location = New System.Drawing.Point(10, 261)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(90, 15)
        Me.Label11.TabIndex = 97
        Me.Label11.Text = "返信接頭辞："
        '
        'txtRePrefix
        '
        Me.txtRePrefix.AccessibleName = "返信せっとうじ"
        Me.txtRePrefix.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRePrefix.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtRePrefix.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtRePrefix.Location = New System.Drawing.Point(106, 258)
        Me.txtRePrefix.MaxLength = 100
        Me.txtRePrefix.Multiline = True
        Me.txtRePrefix.Name = "txtRePrefix"
        Me.txtRePrefix.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtRePrefix.Size = New System.Drawing.Size(504, 45)
        Me.txtRePrefix.TabIndex = 16
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label13.Location = New System.Drawing.Point(10, 318)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(90, 15)
        Me.Label13.TabIndex = 99
        Me.Label13.Text = "転送接頭辞："
        '
        'btnRe
        '
        Me.btnRe.AccessibleName = "返信せっとうじ作成"
        Me.btnRe.Location = New System.Drawing.Point(20, 280)
        Me.btnRe.Name = "btnRe"
        Me.btnRe.Size = New System.Drawing.Size(66, 23)
        Me.btnRe.TabIndex = 17
        Me.btnRe.Text = "作成(&R)"
        Me.btnRe.UseVisualStyleBackColor = True
        '
        'txtFwdPrefix
        '
        Me.txtFwdPrefix.AccessibleName = "転送せっとうじ"
        Me.txtFwdPrefix.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFwdPrefix.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtFwdPrefix.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtFwdPrefix.Location = New System.Drawing.Point(106, 315)
        Me.txtFwdPrefix.MaxLength = 100
        Me.txtFwdPrefix.Multiline = True
        Me.txtFwdPrefix.Name = "txtFwdPrefix"
        Me.txtFwdPrefix.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtFwdPrefix.Size = New System.Drawing.Size(505, 45)
        Me.txtFwdPrefix.TabIndex = 18
        '
        'Button1
        '
        Me.Button1.AccessibleName = "転送せっとうじ作成"
        Me.Button1.Location = New System.Drawing.Point(20, 333)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(66, 23)
        Me.Button1.TabIndex = 19
        Me.Button1.Text = "作成(&F)"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label14.Location = New System.Drawing.Point(17, 380)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(45, 15)
        Me.Label14.TabIndex = 104
        Me.Label14.Text = "署名："
        '
        'txtSignature
        '
        Me.txtSignature.AccessibleName = "署名"
        Me.txtSignature.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSignature.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtSignature.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtSignature.Location = New System.Drawing.Point(101, 380)
        Me.txtSignature.MaxLength = 200
        Me.txtSignature.Multiline = True
        Me.txtSignature.Name = "txtSignature"
        Me.txtSignature.Size = New System.Drawing.Size(511, 90)
        Me.txtSignature.TabIndex = 20
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label15.Location = New System.Drawing.Point(17, 497)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(75, 15)
        Me.Label15.TabIndex = 105
        Me.Label15.Text = "署名位置："
        '
        'GroupBox1
        '
        Me.GroupBox1.AccessibleName = "署名位置"
        Me.GroupBox1.Controls.Add(Me.rdoS0)
        Me.GroupBox1.Controls.Add(Me.rdoS1)
        Me.GroupBox1.Location = New System.Drawing.Point(106, 486)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(134, 33)
        Me.GroupBox1.TabIndex = 106
        Me.GroupBox1.TabStop = False
        '
        'rdoS0
        '
        Me.rdoS0.AutoSize = True
        Me.rdoS0.Location = New System.Drawing.Point(73, 12)
        Me.rdoS0.Name = "rdoS0"
        Me.rdoS0.Size = New System.Drawing.Size(35, 16)
        Me.rdoS0.TabIndex = 1
        Me.rdoS0.TabStop = True
        Me.rdoS0.Text = "下"
        Me.rdoS0.UseVisualStyleBackColor = True
        '
        'rdoS1
        '
        Me.rdoS1.AutoSize = True
        Me.rdoS1.Location = New System.Drawing.Point(16, 11)
        Me.rdoS1.Name = "rdoS1"
        Me.rdoS1.Size = New System.Drawing.Size(35, 16)
        Me.rdoS1.TabIndex = 0
        Me.rdoS1.TabStop = True
        Me.rdoS1.Text = "上"
        Me.rdoS1.UseVisualStyleBackColor = True
        '
        'frmSettingSend
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(633, 561)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.txtSignature)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.txtFwdPrefix)
        Me.Controls.Add(Me.btnRe)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.txtRePrefix)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.txtFwdQuote)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtReQuote)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtFwdSub)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtReSub)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.cmbMIME_h)
        Me.Controls.Add(Me.cmbMIME_b)
        Me.Controls.Add(Me.cmbCode_b)
        Me.Controls.Add(Me.txtCode_b)
        Me.Controls.Add(Me.lblMIME)
        Me.Controls.Add(Me.cmbCode_s)
        Me.Controls.Add(Me.txtCode_s)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmbCode_h)
        Me.Controls.Add(Me.txtCode_h)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.txtTimeout)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.Label16)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSettingSend"
        Me.Text = "送信設定"
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents rdoSending0 As RadioButton
    Friend WithEvents rdoSending1 As RadioButton
    Friend WithEvents Label16 As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents txtTimeout As TextBox
    Friend WithEvents Label10 As Label
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnOK As Button
    Friend WithEvents cmbCode_h As ComboBox
    Friend WithEvents txtCode_h As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents cmbCode_s As ComboBox
    Friend WithEvents txtCode_s As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents cmbCode_b As ComboBox
    Friend WithEvents txtCode_b As TextBox
    Friend WithEvents lblMIME As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents cmbMIME_h As ComboBox
    Friend WithEvents cmbMIME_b As ComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents txtReSub As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents txtFwdSub As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents txtReQuote As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents txtFwdQuote As TextBox
    Friend WithEvents Label11 As Label
    Friend WithEvents txtRePrefix As TextBox
    Friend WithEvents Label13 As Label
    Friend WithEvents btnRe As Button
    Friend WithEvents txtFwdPrefix As TextBox
    Friend WithEvents Button1 As Button
    Friend WithEvents Label14 As Label
    Friend WithEvents txtSignature As TextBox
    Friend WithEvents Label15 As Label
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents rdoS0 As RadioButton
    Friend WithEvents rdoS1 As RadioButton
End Class
