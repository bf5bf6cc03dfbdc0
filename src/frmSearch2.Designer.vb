<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSearch2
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSearch2))
        Me.dgvMain = New System.Windows.Forms.DataGridView()
        Me.clmSubject = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmAccount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmSender = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmTo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmReceiveDay = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmFileName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmFolderName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmAttach = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmsList = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.開くOToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.エンコードを指定して開くEToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.返信RToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.転送FToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.削除DToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ファイルを開くOToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.プロパティPToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.picAttach = New System.Windows.Forms.PictureBox()
        Me.lvwAttach = New System.Windows.Forms.ListView()
        Me.cmsAttach = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.開くOToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.エンコードを指定して開くEToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.プログラムをから開くQToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.保存SToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Tag8TToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer()
        Me.webMain1 = New Microsoft.Web.WebView2.WinForms.WebView2()
        Me.txtMain1 = New System.Windows.Forms.TextBox()
        Me.btnHTML = New System.Windows.Forms.Button()
        Me.SaveFileDialogAttach = New System.Windows.Forms.SaveFileDialog()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        CType(Me.dgvMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsList.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        CType(Me.picAttach, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsAttach.SuspendLayout()
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgvMain
        '
        Me.dgvMain.AccessibleName = "メール一覧"
        Me.dgvMain.AllowUserToAddRows = False
        Me.dgvMain.AllowUserToDeleteRows = False
        Me.dgvMain.AllowUserToOrderColumns = True
        Me.dgvMain.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvMain.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.clmSubject, Me.clmAccount, Me.clmSender, Me.clmTo, Me.clmReceiveDay, Me.clmFileName, Me.clmFolderName, Me.clmAttach})
        Me.dgvMain.ContextMenuStrip = Me.cmsList
        Me.dgvMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvMain.Location = New System.Drawing.Point(0, 0)
        Me.dgvMain.Name = "dgvMain"
        Me.dgvMain.ReadOnly = True
        Me.dgvMain.RowTemplate.Height = 21
        Me.dgvMain.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvMain.Size = New System.Drawing.Size(820, 174)
        Me.dgvMain.TabIndex = 1
        '
        'clmSubject
        '
        Me.clmSubject.HeaderText = "件名"
        Me.clmSubject.Name = "clmSubject"
        Me.clmSubject.ReadOnly = True
        Me.clmSubject.Width = 230
        '
        'clmAccount
        '
        Me.clmAccount.HeaderText = "アカウント名"
        Me.clmAccount.Name = "clmAccount"
        Me.clmAccount.ReadOnly = True
        '
        'clmSender
        '
        Me.clmSender.HeaderText = "差出人"
        Me.clmSender.Name = "clmSender"
        Me.clmSender.ReadOnly = True
        Me.clmSender.Width = 200
        '
        'clmTo
        '
        Me.clmTo.HeaderText = "宛先"
        Me.clmTo.Name = "clmTo"
        Me.clmTo.ReadOnly = True
        Me.clmTo.Visible = False
        Me.clmTo.Width = 200
        '
        'clmReceiveDay
        '
        DataGridViewCellStyle1.NullValue = Nothing
        Me.clmReceiveDay.DefaultCellStyle = DataGridViewCellStyle1
        Me.clmReceiveDay.HeaderText = "日時"
        Me.clmReceiveDay.Name = "clmReceiveDay"
        Me.clmReceiveDay.ReadOnly = True
        Me.clmReceiveDay.Width = 120
        '
        'clmFileName
        '
        Me.clmFileName.HeaderText = "ファイル名"
        Me.clmFileName.Name = "clmFileName"
        Me.clmFileName.ReadOnly = True
        Me.clmFileName.Visible = False
        '
        'clmFolderName
        '
        Me.clmFolderName.HeaderText = "フォルダ名"
        Me.clmFolderName.Name = "clmFolderName"
        Me.clmFolderName.ReadOnly = True
        Me.clmFolderName.Width = 120
        '
        'clmAttach
        '
        Me.clmAttach.HeaderText = "添付ファイル"
        Me.clmAttach.Name = "clmAttach"
        Me.clmAttach.ReadOnly = True
        Me.clmAttach.Width = 120
        '
        'cmsList
        '
        Me.cmsList.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.開くOToolStripMenuItem2, Me.エンコードを指定して開くEToolStripMenuItem, Me.返信RToolStripMenuItem, Me.転送FToolStripMenuItem, Me.削除DToolStripMenuItem, Me.ToolStripSeparator2, Me.ファイルを開くOToolStripMenuItem, Me.プロパティPToolStripMenuItem})
        Me.cmsList.Name = "cmsList"
        Me.cmsList.Size = New System.Drawing.Size(200, 164)
        '
        '開くOToolStripMenuItem2
        '
        Me.開くOToolStripMenuItem2.Name = "開くOToolStripMenuItem2"
        Me.開くOToolStripMenuItem2.Size = New System.Drawing.Size(199, 22)
        Me.開くOToolStripMenuItem2.Text = "開く(&O)"
        '
        'エンコードを指定して開くEToolStripMenuItem
        '
        Me.エンコードを指定して開くEToolStripMenuItem.Name = "エンコードを指定して開くEToolStripMenuItem"
        Me.エンコードを指定して開くEToolStripMenuItem.Size = New System.Drawing.Size(199, 22)
        Me.エンコードを指定して開くEToolStripMenuItem.Text = "エンコードを指定して開く(&E)"
        '
        '返信RToolStripMenuItem
        '
        Me.返信RToolStripMenuItem.Name = "返信RToolStripMenuItem"
        Me.返信RToolStripMenuItem.Size = New System.Drawing.Size(199, 22)
        Me.返信RToolStripMenuItem.Text = "返信(&R)"
        '
        '転送FToolStripMenuItem
        '
        Me.転送FToolStripMenuItem.Name = "転送FToolStripMenuItem"
        Me.転送FToolStripMenuItem.Size = New System.Drawing.Size(199, 22)
        Me.転送FToolStripMenuItem.Text = "転送(&F)"
        '
        '削除DToolStripMenuItem
        '
        Me.削除DToolStripMenuItem.Name = "削除DToolStripMenuItem"
        Me.削除DToolStripMenuItem.Size = New System.Drawing.Size(199, 22)
        Me.削除DToolStripMenuItem.Text = "完全に削除(&E)"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(196, 6)
        '
        'ファイルを開くOToolStripMenuItem
        '
        Me.ファイルを開くOToolStripMenuItem.Name = "ファイルを開くOToolStripMenuItem"
        Me.ファイルを開くOToolStripMenuItem.Size = New System.Drawing.Size(199, 22)
        Me.ファイルを開くOToolStripMenuItem.Text = "メールファイルを開く(&W)"
        '
        'プロパティPToolStripMenuItem
        '
        Me.プロパティPToolStripMenuItem.Name = "プロパティPToolStripMenuItem"
        Me.プロパティPToolStripMenuItem.Size = New System.Drawing.Size(199, 22)
        Me.プロパティPToolStripMenuItem.Text = "プロパティ(&P)"
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(540, 9)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(111, 30)
        Me.btnOK.TabIndex = 30
        Me.btnOK.Text = "開く(&O)"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(679, 9)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(111, 30)
        Me.btnCancel.TabIndex = 31
        Me.btnCancel.Text = "キャンセル(&C)"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.dgvMain)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer1.Size = New System.Drawing.Size(820, 553)
        Me.SplitContainer1.SplitterDistance = 174
        Me.SplitContainer1.TabIndex = 32
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.picAttach)
        Me.SplitContainer2.Panel1.Controls.Add(Me.lvwAttach)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.SplitContainer3)
        Me.SplitContainer2.Size = New System.Drawing.Size(820, 375)
        Me.SplitContainer2.SplitterDistance = 64
        Me.SplitContainer2.TabIndex = 0
        '
        'picAttach
        '
        Me.picAttach.Image = CType(resources.GetObject("picAttach.Image"), System.Drawing.Image)
        Me.picAttach.Location = New System.Drawing.Point(5, 16)
        Me.picAttach.Name = "picAttach"
        Me.picAttach.Size = New System.Drawing.Size(37, 30)
        Me.picAttach.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picAttach.TabIndex = 39
        Me.picAttach.TabStop = False
        '
        'lvwAttach
        '
        Me.lvwAttach.AccessibleName = "添付ファイル"
        Me.lvwAttach.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvwAttach.BackColor = System.Drawing.SystemColors.Menu
        Me.lvwAttach.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lvwAttach.ContextMenuStrip = Me.cmsAttach
        Me.lvwAttach.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lvwAttach.FullRowSelect = True
        Me.lvwAttach.GridLines = True
        Me.lvwAttach.HideSelection = False
        Me.lvwAttach.Location = New System.Drawing.Point(46, 3)
        Me.lvwAttach.Name = "lvwAttach"
        Me.lvwAttach.Size = New System.Drawing.Size(774, 58)
        Me.lvwAttach.TabIndex = 38
        Me.lvwAttach.UseCompatibleStateImageBehavior = False
        Me.lvwAttach.View = System.Windows.Forms.View.SmallIcon
        '
        'cmsAttach
        '
        Me.cmsAttach.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.開くOToolStripMenuItem, Me.エンコードを指定して開くEToolStripMenuItem2, Me.プログラムをから開くQToolStripMenuItem, Me.保存SToolStripMenuItem, Me.Tag8TToolStripMenuItem})
        Me.cmsAttach.Name = "cmsAttach"
        Me.cmsAttach.Size = New System.Drawing.Size(200, 114)
        '
        '開くOToolStripMenuItem
        '
        Me.開くOToolStripMenuItem.Name = "開くOToolStripMenuItem"
        Me.開くOToolStripMenuItem.Size = New System.Drawing.Size(199, 22)
        Me.開くOToolStripMenuItem.Text = "開く(&O)"
        '
        'エンコードを指定して開くEToolStripMenuItem2
        '
        Me.エンコードを指定して開くEToolStripMenuItem2.Name = "エンコードを指定して開くEToolStripMenuItem2"
        Me.エンコードを指定して開くEToolStripMenuItem2.Size = New System.Drawing.Size(199, 22)
        Me.エンコードを指定して開くEToolStripMenuItem2.Text = "エンコードを指定して開く(&E)"
        '
        'プログラムをから開くQToolStripMenuItem
        '
        Me.プログラムをから開くQToolStripMenuItem.Name = "プログラムをから開くQToolStripMenuItem"
        Me.プログラムをから開くQToolStripMenuItem.Size = New System.Drawing.Size(199, 22)
        Me.プログラムをから開くQToolStripMenuItem.Text = "プログラムをから開く(&Q)"
        '
        '保存SToolStripMenuItem
        '
        Me.保存SToolStripMenuItem.Name = "保存SToolStripMenuItem"
        Me.保存SToolStripMenuItem.Size = New System.Drawing.Size(199, 22)
        Me.保存SToolStripMenuItem.Text = "保存(&S)"
        '
        'Tag8TToolStripMenuItem
        '
        Me.Tag8TToolStripMenuItem.Name = "Tag8TToolStripMenuItem"
        Me.Tag8TToolStripMenuItem.Size = New System.Drawing.Size(199, 22)
        Me.Tag8TToolStripMenuItem.Text = "tag(&T)"
        Me.Tag8TToolStripMenuItem.Visible = False
        '
        'SplitContainer3
        '
        Me.SplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer3.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer3.Name = "SplitContainer3"
        Me.SplitContainer3.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer3.Panel1
        '
        Me.SplitContainer3.Panel1.Controls.Add(Me.webMain1)
        Me.SplitContainer3.Panel1.Controls.Add(Me.txtMain1)
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.Controls.Add(Me.btnHTML)
        Me.SplitContainer3.Panel2.Controls.Add(Me.btnOK)
        Me.SplitContainer3.Panel2.Controls.Add(Me.btnCancel)
        Me.SplitContainer3.Size = New System.Drawing.Size(820, 307)
        Me.SplitContainer3.SplitterDistance = 252
        Me.SplitContainer3.TabIndex = 0
        '
        'webMain1
        '
        Me.webMain1.AccessibleName = "本文"
        Me.webMain1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.webMain1.Location = New System.Drawing.Point(0, 0)
        Me.webMain1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.webMain1.Name = "webMain1"
        Me.webMain1.Size = New System.Drawing.Size(820, 252)
        Me.webMain1.TabIndex = 38
        Me.webMain1.Visible = False
        '
        'txtMain1
        '
        Me.txtMain1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtMain1.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtMain1.Location = New System.Drawing.Point(0, 0)
        Me.txtMain1.Multiline = True
        Me.txtMain1.Name = "txtMain1"
        Me.txtMain1.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtMain1.Size = New System.Drawing.Size(820, 252)
        Me.txtMain1.TabIndex = 36
        '
        'btnHTML
        '
        Me.btnHTML.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnHTML.Location = New System.Drawing.Point(22, 15)
        Me.btnHTML.Name = "btnHTML"
        Me.btnHTML.Size = New System.Drawing.Size(140, 24)
        Me.btnHTML.TabIndex = 39
        Me.btnHTML.Text = "HTML"
        Me.btnHTML.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'frmSearch2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(820, 553)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSearch2"
        Me.Text = "検索結果"
        CType(Me.dgvMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsList.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        CType(Me.picAttach, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsAttach.ResumeLayout(False)
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel1.PerformLayout()
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Private WithEvents dgvMain As DataGridView
    Friend WithEvents btnOK As Button
    Friend WithEvents btnCancel As Button
    Friend WithEvents clmSubject As DataGridViewTextBoxColumn
    Friend WithEvents clmAccount As DataGridViewTextBoxColumn
    Friend WithEvents clmSender As DataGridViewTextBoxColumn
    Friend WithEvents clmTo As DataGridViewTextBoxColumn
    Friend WithEvents clmReceiveDay As DataGridViewTextBoxColumn
    Friend WithEvents clmFileName As DataGridViewTextBoxColumn
    Friend WithEvents clmFolderName As DataGridViewTextBoxColumn
    Friend WithEvents clmAttach As DataGridViewTextBoxColumn
    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents SplitContainer2 As SplitContainer
    Friend WithEvents SplitContainer3 As SplitContainer
    Friend WithEvents picAttach As PictureBox
    Friend WithEvents lvwAttach As ListView
    Friend WithEvents txtMain1 As TextBox
    Friend WithEvents webMain1 As Microsoft.Web.WebView2.WinForms.WebView2
    Friend WithEvents btnHTML As Button
    Friend WithEvents cmsAttach As ContextMenuStrip
    Friend WithEvents 開くOToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents エンコードを指定して開くEToolStripMenuItem2 As ToolStripMenuItem
    Friend WithEvents プログラムをから開くQToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 保存SToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Tag8TToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SaveFileDialogAttach As SaveFileDialog
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents cmsList As ContextMenuStrip
    Friend WithEvents 開くOToolStripMenuItem2 As ToolStripMenuItem
    Friend WithEvents エンコードを指定して開くEToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 返信RToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 転送FToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents ファイルを開くOToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents プロパティPToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 削除DToolStripMenuItem As ToolStripMenuItem
End Class
