<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddressSelect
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAddressSelect))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.treAddress = New System.Windows.Forms.TreeView()
        Me.btnAddBcc = New System.Windows.Forms.Button()
        Me.btnAddCc = New System.Windows.Forms.Button()
        Me.btnAddAddress = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.BtnDelBcc = New System.Windows.Forms.Button()
        Me.btnDelCc = New System.Windows.Forms.Button()
        Me.btnDelAd = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lstBcc = New System.Windows.Forms.ListBox()
        Me.lstCc = New System.Windows.Forms.ListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lstAddress = New System.Windows.Forms.ListBox()
        Me.dgvAddress = New System.Windows.Forms.DataGridView()
        Me.clmName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmAddress = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmMemo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmGroup = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.dgvAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.treAddress)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnAddBcc)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnAddCc)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnAddAddress)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnOK)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnCancel)
        Me.SplitContainer1.Panel2.Controls.Add(Me.BtnDelBcc)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnDelCc)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnDelAd)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label3)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label2)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lstBcc)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lstCc)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lstAddress)
        Me.SplitContainer1.Panel2.Controls.Add(Me.dgvAddress)
        Me.SplitContainer1.Size = New System.Drawing.Size(768, 391)
        Me.SplitContainer1.SplitterDistance = 155
        Me.SplitContainer1.TabIndex = 0
        '
        'treAddress
        '
        Me.treAddress.Dock = System.Windows.Forms.DockStyle.Fill
        Me.treAddress.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.treAddress.HideSelection = False
        Me.treAddress.Location = New System.Drawing.Point(0, 0)
        Me.treAddress.Name = "treAddress"
        Me.treAddress.Size = New System.Drawing.Size(155, 391)
        Me.treAddress.TabIndex = 1
        '
        'btnAddBcc
        '
        Me.btnAddBcc.AccessibleName = "Bcc追加"
        Me.btnAddBcc.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAddBcc.Location = New System.Drawing.Point(475, 243)
        Me.btnAddBcc.Name = "btnAddBcc"
        Me.btnAddBcc.Size = New System.Drawing.Size(58, 19)
        Me.btnAddBcc.TabIndex = 21
        Me.btnAddBcc.Text = "追加(&A)"
        Me.btnAddBcc.UseVisualStyleBackColor = True
        '
        'btnAddCc
        '
        Me.btnAddCc.AccessibleName = "CC追加"
        Me.btnAddCc.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAddCc.Location = New System.Drawing.Point(277, 243)
        Me.btnAddCc.Name = "btnAddCc"
        Me.btnAddCc.Size = New System.Drawing.Size(58, 19)
        Me.btnAddCc.TabIndex = 20
        Me.btnAddCc.Text = "追加(&A)"
        Me.btnAddCc.UseVisualStyleBackColor = True
        '
        'btnAddAddress
        '
        Me.btnAddAddress.AccessibleName = "宛先追加"
        Me.btnAddAddress.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAddAddress.Location = New System.Drawing.Point(80, 243)
        Me.btnAddAddress.Name = "btnAddAddress"
        Me.btnAddAddress.Size = New System.Drawing.Size(58, 19)
        Me.btnAddAddress.TabIndex = 19
        Me.btnAddAddress.Text = "追加(&A)"
        Me.btnAddAddress.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(394, 359)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(93, 23)
        Me.btnOK.TabIndex = 15
        Me.btnOK.Text = "OK(&O)"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(504, 359)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(93, 23)
        Me.btnCancel.TabIndex = 14
        Me.btnCancel.Text = "キャンセル(&C)"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'BtnDelBcc
        '
        Me.BtnDelBcc.AccessibleName = "Bcc削除"
        Me.BtnDelBcc.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BtnDelBcc.Location = New System.Drawing.Point(539, 243)
        Me.BtnDelBcc.Name = "BtnDelBcc"
        Me.BtnDelBcc.Size = New System.Drawing.Size(58, 19)
        Me.BtnDelBcc.TabIndex = 13
        Me.BtnDelBcc.Text = "削除(&D)"
        Me.BtnDelBcc.UseVisualStyleBackColor = True
        '
        'btnDelCc
        '
        Me.btnDelCc.AccessibleName = "CC削除"
        Me.btnDelCc.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnDelCc.Location = New System.Drawing.Point(341, 243)
        Me.btnDelCc.Name = "btnDelCc"
        Me.btnDelCc.Size = New System.Drawing.Size(58, 19)
        Me.btnDelCc.TabIndex = 12
        Me.btnDelCc.Text = "削除(&D)"
        Me.btnDelCc.UseVisualStyleBackColor = True
        '
        'btnDelAd
        '
        Me.btnDelAd.AccessibleName = "宛先削除"
        Me.btnDelAd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnDelAd.Location = New System.Drawing.Point(144, 243)
        Me.btnDelAd.Name = "btnDelAd"
        Me.btnDelAd.Size = New System.Drawing.Size(58, 19)
        Me.btnDelAd.TabIndex = 11
        Me.btnDelAd.Text = "削除(&D)"
        Me.btnDelAd.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(405, 250)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(35, 12)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Bcc："
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(208, 250)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(28, 12)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Cc："
        '
        'lstBcc
        '
        Me.lstBcc.AccessibleName = "BCCリスト"
        Me.lstBcc.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lstBcc.FormattingEnabled = True
        Me.lstBcc.ItemHeight = 12
        Me.lstBcc.Location = New System.Drawing.Point(407, 265)
        Me.lstBcc.Name = "lstBcc"
        Me.lstBcc.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstBcc.Size = New System.Drawing.Size(196, 88)
        Me.lstBcc.TabIndex = 8
        '
        'lstCc
        '
        Me.lstCc.AccessibleName = "CCリスト"
        Me.lstCc.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lstCc.FormattingEnabled = True
        Me.lstCc.ItemHeight = 12
        Me.lstCc.Location = New System.Drawing.Point(208, 265)
        Me.lstCc.Name = "lstCc"
        Me.lstCc.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstCc.Size = New System.Drawing.Size(196, 88)
        Me.lstCc.TabIndex = 7
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(4, 250)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 12)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "宛先："
        '
        'lstAddress
        '
        Me.lstAddress.AccessibleName = "宛先アドレス"
        Me.lstAddress.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lstAddress.FormattingEnabled = True
        Me.lstAddress.ItemHeight = 12
        Me.lstAddress.Location = New System.Drawing.Point(6, 265)
        Me.lstAddress.Name = "lstAddress"
        Me.lstAddress.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstAddress.Size = New System.Drawing.Size(196, 88)
        Me.lstAddress.TabIndex = 5
        '
        'dgvAddress
        '
        Me.dgvAddress.AllowUserToAddRows = False
        Me.dgvAddress.AllowUserToDeleteRows = False
        Me.dgvAddress.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvAddress.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvAddress.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.clmName, Me.clmAddress, Me.clmMemo, Me.clmGroup})
        Me.dgvAddress.Location = New System.Drawing.Point(3, 3)
        Me.dgvAddress.Name = "dgvAddress"
        Me.dgvAddress.ReadOnly = True
        Me.dgvAddress.RowTemplate.Height = 21
        Me.dgvAddress.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvAddress.Size = New System.Drawing.Size(600, 234)
        Me.dgvAddress.TabIndex = 1
        '
        'clmName
        '
        Me.clmName.HeaderText = "名前"
        Me.clmName.Name = "clmName"
        Me.clmName.ReadOnly = True
        '
        'clmAddress
        '
        Me.clmAddress.HeaderText = "アドレス"
        Me.clmAddress.Name = "clmAddress"
        Me.clmAddress.ReadOnly = True
        Me.clmAddress.Width = 200
        '
        'clmMemo
        '
        Me.clmMemo.HeaderText = "メモ"
        Me.clmMemo.Name = "clmMemo"
        Me.clmMemo.ReadOnly = True
        Me.clmMemo.Width = 150
        '
        'clmGroup
        '
        Me.clmGroup.HeaderText = "グループ"
        Me.clmGroup.Name = "clmGroup"
        Me.clmGroup.ReadOnly = True
        '
        'frmAddressSelect
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(768, 391)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmAddressSelect"
        Me.Text = "アドレス選択"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.dgvAddress, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents treAddress As TreeView
    Friend WithEvents dgvAddress As DataGridView
    Friend WithEvents clmName As DataGridViewTextBoxColumn
    Friend WithEvents clmAddress As DataGridViewTextBoxColumn
    Friend WithEvents clmMemo As DataGridViewTextBoxColumn
    Friend WithEvents clmGroup As DataGridViewTextBoxColumn
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents lstBcc As ListBox
    Friend WithEvents lstCc As ListBox
    Friend WithEvents Label1 As Label
    Friend WithEvents lstAddress As ListBox
    Friend WithEvents BtnDelBcc As Button
    Friend WithEvents btnDelCc As Button
    Friend WithEvents btnDelAd As Button
    Friend WithEvents btnOK As Button
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnAddAddress As Button
    Friend WithEvents btnAddBcc As Button
    Friend WithEvents btnAddCc As Button
End Class
