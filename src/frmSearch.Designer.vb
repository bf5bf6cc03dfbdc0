<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSearch
    Inherits System.Windows.Forms.Form

    'フォームはコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSearch))
        Me.treFolders = New System.Windows.Forms.TreeView()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkSubject = New System.Windows.Forms.CheckBox()
        Me.chkSender = New System.Windows.Forms.CheckBox()
        Me.chkMain = New System.Windows.Forms.CheckBox()
        Me.chkAttach = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtSearch = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rdoType2 = New System.Windows.Forms.RadioButton()
        Me.rdoType1 = New System.Windows.Forms.RadioButton()
        Me.rdoType0 = New System.Windows.Forms.RadioButton()
        Me.chkUL = New System.Windows.Forms.CheckBox()
        Me.chkWN = New System.Windows.Forms.CheckBox()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.rdoFolder1 = New System.Windows.Forms.RadioButton()
        Me.rdoFolder0 = New System.Windows.Forms.RadioButton()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.tbsSearch = New System.Windows.Forms.ToolStripStatusLabel()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'treFolders
        '
        Me.treFolders.AccessibleName = "検索範囲"
        Me.treFolders.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.treFolders.HideSelection = False
        Me.treFolders.Location = New System.Drawing.Point(12, 41)
        Me.treFolders.Name = "treFolders"
        Me.treFolders.Size = New System.Drawing.Size(249, 345)
        Me.treFolders.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(13, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(67, 15)
        Me.Label1.TabIndex = 68
        Me.Label1.Text = "検索範囲"
        '
        'chkSubject
        '
        Me.chkSubject.AutoSize = True
        Me.chkSubject.Checked = True
        Me.chkSubject.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSubject.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chkSubject.Location = New System.Drawing.Point(310, 67)
        Me.chkSubject.Name = "chkSubject"
        Me.chkSubject.Size = New System.Drawing.Size(56, 19)
        Me.chkSubject.TabIndex = 1
        Me.chkSubject.Text = "件名"
        Me.chkSubject.UseVisualStyleBackColor = True
        '
        'chkSender
        '
        Me.chkSender.AutoSize = True
        Me.chkSender.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chkSender.Location = New System.Drawing.Point(364, 67)
        Me.chkSender.Name = "chkSender"
        Me.chkSender.Size = New System.Drawing.Size(71, 19)
        Me.chkSender.TabIndex = 2
        Me.chkSender.Text = "差出人"
        Me.chkSender.UseVisualStyleBackColor = True
        '
        'chkMain
        '
        Me.chkMain.AutoSize = True
        Me.chkMain.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chkMain.Location = New System.Drawing.Point(430, 67)
        Me.chkMain.Name = "chkMain"
        Me.chkMain.Size = New System.Drawing.Size(56, 19)
        Me.chkMain.TabIndex = 3
        Me.chkMain.Text = "本文"
        Me.chkMain.UseVisualStyleBackColor = True
        '
        'chkAttach
        '
        Me.chkAttach.AutoSize = True
        Me.chkAttach.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chkAttach.Location = New System.Drawing.Point(484, 67)
        Me.chkAttach.Name = "chkAttach"
        Me.chkAttach.Size = New System.Drawing.Size(113, 19)
        Me.chkAttach.TabIndex = 4
        Me.chkAttach.Text = "添付ファイル名"
        Me.chkAttach.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(303, 95)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(106, 15)
        Me.Label2.TabIndex = 73
        Me.Label2.Text = "検索する文字列"
        '
        'txtSearch
        '
        Me.txtSearch.AccessibleName = "検索文字列"
        Me.txtSearch.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtSearch.Location = New System.Drawing.Point(305, 117)
        Me.txtSearch.MaxLength = 30
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.Size = New System.Drawing.Size(364, 22)
        Me.txtSearch.TabIndex = 5
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rdoType2)
        Me.GroupBox1.Controls.Add(Me.rdoType1)
        Me.GroupBox1.Controls.Add(Me.rdoType0)
        Me.GroupBox1.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(305, 142)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(258, 37)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        '
        'rdoType2
        '
        Me.rdoType2.AutoSize = True
        Me.rdoType2.Location = New System.Drawing.Point(170, 15)
        Me.rdoType2.Name = "rdoType2"
        Me.rdoType2.Size = New System.Drawing.Size(76, 19)
        Me.rdoType2.TabIndex = 8
        Me.rdoType2.Text = "で終わる"
        Me.rdoType2.UseVisualStyleBackColor = True
        '
        'rdoType1
        '
        Me.rdoType1.AutoSize = True
        Me.rdoType1.Location = New System.Drawing.Point(81, 15)
        Me.rdoType1.Name = "rdoType1"
        Me.rdoType1.Size = New System.Drawing.Size(84, 19)
        Me.rdoType1.TabIndex = 7
        Me.rdoType1.Text = "から始まる"
        Me.rdoType1.UseVisualStyleBackColor = True
        '
        'rdoType0
        '
        Me.rdoType0.AutoSize = True
        Me.rdoType0.Checked = True
        Me.rdoType0.Location = New System.Drawing.Point(11, 15)
        Me.rdoType0.Name = "rdoType0"
        Me.rdoType0.Size = New System.Drawing.Size(63, 19)
        Me.rdoType0.TabIndex = 6
        Me.rdoType0.TabStop = True
        Me.rdoType0.Text = "を含む"
        Me.rdoType0.UseVisualStyleBackColor = True
        '
        'chkUL
        '
        Me.chkUL.AutoSize = True
        Me.chkUL.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chkUL.Location = New System.Drawing.Point(310, 246)
        Me.chkUL.Name = "chkUL"
        Me.chkUL.Size = New System.Drawing.Size(181, 19)
        Me.chkUL.TabIndex = 11
        Me.chkUL.Text = "大文字小文字を区別する"
        Me.chkUL.UseVisualStyleBackColor = True
        '
        'chkWN
        '
        Me.chkWN.AutoSize = True
        Me.chkWN.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chkWN.Location = New System.Drawing.Point(310, 277)
        Me.chkWN.Name = "chkWN"
        Me.chkWN.Size = New System.Drawing.Size(151, 19)
        Me.chkWN.TabIndex = 12
        Me.chkWN.Text = "半角全角を区別する"
        Me.chkWN.UseVisualStyleBackColor = True
        '
        'btnSearch
        '
        Me.btnSearch.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSearch.Location = New System.Drawing.Point(412, 330)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(117, 32)
        Me.btnSearch.TabIndex = 30
        Me.btnSearch.Text = "検索開始(&S)"
        Me.btnSearch.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(552, 330)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(117, 32)
        Me.btnCancel.TabIndex = 31
        Me.btnCancel.Text = "キャンセル(&C)"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(303, 41)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(67, 15)
        Me.Label3.TabIndex = 76
        Me.Label3.Text = "検索対象"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.rdoFolder1)
        Me.GroupBox2.Controls.Add(Me.rdoFolder0)
        Me.GroupBox2.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(310, 188)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(298, 37)
        Me.GroupBox2.TabIndex = 9
        Me.GroupBox2.TabStop = False
        '
        'rdoFolder1
        '
        Me.rdoFolder1.AutoSize = True
        Me.rdoFolder1.Location = New System.Drawing.Point(137, 15)
        Me.rdoFolder1.Name = "rdoFolder1"
        Me.rdoFolder1.Size = New System.Drawing.Size(137, 19)
        Me.rdoFolder1.TabIndex = 10
        Me.rdoFolder1.Text = "以下のフォルダ全て"
        Me.rdoFolder1.UseVisualStyleBackColor = True
        '
        'rdoFolder0
        '
        Me.rdoFolder0.AutoSize = True
        Me.rdoFolder0.Checked = True
        Me.rdoFolder0.Location = New System.Drawing.Point(11, 15)
        Me.rdoFolder0.Name = "rdoFolder0"
        Me.rdoFolder0.Size = New System.Drawing.Size(115, 19)
        Me.rdoFolder0.TabIndex = 9
        Me.rdoFolder0.TabStop = True
        Me.rdoFolder0.Text = "このフォルダのみ"
        Me.rdoFolder0.UseVisualStyleBackColor = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tbsSearch})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 389)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(735, 22)
        Me.StatusStrip1.TabIndex = 77
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'tbsSearch
        '
        Me.tbsSearch.Name = "tbsSearch"
        Me.tbsSearch.Size = New System.Drawing.Size(16, 17)
        Me.tbsSearch.Text = "..."
        '
        'frmSearch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(735, 411)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSearch)
        Me.Controls.Add(Me.chkWN)
        Me.Controls.Add(Me.chkUL)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.txtSearch)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.chkAttach)
        Me.Controls.Add(Me.chkMain)
        Me.Controls.Add(Me.chkSender)
        Me.Controls.Add(Me.chkSubject)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.treFolders)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSearch"
        Me.Text = "検索"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents treFolders As TreeView
    Friend WithEvents Label1 As Label
    Friend WithEvents chkSubject As CheckBox
    Friend WithEvents chkSender As CheckBox
    Friend WithEvents chkMain As CheckBox
    Friend WithEvents chkAttach As CheckBox
    Friend WithEvents Label2 As Label
    Friend WithEvents txtSearch As TextBox
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents rdoType2 As RadioButton
    Friend WithEvents rdoType1 As RadioButton
    Friend WithEvents rdoType0 As RadioButton
    Friend WithEvents chkUL As CheckBox
    Friend WithEvents chkWN As CheckBox
    Friend WithEvents btnSearch As Button
    Friend WithEvents btnCancel As Button
    Friend WithEvents Label3 As Label
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents rdoFolder1 As RadioButton
    Friend WithEvents rdoFolder0 As RadioButton
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents tbsSearch As ToolStripStatusLabel
End Class
