<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddress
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAddress))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.treGroup = New System.Windows.Forms.TreeView()
        Me.cmsFolder = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.新規アドレス追加AToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.新規フォルダNToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.フォルダ削除DToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.名前の変更ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.上へUToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.下へDToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnEditAddress = New System.Windows.Forms.Button()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tsbAdd = New System.Windows.Forms.ToolStripButton()
        Me.tsbEdit = New System.Windows.Forms.ToolStripButton()
        Me.tsbDelete = New System.Windows.Forms.ToolStripButton()
        Me.tsbNewmail = New System.Windows.Forms.ToolStripButton()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.dgvAddress = New System.Windows.Forms.DataGridView()
        Me.clmName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmAddress = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmMemo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmGroup = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmsList = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.追加AToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.編集EToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.削除DToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.メール作成NToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.cmsFolder.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.dgvAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsList.SuspendLayout()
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
        Me.SplitContainer1.Panel1.Controls.Add(Me.treGroup)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnEditAddress)
        Me.SplitContainer1.Panel2.Controls.Add(Me.ToolStrip1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnCancel)
        Me.SplitContainer1.Panel2.Controls.Add(Me.dgvAddress)
        Me.SplitContainer1.Size = New System.Drawing.Size(795, 337)
        Me.SplitContainer1.SplitterDistance = 187
        Me.SplitContainer1.TabIndex = 1
        '
        'treGroup
        '
        Me.treGroup.AllowDrop = True
        Me.treGroup.ContextMenuStrip = Me.cmsFolder
        Me.treGroup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.treGroup.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.treGroup.HideSelection = False
        Me.treGroup.LabelEdit = True
        Me.treGroup.Location = New System.Drawing.Point(0, 0)
        Me.treGroup.Name = "treGroup"
        Me.treGroup.Size = New System.Drawing.Size(187, 337)
        Me.treGroup.TabIndex = 0
        '
        'cmsFolder
        '
        Me.cmsFolder.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.新規アドレス追加AToolStripMenuItem, Me.新規フォルダNToolStripMenuItem, Me.フォルダ削除DToolStripMenuItem, Me.名前の変更ToolStripMenuItem, Me.上へUToolStripMenuItem, Me.下へDToolStripMenuItem})
        Me.cmsFolder.Name = "cmsFolder"
        Me.cmsFolder.Size = New System.Drawing.Size(176, 136)
        '
        '新規アドレス追加AToolStripMenuItem
        '
        Me.新規アドレス追加AToolStripMenuItem.Name = "新規アドレス追加AToolStripMenuItem"
        Me.新規アドレス追加AToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.新規アドレス追加AToolStripMenuItem.Text = "新規アドレス追加(&A)"
        '
        '新規フォルダNToolStripMenuItem
        '
        Me.新規フォルダNToolStripMenuItem.Name = "新規フォルダNToolStripMenuItem"
        Me.新規フォルダNToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.新規フォルダNToolStripMenuItem.Text = "新規グループ(&C)"
        '
        'フォルダ削除DToolStripMenuItem
        '
        Me.フォルダ削除DToolStripMenuItem.Name = "フォルダ削除DToolStripMenuItem"
        Me.フォルダ削除DToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.フォルダ削除DToolStripMenuItem.Text = "グループ削除(&F)"
        '
        '名前の変更ToolStripMenuItem
        '
        Me.名前の変更ToolStripMenuItem.Name = "名前の変更ToolStripMenuItem"
        Me.名前の変更ToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.名前の変更ToolStripMenuItem.Text = "名前の変更(&N)"
        '
        '上へUToolStripMenuItem
        '
        Me.上へUToolStripMenuItem.Name = "上へUToolStripMenuItem"
        Me.上へUToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.上へUToolStripMenuItem.Text = "上へ(&U)"
        '
        '下へDToolStripMenuItem
        '
        Me.下へDToolStripMenuItem.Name = "下へDToolStripMenuItem"
        Me.下へDToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.下へDToolStripMenuItem.Text = "下へ(&D)"
        '
        'btnEditAddress
        '
        Me.btnEditAddress.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEditAddress.Location = New System.Drawing.Point(300, 294)
        Me.btnEditAddress.Name = "btnEditAddress"
        Me.btnEditAddress.Size = New System.Drawing.Size(174, 31)
        Me.btnEditAddress.TabIndex = 4
        Me.btnEditAddress.Text = "アドレス帳更新(&U)"
        Me.btnEditAddress.UseVisualStyleBackColor = True
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbAdd, Me.tsbEdit, Me.tsbDelete, Me.tsbNewmail})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(604, 25)
        Me.ToolStrip1.TabIndex = 3
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tsbAdd
        '
        Me.tsbAdd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbAdd.Image = CType(resources.GetObject("tsbAdd.Image"), System.Drawing.Image)
        Me.tsbAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbAdd.Name = "tsbAdd"
        Me.tsbAdd.Size = New System.Drawing.Size(23, 22)
        Me.tsbAdd.Text = "追加"
        '
        'tsbEdit
        '
        Me.tsbEdit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbEdit.Image = CType(resources.GetObject("tsbEdit.Image"), System.Drawing.Image)
        Me.tsbEdit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbEdit.Name = "tsbEdit"
        Me.tsbEdit.Size = New System.Drawing.Size(23, 22)
        Me.tsbEdit.Text = "編集"
        '
        'tsbDelete
        '
        Me.tsbDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbDelete.Image = CType(resources.GetObject("tsbDelete.Image"), System.Drawing.Image)
        Me.tsbDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDelete.Name = "tsbDelete"
        Me.tsbDelete.Size = New System.Drawing.Size(23, 22)
        Me.tsbDelete.Text = "削除"
        '
        'tsbNewmail
        '
        Me.tsbNewmail.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbNewmail.Image = CType(resources.GetObject("tsbNewmail.Image"), System.Drawing.Image)
        Me.tsbNewmail.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbNewmail.Name = "tsbNewmail"
        Me.tsbNewmail.Size = New System.Drawing.Size(23, 22)
        Me.tsbNewmail.Text = "新規メール"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(493, 294)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(99, 31)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "閉じる(&C)"
        Me.btnCancel.UseVisualStyleBackColor = True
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
        Me.dgvAddress.ContextMenuStrip = Me.cmsList
        Me.dgvAddress.Location = New System.Drawing.Point(0, 28)
        Me.dgvAddress.Name = "dgvAddress"
        Me.dgvAddress.ReadOnly = True
        Me.dgvAddress.RowTemplate.Height = 21
        Me.dgvAddress.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvAddress.Size = New System.Drawing.Size(598, 246)
        Me.dgvAddress.TabIndex = 0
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
        'cmsList
        '
        Me.cmsList.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.追加AToolStripMenuItem, Me.編集EToolStripMenuItem, Me.削除DToolStripMenuItem, Me.メール作成NToolStripMenuItem})
        Me.cmsList.Name = "cmsList"
        Me.cmsList.Size = New System.Drawing.Size(146, 92)
        '
        '追加AToolStripMenuItem
        '
        Me.追加AToolStripMenuItem.Name = "追加AToolStripMenuItem"
        Me.追加AToolStripMenuItem.Size = New System.Drawing.Size(145, 22)
        Me.追加AToolStripMenuItem.Text = "追加(&A)"
        '
        '編集EToolStripMenuItem
        '
        Me.編集EToolStripMenuItem.Name = "編集EToolStripMenuItem"
        Me.編集EToolStripMenuItem.Size = New System.Drawing.Size(145, 22)
        Me.編集EToolStripMenuItem.Text = "編集(&E)"
        '
        '削除DToolStripMenuItem
        '
        Me.削除DToolStripMenuItem.Name = "削除DToolStripMenuItem"
        Me.削除DToolStripMenuItem.Size = New System.Drawing.Size(145, 22)
        Me.削除DToolStripMenuItem.Text = "削除(&D)"
        '
        'メール作成NToolStripMenuItem
        '
        Me.メール作成NToolStripMenuItem.Name = "メール作成NToolStripMenuItem"
        Me.メール作成NToolStripMenuItem.Size = New System.Drawing.Size(145, 22)
        Me.メール作成NToolStripMenuItem.Text = "メール作成(&N)"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'frmAddress
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(795, 337)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmAddress"
        Me.Text = "アドレス帳編集"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.cmsFolder.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.dgvAddress, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsList.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents treGroup As TreeView
    Friend WithEvents dgvAddress As DataGridView
    Friend WithEvents clmName As DataGridViewTextBoxColumn
    Friend WithEvents clmAddress As DataGridViewTextBoxColumn
    Friend WithEvents clmMemo As DataGridViewTextBoxColumn
    Friend WithEvents clmGroup As DataGridViewTextBoxColumn
    Friend WithEvents btnCancel As Button
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents tsbAdd As ToolStripButton
    Friend WithEvents tsbEdit As ToolStripButton
    Friend WithEvents tsbDelete As ToolStripButton
    Friend WithEvents tsbNewmail As ToolStripButton
    Friend WithEvents cmsFolder As ContextMenuStrip
    Friend WithEvents 新規フォルダNToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents フォルダ削除DToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents cmsList As ContextMenuStrip
    Friend WithEvents 追加AToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 編集EToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 削除DToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents メール作成NToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents btnEditAddress As Button
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents 新規アドレス追加AToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 名前の変更ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 上へUToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 下へDToolStripMenuItem As ToolStripMenuItem
End Class
