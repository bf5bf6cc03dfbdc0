<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSort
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSort))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtWo = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnColor1 = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtB1 = New System.Windows.Forms.TextBox()
        Me.txtG1 = New System.Windows.Forms.TextBox()
        Me.txtR1 = New System.Windows.Forms.TextBox()
        Me.cmbSelect = New System.Windows.Forms.ComboBox()
        Me.cmbFukumu = New System.Windows.Forms.ComboBox()
        Me.cmbSyori = New System.Windows.Forms.ComboBox()
        Me.lstResults = New System.Windows.Forms.ListBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btmAdd = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.rdo1 = New System.Windows.Forms.RadioButton()
        Me.rdo0 = New System.Windows.Forms.RadioButton()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.btnAnd = New System.Windows.Forms.Button()
        Me.btnOR = New System.Windows.Forms.Button()
        Me.btnUP = New System.Windows.Forms.Button()
        Me.btnDown = New System.Windows.Forms.Button()
        Me.treFolders = New System.Windows.Forms.TreeView()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lblColor = New System.Windows.Forms.Label()
        Me.lstJouken = New System.Windows.Forms.ListBox()
        Me.btnDel = New System.Windows.Forms.Button()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.chkWN = New System.Windows.Forms.CheckBox()
        Me.chkUL = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(110, 67)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(19, 14)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "が"
        '
        'txtWo
        '
        Me.txtWo.AccessibleName = "文字列"
        Me.txtWo.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtWo.Location = New System.Drawing.Point(129, 63)
        Me.txtWo.Name = "txtWo"
        Me.txtWo.Size = New System.Drawing.Size(267, 21)
        Me.txtWo.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(504, 67)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(30, 14)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "時、"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(15, 246)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(50, 14)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "メールを"
        '
        'btnColor1
        '
        Me.btnColor1.AccessibleName = "色選択"
        Me.btnColor1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnColor1.Enabled = False
        Me.btnColor1.Location = New System.Drawing.Point(541, 271)
        Me.btnColor1.Name = "btnColor1"
        Me.btnColor1.Size = New System.Drawing.Size(62, 19)
        Me.btnColor1.TabIndex = 18
        Me.btnColor1.Text = "選択"
        Me.btnColor1.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(553, 248)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(13, 12)
        Me.Label5.TabIndex = 45
        Me.Label5.Text = "B"
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(491, 248)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(13, 12)
        Me.Label6.TabIndex = 44
        Me.Label6.Text = "G"
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(434, 248)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(13, 12)
        Me.Label7.TabIndex = 43
        Me.Label7.Text = "R"
        '
        'txtB1
        '
        Me.txtB1.AccessibleName = "色（B)"
        Me.txtB1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtB1.Enabled = False
        Me.txtB1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtB1.Location = New System.Drawing.Point(572, 245)
        Me.txtB1.MaxLength = 3
        Me.txtB1.Name = "txtB1"
        Me.txtB1.Size = New System.Drawing.Size(33, 19)
        Me.txtB1.TabIndex = 17
        Me.txtB1.Text = "255"
        '
        'txtG1
        '
        Me.txtG1.AccessibleName = "色（G)"
        Me.txtG1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtG1.Enabled = False
        Me.txtG1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtG1.Location = New System.Drawing.Point(510, 245)
        Me.txtG1.MaxLength = 3
        Me.txtG1.Name = "txtG1"
        Me.txtG1.Size = New System.Drawing.Size(34, 19)
        Me.txtG1.TabIndex = 16
        Me.txtG1.Text = "255"
        '
        'txtR1
        '
        Me.txtR1.AccessibleName = "色（R)"
        Me.txtR1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtR1.Enabled = False
        Me.txtR1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtR1.Location = New System.Drawing.Point(453, 245)
        Me.txtR1.MaxLength = 3
        Me.txtR1.Name = "txtR1"
        Me.txtR1.Size = New System.Drawing.Size(32, 19)
        Me.txtR1.TabIndex = 15
        Me.txtR1.Text = "255"
        '
        'cmbSelect
        '
        Me.cmbSelect.AccessibleName = "対象選択"
        Me.cmbSelect.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSelect.FormattingEnabled = True
        Me.cmbSelect.Items.AddRange(New Object() {"差出人", "宛先", "件名", "本文", "添付ファイル"})
        Me.cmbSelect.Location = New System.Drawing.Point(15, 65)
        Me.cmbSelect.Name = "cmbSelect"
        Me.cmbSelect.Size = New System.Drawing.Size(88, 20)
        Me.cmbSelect.TabIndex = 3
        '
        'cmbFukumu
        '
        Me.cmbFukumu.AccessibleName = "条件選択"
        Me.cmbFukumu.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFukumu.FormattingEnabled = True
        Me.cmbFukumu.Items.AddRange(New Object() {"を含む", "を含まない", "から始まる", "で終わる"})
        Me.cmbFukumu.Location = New System.Drawing.Point(402, 65)
        Me.cmbFukumu.Name = "cmbFukumu"
        Me.cmbFukumu.Size = New System.Drawing.Size(85, 20)
        Me.cmbFukumu.TabIndex = 5
        '
        'cmbSyori
        '
        Me.cmbSyori.AccessibleName = "処理選択"
        Me.cmbSyori.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSyori.FormattingEnabled = True
        Me.cmbSyori.Items.AddRange(New Object() {"移動", "受信せずに削除", "文字色変更", "背景色変更"})
        Me.cmbSyori.Location = New System.Drawing.Point(71, 244)
        Me.cmbSyori.Name = "cmbSyori"
        Me.cmbSyori.Size = New System.Drawing.Size(101, 20)
        Me.cmbSyori.TabIndex = 13
        '
        'lstResults
        '
        Me.lstResults.AccessibleName = "振り分け一覧"
        Me.lstResults.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstResults.FormattingEnabled = True
        Me.lstResults.HorizontalScrollbar = True
        Me.lstResults.ItemHeight = 12
        Me.lstResults.Location = New System.Drawing.Point(10, 356)
        Me.lstResults.Name = "lstResults"
        Me.lstResults.Size = New System.Drawing.Size(603, 112)
        Me.lstResults.TabIndex = 20
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(392, 489)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(95, 31)
        Me.btnOK.TabIndex = 50
        Me.btnOK.Text = "OK(&O)"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(518, 489)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(95, 31)
        Me.btnCancel.TabIndex = 51
        Me.btnCancel.Text = "キャンセル(&C)"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btmAdd
        '
        Me.btmAdd.AccessibleName = "振り分け追加"
        Me.btmAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btmAdd.Location = New System.Drawing.Point(513, 316)
        Me.btmAdd.Name = "btmAdd"
        Me.btmAdd.Size = New System.Drawing.Size(92, 32)
        Me.btmAdd.TabIndex = 19
        Me.btmAdd.Text = "追加(&A)"
        Me.btmAdd.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        Me.btnDelete.AccessibleName = "振り分け削除"
        Me.btnDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnDelete.Location = New System.Drawing.Point(135, 482)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(81, 21)
        Me.btnDelete.TabIndex = 23
        Me.btnDelete.Text = "削除(&D)"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label16.Location = New System.Drawing.Point(15, 20)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(112, 15)
        Me.Label16.TabIndex = 60
        Me.Label16.Text = "メールの振り分け："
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
        'rdo0
        '
        Me.rdo0.AutoSize = True
        Me.rdo0.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdo0.Location = New System.Drawing.Point(79, 11)
        Me.rdo0.Name = "rdo0"
        Me.rdo0.Size = New System.Drawing.Size(61, 19)
        Me.rdo0.TabIndex = 2
        Me.rdo0.TabStop = True
        Me.rdo0.Text = "しない"
        Me.rdo0.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.AccessibleName = "メールの振り分け"
        Me.GroupBox3.Controls.Add(Me.rdo1)
        Me.GroupBox3.Controls.Add(Me.rdo0)
        Me.GroupBox3.Location = New System.Drawing.Point(129, 8)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(165, 34)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        '
        'btnAnd
        '
        Me.btnAnd.Location = New System.Drawing.Point(11, 122)
        Me.btnAnd.Name = "btnAnd"
        Me.btnAnd.Size = New System.Drawing.Size(127, 21)
        Me.btnAnd.TabIndex = 8
        Me.btnAnd.Text = "条件追加（かつ）(&A)"
        Me.btnAnd.UseVisualStyleBackColor = True
        '
        'btnOR
        '
        Me.btnOR.Location = New System.Drawing.Point(339, 122)
        Me.btnOR.Name = "btnOR"
        Me.btnOR.Size = New System.Drawing.Size(108, 21)
        Me.btnOR.TabIndex = 11
        Me.btnOR.Text = "条件追加（または）"
        Me.btnOR.UseVisualStyleBackColor = True
        Me.btnOR.Visible = False
        '
        'btnUP
        '
        Me.btnUP.AccessibleName = "振り分け上へ"
        Me.btnUP.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnUP.Location = New System.Drawing.Point(10, 482)
        Me.btnUP.Name = "btnUP"
        Me.btnUP.Size = New System.Drawing.Size(54, 21)
        Me.btnUP.TabIndex = 21
        Me.btnUP.Text = "↑"
        Me.btnUP.UseVisualStyleBackColor = True
        '
        'btnDown
        '
        Me.btnDown.AccessibleName = "振り分け下へ"
        Me.btnDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnDown.Location = New System.Drawing.Point(75, 482)
        Me.btnDown.Name = "btnDown"
        Me.btnDown.Size = New System.Drawing.Size(54, 21)
        Me.btnDown.TabIndex = 22
        Me.btnDown.Text = "↓"
        Me.btnDown.UseVisualStyleBackColor = True
        '
        'treFolders
        '
        Me.treFolders.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.treFolders.HideSelection = False
        Me.treFolders.Location = New System.Drawing.Point(178, 244)
        Me.treFolders.Name = "treFolders"
        Me.treFolders.Size = New System.Drawing.Size(250, 104)
        Me.treFolders.TabIndex = 14
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label8.Location = New System.Drawing.Point(16, 47)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(31, 12)
        Me.Label8.TabIndex = 67
        Me.Label8.Text = "条件"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label9.Location = New System.Drawing.Point(10, 224)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(31, 12)
        Me.Label9.TabIndex = 68
        Me.Label9.Text = "処理"
        '
        'lblColor
        '
        Me.lblColor.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblColor.Location = New System.Drawing.Point(451, 271)
        Me.lblColor.Name = "lblColor"
        Me.lblColor.Size = New System.Drawing.Size(65, 32)
        Me.lblColor.TabIndex = 69
        '
        'lstJouken
        '
        Me.lstJouken.AccessibleName = "条件一覧"
        Me.lstJouken.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstJouken.FormattingEnabled = True
        Me.lstJouken.ItemHeight = 12
        Me.lstJouken.Location = New System.Drawing.Point(10, 149)
        Me.lstJouken.Name = "lstJouken"
        Me.lstJouken.Size = New System.Drawing.Size(576, 64)
        Me.lstJouken.TabIndex = 12
        '
        'btnDel
        '
        Me.btnDel.AccessibleName = "条件削除"
        Me.btnDel.Location = New System.Drawing.Point(155, 122)
        Me.btnDel.Name = "btnDel"
        Me.btnDel.Size = New System.Drawing.Size(81, 21)
        Me.btnDel.TabIndex = 9
        Me.btnDel.Text = "削除(&D)"
        Me.btnDel.UseVisualStyleBackColor = True
        '
        'btnClear
        '
        Me.btnClear.Location = New System.Drawing.Point(242, 122)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(81, 21)
        Me.btnClear.TabIndex = 10
        Me.btnClear.Text = "クリア(&C)"
        Me.btnClear.UseVisualStyleBackColor = True
        '
        'chkWN
        '
        Me.chkWN.AutoSize = True
        Me.chkWN.Location = New System.Drawing.Point(309, 90)
        Me.chkWN.Name = "chkWN"
        Me.chkWN.Size = New System.Drawing.Size(124, 16)
        Me.chkWN.TabIndex = 7
        Me.chkWN.Text = "半角全角を区別する"
        Me.chkWN.UseVisualStyleBackColor = True
        '
        'chkUL
        '
        Me.chkUL.AutoSize = True
        Me.chkUL.Location = New System.Drawing.Point(155, 90)
        Me.chkUL.Name = "chkUL"
        Me.chkUL.Size = New System.Drawing.Size(148, 16)
        Me.chkUL.TabIndex = 6
        Me.chkUL.Text = "大文字小文字を区別する"
        Me.chkUL.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(16, 511)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(146, 12)
        Me.Label2.TabIndex = 70
        Me.Label2.Text = "*下の条件ほど優先されます。"
        '
        'frmSort
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(629, 532)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.chkWN)
        Me.Controls.Add(Me.chkUL)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.btnDel)
        Me.Controls.Add(Me.lstJouken)
        Me.Controls.Add(Me.lblColor)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.treFolders)
        Me.Controls.Add(Me.btnDown)
        Me.Controls.Add(Me.btnUP)
        Me.Controls.Add(Me.btnOR)
        Me.Controls.Add(Me.btnAnd)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.btmAdd)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.lstResults)
        Me.Controls.Add(Me.cmbSyori)
        Me.Controls.Add(Me.cmbFukumu)
        Me.Controls.Add(Me.cmbSelect)
        Me.Controls.Add(Me.btnColor1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtB1)
        Me.Controls.Add(Me.txtG1)
        Me.Controls.Add(Me.txtR1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtWo)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSort"
        Me.Text = "メール振り分け"
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As Label
    Friend WithEvents txtWo As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents btnColor1 As Button
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents txtB1 As TextBox
    Friend WithEvents txtG1 As TextBox
    Friend WithEvents txtR1 As TextBox
    Friend WithEvents cmbSelect As ComboBox
    Friend WithEvents cmbFukumu As ComboBox
    Friend WithEvents cmbSyori As ComboBox
    Friend WithEvents lstResults As ListBox
    Friend WithEvents btnOK As Button
    Friend WithEvents btnCancel As Button
    Friend WithEvents btmAdd As Button
    Friend WithEvents btnDelete As Button
    Friend WithEvents Label16 As Label
    Friend WithEvents rdo1 As RadioButton
    Friend WithEvents rdo0 As RadioButton
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents btnAnd As Button
    Friend WithEvents btnOR As Button
    Friend WithEvents btnUP As Button
    Friend WithEvents btnDown As Button
    Friend WithEvents treFolders As TreeView
    Friend WithEvents Label8 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents lblColor As Label
    Friend WithEvents lstJouken As ListBox
    Friend WithEvents btnDel As Button
    Friend WithEvents btnClear As Button
    Friend WithEvents chkWN As CheckBox
    Friend WithEvents chkUL As CheckBox
    Friend WithEvents Label2 As Label
End Class
