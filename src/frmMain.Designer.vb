Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tsbReceive = New System.Windows.Forms.ToolStripButton()
        Me.tsbReceive2 = New System.Windows.Forms.ToolStripButton()
        Me.tsbServer = New System.Windows.Forms.ToolStripButton()
        Me.tsbNew = New System.Windows.Forms.ToolStripButton()
        Me.tsbRe = New System.Windows.Forms.ToolStripButton()
        Me.tsbFW = New System.Windows.Forms.ToolStripButton()
        Me.tsbHTML = New System.Windows.Forms.ToolStripButton()
        Me.tsbHTMLReload = New System.Windows.Forms.ToolStripButton()
        Me.tsbAddress = New System.Windows.Forms.ToolStripButton()
        Me.tsbSearch = New System.Windows.Forms.ToolStripButton()
        Me.tsbPrint = New System.Windows.Forms.ToolStripButton()
        Me.tsbCancel = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.tsbTest = New System.Windows.Forms.ToolStripButton()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.treFolders = New System.Windows.Forms.TreeView()
        Me.cmsTree = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.フォルダ作成CToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.フォルダ削除FToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.フォルダー名の変更NToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.上へUToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.フォルダーを下へ移動LToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.エクスプローラで開くXToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiEmpty = New System.Windows.Forms.ToolStripMenuItem()
        Me.インデックスの再作成RToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.未読の更新NToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.検索SToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.dgvMain = New System.Windows.Forms.DataGridView()
        Me.clmSubject = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmSender = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmTo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmReceiveDay = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmFileName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmMessageID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmUID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmForeColor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmBackColor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmNew = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmAttach = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmReferences = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmsList = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.開くOToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.エンコードを指定して開くEToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.返信RToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.全員に返信AToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.転送FToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.削除DToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.完全に削除CToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.文字色の変更CToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.背景色の変更BToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.未読にするNToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.既読にするOToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ファイルを開くOToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.アドレス帳に追加AToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.関連メール表示SToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.プロパティPToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer()
        Me.lvwAttach = New System.Windows.Forms.ListView()
        Me.cmsAttach = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.開くOToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.エンコードを指定して開くEToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.プログラムをから開くQToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.保存SToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Tag8TToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.picAttach = New System.Windows.Forms.PictureBox()
        Me.webMain1 = New Microsoft.Web.WebView2.WinForms.WebView2()
        Me.txtMain1 = New System.Windows.Forms.TextBox()
        Me.cmnText = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.切り取りTToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.コピーCToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.貼り付けPToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.削除DToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.検索SToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmURL = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmMail = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmAddress = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuMain = New System.Windows.Forms.MenuStrip()
        Me.ファイルFToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.新規アカウント作成AToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.アカウント編集EToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.アカウント削除DToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.印刷フォント設定FToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ページ設定SToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.印刷プレビューVToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.印刷PToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.フォルダーファイルの再構成QToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.インデックスの再作成ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.未読の更新NToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.終了XToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.編集EToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.受信AToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.文字コードを指定して受信CToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.受信サーバー内を操作OToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.新規メール作成NToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.返信RToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.全員に返信UToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.転送FToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.開くOToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.エンコードを指定して開くEToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.メールファイルを開くWToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.インポートIToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ファイル名を指定して開くFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.削除DToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ごみ箱を空にEToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.HTML表示HToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.アドレス帳AToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.アドレス帳に追加BToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.検索FToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.文字列検索FToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmReferences = New System.Windows.Forms.ToolStripMenuItem()
        Me.表示VToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ビュー選択VToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.フォントFToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.設定SToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.環境設定EToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.アカウントの設定AToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.アカウント設定AToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.受信設定RToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.送信設定SToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.振り分けHToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ヘルプHToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ヘルプの表示VToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.バージョン情報VToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveFileDialogAttach = New System.Windows.Forms.SaveFileDialog()
        Me.tmrOpen = New System.Windows.Forms.Timer(Me.components)
        Me.tbsUnder1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.tmrReceive = New System.Windows.Forms.Timer(Me.components)
        Me.menuNotify = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.開くOToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.終了ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolStrip1.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.cmsTree.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        CType(Me.dgvMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsList.SuspendLayout()
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        Me.cmsAttach.SuspendLayout()
        CType(Me.picAttach, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.webMain1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnText.SuspendLayout()
        Me.MenuMain.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.menuNotify.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbReceive, Me.tsbReceive2, Me.tsbServer, Me.tsbNew, Me.tsbRe, Me.tsbFW, Me.tsbHTML, Me.tsbHTMLReload, Me.tsbAddress, Me.tsbSearch, Me.tsbPrint, Me.tsbCancel, Me.ToolStripButton1, Me.tsbTest})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(867, 27)
        Me.ToolStrip1.TabIndex = 4
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tsbReceive
        '
        Me.tsbReceive.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbReceive.Image = CType(resources.GetObject("tsbReceive.Image"), System.Drawing.Image)
        Me.tsbReceive.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbReceive.Name = "tsbReceive"
        Me.tsbReceive.Size = New System.Drawing.Size(24, 24)
        Me.tsbReceive.Text = "受信"
        '
        'tsbReceive2
        '
        Me.tsbReceive2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbReceive2.Image = CType(resources.GetObject("tsbReceive2.Image"), System.Drawing.Image)
        Me.tsbReceive2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbReceive2.Name = "tsbReceive2"
        Me.tsbReceive2.Size = New System.Drawing.Size(24, 24)
        Me.tsbReceive2.Text = "文字コードを指定して受信"
        '
        'tsbServer
        '
        Me.tsbServer.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbServer.Image = CType(resources.GetObject("tsbServer.Image"), System.Drawing.Image)
        Me.tsbServer.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbServer.Name = "tsbServer"
        Me.tsbServer.Size = New System.Drawing.Size(24, 24)
        Me.tsbServer.Text = "受信サーバー内を操作"
        '
        'tsbNew
        '
        Me.tsbNew.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbNew.Image = CType(resources.GetObject("tsbNew.Image"), System.Drawing.Image)
        Me.tsbNew.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbNew.Name = "tsbNew"
        Me.tsbNew.Size = New System.Drawing.Size(24, 24)
        Me.tsbNew.Text = "新規メール作成"
        '
        'tsbRe
        '
        Me.tsbRe.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbRe.Image = CType(resources.GetObject("tsbRe.Image"), System.Drawing.Image)
        Me.tsbRe.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbRe.Name = "tsbRe"
        Me.tsbRe.Size = New System.Drawing.Size(24, 24)
        Me.tsbRe.Text = "返信"
        '
        'tsbFW
        '
        Me.tsbFW.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbFW.Image = CType(resources.GetObject("tsbFW.Image"), System.Drawing.Image)
        Me.tsbFW.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbFW.Name = "tsbFW"
        Me.tsbFW.Size = New System.Drawing.Size(24, 24)
        Me.tsbFW.Text = "転送"
        '
        'tsbHTML
        '
        Me.tsbHTML.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbHTML.Image = CType(resources.GetObject("tsbHTML.Image"), System.Drawing.Image)
        Me.tsbHTML.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbHTML.Name = "tsbHTML"
        Me.tsbHTML.Size = New System.Drawing.Size(24, 24)
        Me.tsbHTML.Text = "HTML表示"
        '
        'tsbHTMLReload
        '
        Me.tsbHTMLReload.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbHTMLReload.Image = CType(resources.GetObject("tsbHTMLReload.Image"), System.Drawing.Image)
        Me.tsbHTMLReload.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbHTMLReload.Name = "tsbHTMLReload"
        Me.tsbHTMLReload.Size = New System.Drawing.Size(24, 24)
        Me.tsbHTMLReload.Text = "HTMLリロード"
        '
        'tsbAddress
        '
        Me.tsbAddress.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbAddress.Image = CType(resources.GetObject("tsbAddress.Image"), System.Drawing.Image)
        Me.tsbAddress.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbAddress.Name = "tsbAddress"
        Me.tsbAddress.Size = New System.Drawing.Size(24, 24)
        Me.tsbAddress.Text = "アドレス帳"
        '
        'tsbSearch
        '
        Me.tsbSearch.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSearch.Image = CType(resources.GetObject("tsbSearch.Image"), System.Drawing.Image)
        Me.tsbSearch.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSearch.Name = "tsbSearch"
        Me.tsbSearch.Size = New System.Drawing.Size(24, 24)
        Me.tsbSearch.Text = "メール検索"
        '
        'tsbPrint
        '
        Me.tsbPrint.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPrint.Image = CType(resources.GetObject("tsbPrint.Image"), System.Drawing.Image)
        Me.tsbPrint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPrint.Name = "tsbPrint"
        Me.tsbPrint.Size = New System.Drawing.Size(24, 24)
        Me.tsbPrint.Text = "印刷"
        '
        'tsbCancel
        '
        Me.tsbCancel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbCancel.Image = CType(resources.GetObject("tsbCancel.Image"), System.Drawing.Image)
        Me.tsbCancel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbCancel.Name = "tsbCancel"
        Me.tsbCancel.Size = New System.Drawing.Size(24, 24)
        Me.tsbCancel.Text = "エラーリセット"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(24, 24)
        Me.ToolStripButton1.Text = "ToolStripButton1"
        Me.ToolStripButton1.Visible = False
        '
        'tsbTest
        '
        Me.tsbTest.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbTest.Image = CType(resources.GetObject("tsbTest.Image"), System.Drawing.Image)
        Me.tsbTest.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbTest.Name = "tsbTest"
        Me.tsbTest.Size = New System.Drawing.Size(24, 24)
        Me.tsbTest.Text = "ToolStripButton2"
        Me.tsbTest.Visible = False
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 51)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.treFolders)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer1.Size = New System.Drawing.Size(867, 462)
        Me.SplitContainer1.SplitterDistance = 145
        Me.SplitContainer1.TabIndex = 6
        '
        'treFolders
        '
        Me.treFolders.AccessibleName = "フォルダーツリー"
        Me.treFolders.AllowDrop = True
        Me.treFolders.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.treFolders.ContextMenuStrip = Me.cmsTree
        Me.treFolders.ForeColor = System.Drawing.SystemColors.WindowText
        Me.treFolders.HideSelection = False
        Me.treFolders.HotTracking = True
        Me.treFolders.LabelEdit = True
        Me.treFolders.Location = New System.Drawing.Point(0, 0)
        Me.treFolders.Name = "treFolders"
        Me.treFolders.Size = New System.Drawing.Size(144, 437)
        Me.treFolders.TabIndex = 2
        '
        'cmsTree
        '
        Me.cmsTree.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.cmsTree.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.フォルダ作成CToolStripMenuItem, Me.フォルダ削除FToolStripMenuItem, Me.フォルダー名の変更NToolStripMenuItem, Me.上へUToolStripMenuItem, Me.フォルダーを下へ移動LToolStripMenuItem, Me.エクスプローラで開くXToolStripMenuItem, Me.ToolStripSeparator1, Me.tsmiEmpty, Me.インデックスの再作成RToolStripMenuItem, Me.未読の更新NToolStripMenuItem, Me.ToolStripSeparator10, Me.検索SToolStripMenuItem})
        Me.cmsTree.Name = "cmsTree"
        Me.cmsTree.Size = New System.Drawing.Size(189, 236)
        '
        'フォルダ作成CToolStripMenuItem
        '
        Me.フォルダ作成CToolStripMenuItem.Name = "フォルダ作成CToolStripMenuItem"
        Me.フォルダ作成CToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.フォルダ作成CToolStripMenuItem.Text = "フォルダー作成(&C)"
        '
        'フォルダ削除FToolStripMenuItem
        '
        Me.フォルダ削除FToolStripMenuItem.Name = "フォルダ削除FToolStripMenuItem"
        Me.フォルダ削除FToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.フォルダ削除FToolStripMenuItem.Text = "フォルダー削除(&F)"
        '
        'フォルダー名の変更NToolStripMenuItem
        '
        Me.フォルダー名の変更NToolStripMenuItem.AccessibleName = "フォルダーめい変更"
        Me.フォルダー名の変更NToolStripMenuItem.Name = "フォルダー名の変更NToolStripMenuItem"
        Me.フォルダー名の変更NToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.フォルダー名の変更NToolStripMenuItem.Text = "フォルダー名の変更(&N)"
        '
        '上へUToolStripMenuItem
        '
        Me.上へUToolStripMenuItem.Name = "上へUToolStripMenuItem"
        Me.上へUToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.上へUToolStripMenuItem.Text = "フォルダーを上へ移動(&U)"
        '
        'フォルダーを下へ移動LToolStripMenuItem
        '
        Me.フォルダーを下へ移動LToolStripMenuItem.Name = "フォルダーを下へ移動LToolStripMenuItem"
        Me.フォルダーを下へ移動LToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.フォルダーを下へ移動LToolStripMenuItem.Text = "フォルダーを下へ移動(&D)"
        '
        'エクスプローラで開くXToolStripMenuItem
        '
        Me.エクスプローラで開くXToolStripMenuItem.Name = "エクスプローラで開くXToolStripMenuItem"
        Me.エクスプローラで開くXToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.エクスプローラで開くXToolStripMenuItem.Text = "エクスプローラで開く(&X)"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(185, 6)
        '
        'tsmiEmpty
        '
        Me.tsmiEmpty.AccessibleName = "ゴミ箱をからにする"
        Me.tsmiEmpty.Name = "tsmiEmpty"
        Me.tsmiEmpty.Size = New System.Drawing.Size(188, 22)
        Me.tsmiEmpty.Text = "ごみ箱を空にする(&E)"
        '
        'インデックスの再作成RToolStripMenuItem
        '
        Me.インデックスの再作成RToolStripMenuItem.Name = "インデックスの再作成RToolStripMenuItem"
        Me.インデックスの再作成RToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.インデックスの再作成RToolStripMenuItem.Text = "インデックスの再作成(&R)"
        '
        '未読の更新NToolStripMenuItem
        '
        Me.未読の更新NToolStripMenuItem.Name = "未読の更新NToolStripMenuItem"
        Me.未読の更新NToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.未読の更新NToolStripMenuItem.Text = "未読の更新(&N)"
        Me.未読の更新NToolStripMenuItem.Visible = False
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(185, 6)
        '
        '検索SToolStripMenuItem
        '
        Me.検索SToolStripMenuItem.Name = "検索SToolStripMenuItem"
        Me.検索SToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.検索SToolStripMenuItem.Text = "検索(&S)"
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
        Me.SplitContainer2.Panel1.Controls.Add(Me.dgvMain)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.SplitContainer3)
        Me.SplitContainer2.Size = New System.Drawing.Size(718, 462)
        Me.SplitContainer2.SplitterDistance = 136
        Me.SplitContainer2.TabIndex = 0
        '
        'dgvMain
        '
        Me.dgvMain.AccessibleName = "メール一覧"
        Me.dgvMain.AllowUserToAddRows = False
        Me.dgvMain.AllowUserToDeleteRows = False
        Me.dgvMain.AllowUserToOrderColumns = True
        Me.dgvMain.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvMain.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.clmSubject, Me.clmSender, Me.clmTo, Me.clmReceiveDay, Me.clmFileName, Me.clmMessageID, Me.clmUID, Me.clmForeColor, Me.clmBackColor, Me.clmNew, Me.clmAttach, Me.clmReferences})
        Me.dgvMain.ContextMenuStrip = Me.cmsList
        Me.dgvMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvMain.Location = New System.Drawing.Point(0, 0)
        Me.dgvMain.Name = "dgvMain"
        Me.dgvMain.ReadOnly = True
        Me.dgvMain.RowHeadersWidth = 51
        Me.dgvMain.RowTemplate.Height = 21
        Me.dgvMain.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvMain.Size = New System.Drawing.Size(718, 136)
        Me.dgvMain.TabIndex = 0
        '
        'clmSubject
        '
        Me.clmSubject.HeaderText = "件名"
        Me.clmSubject.MinimumWidth = 6
        Me.clmSubject.Name = "clmSubject"
        Me.clmSubject.ReadOnly = True
        Me.clmSubject.Width = 300
        '
        'clmSender
        '
        Me.clmSender.HeaderText = "差出人"
        Me.clmSender.MinimumWidth = 6
        Me.clmSender.Name = "clmSender"
        Me.clmSender.ReadOnly = True
        Me.clmSender.Width = 200
        '
        'clmTo
        '
        Me.clmTo.HeaderText = "宛先"
        Me.clmTo.MinimumWidth = 6
        Me.clmTo.Name = "clmTo"
        Me.clmTo.ReadOnly = True
        Me.clmTo.Visible = False
        Me.clmTo.Width = 200
        '
        'clmReceiveDay
        '
        DataGridViewCellStyle2.NullValue = Nothing
        Me.clmReceiveDay.DefaultCellStyle = DataGridViewCellStyle2
        Me.clmReceiveDay.HeaderText = "日時"
        Me.clmReceiveDay.MinimumWidth = 6
        Me.clmReceiveDay.Name = "clmReceiveDay"
        Me.clmReceiveDay.ReadOnly = True
        Me.clmReceiveDay.Width = 120
        '
        'clmFileName
        '
        Me.clmFileName.HeaderText = "ファイル名"
        Me.clmFileName.MinimumWidth = 6
        Me.clmFileName.Name = "clmFileName"
        Me.clmFileName.ReadOnly = True
        Me.clmFileName.Visible = False
        Me.clmFileName.Width = 125
        '
        'clmMessageID
        '
        Me.clmMessageID.HeaderText = "MessageID"
        Me.clmMessageID.MinimumWidth = 6
        Me.clmMessageID.Name = "clmMessageID"
        Me.clmMessageID.ReadOnly = True
        Me.clmMessageID.Visible = False
        Me.clmMessageID.Width = 125
        '
        'clmUID
        '
        Me.clmUID.HeaderText = "UID"
        Me.clmUID.MinimumWidth = 6
        Me.clmUID.Name = "clmUID"
        Me.clmUID.ReadOnly = True
        Me.clmUID.Visible = False
        Me.clmUID.Width = 125
        '
        'clmForeColor
        '
        Me.clmForeColor.HeaderText = "文字色"
        Me.clmForeColor.MinimumWidth = 6
        Me.clmForeColor.Name = "clmForeColor"
        Me.clmForeColor.ReadOnly = True
        Me.clmForeColor.Visible = False
        Me.clmForeColor.Width = 125
        '
        'clmBackColor
        '
        Me.clmBackColor.HeaderText = "背景色"
        Me.clmBackColor.MinimumWidth = 6
        Me.clmBackColor.Name = "clmBackColor"
        Me.clmBackColor.ReadOnly = True
        Me.clmBackColor.Visible = False
        Me.clmBackColor.Width = 125
        '
        'clmNew
        '
        Me.clmNew.HeaderText = "新着"
        Me.clmNew.MinimumWidth = 6
        Me.clmNew.Name = "clmNew"
        Me.clmNew.ReadOnly = True
        Me.clmNew.Visible = False
        Me.clmNew.Width = 125
        '
        'clmAttach
        '
        Me.clmAttach.HeaderText = "添付ファイル"
        Me.clmAttach.MinimumWidth = 6
        Me.clmAttach.Name = "clmAttach"
        Me.clmAttach.ReadOnly = True
        Me.clmAttach.Width = 120
        '
        'clmReferences
        '
        Me.clmReferences.HeaderText = "References"
        Me.clmReferences.MinimumWidth = 6
        Me.clmReferences.Name = "clmReferences"
        Me.clmReferences.ReadOnly = True
        Me.clmReferences.Visible = False
        Me.clmReferences.Width = 125
        '
        'cmsList
        '
        Me.cmsList.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.cmsList.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.開くOToolStripMenuItem2, Me.エンコードを指定して開くEToolStripMenuItem, Me.返信RToolStripMenuItem, Me.全員に返信AToolStripMenuItem, Me.転送FToolStripMenuItem, Me.削除DToolStripMenuItem, Me.完全に削除CToolStripMenuItem, Me.ToolStripSeparator2, Me.文字色の変更CToolStripMenuItem, Me.背景色の変更BToolStripMenuItem, Me.未読にするNToolStripMenuItem, Me.既読にするOToolStripMenuItem, Me.ToolStripSeparator3, Me.ファイルを開くOToolStripMenuItem, Me.アドレス帳に追加AToolStripMenuItem, Me.関連メール表示SToolStripMenuItem, Me.プロパティPToolStripMenuItem})
        Me.cmsList.Name = "cmsList"
        Me.cmsList.Size = New System.Drawing.Size(200, 368)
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
        '全員に返信AToolStripMenuItem
        '
        Me.全員に返信AToolStripMenuItem.Name = "全員に返信AToolStripMenuItem"
        Me.全員に返信AToolStripMenuItem.Size = New System.Drawing.Size(199, 22)
        Me.全員に返信AToolStripMenuItem.Text = "全員に返信(&U)"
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
        Me.削除DToolStripMenuItem.Text = "削除(&D)"
        '
        '完全に削除CToolStripMenuItem
        '
        Me.完全に削除CToolStripMenuItem.Name = "完全に削除CToolStripMenuItem"
        Me.完全に削除CToolStripMenuItem.Size = New System.Drawing.Size(199, 22)
        Me.完全に削除CToolStripMenuItem.Text = "完全に削除(&E)"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(196, 6)
        '
        '文字色の変更CToolStripMenuItem
        '
        Me.文字色の変更CToolStripMenuItem.Name = "文字色の変更CToolStripMenuItem"
        Me.文字色の変更CToolStripMenuItem.Size = New System.Drawing.Size(199, 22)
        Me.文字色の変更CToolStripMenuItem.Text = "文字色の変更(&C)"
        '
        '背景色の変更BToolStripMenuItem
        '
        Me.背景色の変更BToolStripMenuItem.Name = "背景色の変更BToolStripMenuItem"
        Me.背景色の変更BToolStripMenuItem.Size = New System.Drawing.Size(199, 22)
        Me.背景色の変更BToolStripMenuItem.Text = "背景色の変更(&B)"
        '
        '未読にするNToolStripMenuItem
        '
        Me.未読にするNToolStripMenuItem.Name = "未読にするNToolStripMenuItem"
        Me.未読にするNToolStripMenuItem.Size = New System.Drawing.Size(199, 22)
        Me.未読にするNToolStripMenuItem.Text = "未読にする(&N)"
        '
        '既読にするOToolStripMenuItem
        '
        Me.既読にするOToolStripMenuItem.Name = "既読にするOToolStripMenuItem"
        Me.既読にするOToolStripMenuItem.Size = New System.Drawing.Size(199, 22)
        Me.既読にするOToolStripMenuItem.Text = "既読にする(&O)"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(196, 6)
        '
        'ファイルを開くOToolStripMenuItem
        '
        Me.ファイルを開くOToolStripMenuItem.Name = "ファイルを開くOToolStripMenuItem"
        Me.ファイルを開くOToolStripMenuItem.Size = New System.Drawing.Size(199, 22)
        Me.ファイルを開くOToolStripMenuItem.Text = "メールファイルを開く(&W)"
        '
        'アドレス帳に追加AToolStripMenuItem
        '
        Me.アドレス帳に追加AToolStripMenuItem.Name = "アドレス帳に追加AToolStripMenuItem"
        Me.アドレス帳に追加AToolStripMenuItem.Size = New System.Drawing.Size(199, 22)
        Me.アドレス帳に追加AToolStripMenuItem.Text = "アドレス帳に追加(&A)"
        '
        '関連メール表示SToolStripMenuItem
        '
        Me.関連メール表示SToolStripMenuItem.Name = "関連メール表示SToolStripMenuItem"
        Me.関連メール表示SToolStripMenuItem.Size = New System.Drawing.Size(199, 22)
        Me.関連メール表示SToolStripMenuItem.Text = "関連メール表示(&T)"
        '
        'プロパティPToolStripMenuItem
        '
        Me.プロパティPToolStripMenuItem.Name = "プロパティPToolStripMenuItem"
        Me.プロパティPToolStripMenuItem.Size = New System.Drawing.Size(199, 22)
        Me.プロパティPToolStripMenuItem.Text = "プロパティ(&P)"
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
        Me.SplitContainer3.Panel1.Controls.Add(Me.lvwAttach)
        Me.SplitContainer3.Panel1.Controls.Add(Me.picAttach)
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.Controls.Add(Me.webMain1)
        Me.SplitContainer3.Panel2.Controls.Add(Me.txtMain1)
        Me.SplitContainer3.Size = New System.Drawing.Size(718, 322)
        Me.SplitContainer3.SplitterDistance = 56
        Me.SplitContainer3.TabIndex = 0
        '
        'lvwAttach
        '
        Me.lvwAttach.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lvwAttach.BackColor = System.Drawing.SystemColors.Menu
        Me.lvwAttach.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lvwAttach.ContextMenuStrip = Me.cmsAttach
        Me.lvwAttach.FullRowSelect = True
        Me.lvwAttach.GridLines = True
        Me.lvwAttach.HideSelection = False
        Me.lvwAttach.Location = New System.Drawing.Point(47, 6)
        Me.lvwAttach.Name = "lvwAttach"
        Me.lvwAttach.Size = New System.Drawing.Size(668, 47)
        Me.lvwAttach.TabIndex = 2
        Me.lvwAttach.UseCompatibleStateImageBehavior = False
        Me.lvwAttach.View = System.Windows.Forms.View.SmallIcon
        '
        'cmsAttach
        '
        Me.cmsAttach.ImageScalingSize = New System.Drawing.Size(20, 20)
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
        Me.プログラムをから開くQToolStripMenuItem.Text = "プログラムから開く(&Q)"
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
        '
        'picAttach
        '
        Me.picAttach.Image = CType(resources.GetObject("picAttach.Image"), System.Drawing.Image)
        Me.picAttach.Location = New System.Drawing.Point(4, 7)
        Me.picAttach.Name = "picAttach"
        Me.picAttach.Size = New System.Drawing.Size(37, 30)
        Me.picAttach.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picAttach.TabIndex = 1
        Me.picAttach.TabStop = False
        '
        'webMain1
        '
        Me.webMain1.AllowExternalDrop = True
        Me.webMain1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.webMain1.CreationProperties = Nothing
        Me.webMain1.DefaultBackgroundColor = System.Drawing.Color.White
        Me.webMain1.Location = New System.Drawing.Point(2, 2)
        Me.webMain1.Margin = New System.Windows.Forms.Padding(2)
        Me.webMain1.Name = "webMain1"
        Me.webMain1.Size = New System.Drawing.Size(712, 231)
        Me.webMain1.TabIndex = 8
        Me.webMain1.ZoomFactor = 1.0R
        '
        'txtMain1
        '
        Me.txtMain1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtMain1.ContextMenuStrip = Me.cmnText
        Me.txtMain1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtMain1.Location = New System.Drawing.Point(0, 0)
        Me.txtMain1.Multiline = True
        Me.txtMain1.Name = "txtMain1"
        Me.txtMain1.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtMain1.Size = New System.Drawing.Size(715, 237)
        Me.txtMain1.TabIndex = 7
        '
        'cmnText
        '
        Me.cmnText.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.cmnText.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.切り取りTToolStripMenuItem, Me.コピーCToolStripMenuItem, Me.貼り付けPToolStripMenuItem, Me.削除DToolStripMenuItem2, Me.ToolStripSeparator11, Me.検索SToolStripMenuItem1, Me.tsmURL, Me.tsmMail, Me.tsmAddress})
        Me.cmnText.Name = "cmnText"
        Me.cmnText.Size = New System.Drawing.Size(171, 186)
        '
        '切り取りTToolStripMenuItem
        '
        Me.切り取りTToolStripMenuItem.Name = "切り取りTToolStripMenuItem"
        Me.切り取りTToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.切り取りTToolStripMenuItem.Text = "切り取り(&T)"
        '
        'コピーCToolStripMenuItem
        '
        Me.コピーCToolStripMenuItem.Name = "コピーCToolStripMenuItem"
        Me.コピーCToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.コピーCToolStripMenuItem.Text = "コピー(&C)"
        '
        '貼り付けPToolStripMenuItem
        '
        Me.貼り付けPToolStripMenuItem.Name = "貼り付けPToolStripMenuItem"
        Me.貼り付けPToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.貼り付けPToolStripMenuItem.Text = "貼り付け(&P)"
        '
        '削除DToolStripMenuItem2
        '
        Me.削除DToolStripMenuItem2.Name = "削除DToolStripMenuItem2"
        Me.削除DToolStripMenuItem2.Size = New System.Drawing.Size(170, 22)
        Me.削除DToolStripMenuItem2.Text = "削除(&D)"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(167, 6)
        '
        '検索SToolStripMenuItem1
        '
        Me.検索SToolStripMenuItem1.Name = "検索SToolStripMenuItem1"
        Me.検索SToolStripMenuItem1.Size = New System.Drawing.Size(170, 22)
        Me.検索SToolStripMenuItem1.Text = "検索(&F)"
        '
        'tsmURL
        '
        Me.tsmURL.Name = "tsmURL"
        Me.tsmURL.Size = New System.Drawing.Size(170, 22)
        Me.tsmURL.Text = "ブラウザで開く(&B)"
        Me.tsmURL.Visible = False
        '
        'tsmMail
        '
        Me.tsmMail.Name = "tsmMail"
        Me.tsmMail.Size = New System.Drawing.Size(170, 22)
        Me.tsmMail.Text = "メールを作成(&M)"
        Me.tsmMail.Visible = False
        '
        'tsmAddress
        '
        Me.tsmAddress.Name = "tsmAddress"
        Me.tsmAddress.Size = New System.Drawing.Size(170, 22)
        Me.tsmAddress.Text = "アドレス帳に追加(&A)"
        Me.tsmAddress.Visible = False
        '
        'MenuMain
        '
        Me.MenuMain.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.MenuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ファイルFToolStripMenuItem1, Me.編集EToolStripMenuItem, Me.表示VToolStripMenuItem, Me.設定SToolStripMenuItem, Me.ヘルプHToolStripMenuItem})
        Me.MenuMain.Location = New System.Drawing.Point(0, 0)
        Me.MenuMain.Name = "MenuMain"
        Me.MenuMain.Padding = New System.Windows.Forms.Padding(4, 2, 0, 2)
        Me.MenuMain.Size = New System.Drawing.Size(867, 24)
        Me.MenuMain.TabIndex = 8
        Me.MenuMain.Text = "MenuStrip2"
        '
        'ファイルFToolStripMenuItem1
        '
        Me.ファイルFToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.新規アカウント作成AToolStripMenuItem, Me.アカウント編集EToolStripMenuItem, Me.アカウント削除DToolStripMenuItem, Me.ToolStripSeparator6, Me.印刷フォント設定FToolStripMenuItem, Me.ページ設定SToolStripMenuItem, Me.印刷プレビューVToolStripMenuItem, Me.印刷PToolStripMenuItem, Me.ToolStripSeparator12, Me.フォルダーファイルの再構成QToolStripMenuItem, Me.インデックスの再作成ToolStripMenuItem, Me.未読の更新NToolStripMenuItem1, Me.ToolStripSeparator7, Me.終了XToolStripMenuItem})
        Me.ファイルFToolStripMenuItem1.Name = "ファイルFToolStripMenuItem1"
        Me.ファイルFToolStripMenuItem1.Size = New System.Drawing.Size(67, 20)
        Me.ファイルFToolStripMenuItem1.Text = "ファイル(&F)"
        '
        '新規アカウント作成AToolStripMenuItem
        '
        Me.新規アカウント作成AToolStripMenuItem.AccessibleName = "新規アカウント作成"
        Me.新規アカウント作成AToolStripMenuItem.Name = "新規アカウント作成AToolStripMenuItem"
        Me.新規アカウント作成AToolStripMenuItem.Size = New System.Drawing.Size(214, 22)
        Me.新規アカウント作成AToolStripMenuItem.Text = "新規アカウント作成(&A)"
        '
        'アカウント編集EToolStripMenuItem
        '
        Me.アカウント編集EToolStripMenuItem.AccessibleName = "アカウント編集"
        Me.アカウント編集EToolStripMenuItem.Name = "アカウント編集EToolStripMenuItem"
        Me.アカウント編集EToolStripMenuItem.Size = New System.Drawing.Size(214, 22)
        Me.アカウント編集EToolStripMenuItem.Text = "アカウント編集(&E)"
        '
        'アカウント削除DToolStripMenuItem
        '
        Me.アカウント削除DToolStripMenuItem.AccessibleName = "アカウント削除"
        Me.アカウント削除DToolStripMenuItem.Name = "アカウント削除DToolStripMenuItem"
        Me.アカウント削除DToolStripMenuItem.Size = New System.Drawing.Size(214, 22)
        Me.アカウント削除DToolStripMenuItem.Text = "アカウント削除(&D)"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(211, 6)
        '
        '印刷フォント設定FToolStripMenuItem
        '
        Me.印刷フォント設定FToolStripMenuItem.AccessibleName = "印刷フォント設定"
        Me.印刷フォント設定FToolStripMenuItem.Name = "印刷フォント設定FToolStripMenuItem"
        Me.印刷フォント設定FToolStripMenuItem.Size = New System.Drawing.Size(214, 22)
        Me.印刷フォント設定FToolStripMenuItem.Text = "印刷フォント設定(&F)"
        '
        'ページ設定SToolStripMenuItem
        '
        Me.ページ設定SToolStripMenuItem.AccessibleName = "ページ設定"
        Me.ページ設定SToolStripMenuItem.Name = "ページ設定SToolStripMenuItem"
        Me.ページ設定SToolStripMenuItem.Size = New System.Drawing.Size(214, 22)
        Me.ページ設定SToolStripMenuItem.Text = "ページ設定(&S)"
        '
        '印刷プレビューVToolStripMenuItem
        '
        Me.印刷プレビューVToolStripMenuItem.AccessibleName = "印刷プレビュー"
        Me.印刷プレビューVToolStripMenuItem.Name = "印刷プレビューVToolStripMenuItem"
        Me.印刷プレビューVToolStripMenuItem.Size = New System.Drawing.Size(214, 22)
        Me.印刷プレビューVToolStripMenuItem.Text = "印刷プレビュー(&V)"
        '
        '印刷PToolStripMenuItem
        '
        Me.印刷PToolStripMenuItem.AccessibleName = "印刷"
        Me.印刷PToolStripMenuItem.Name = "印刷PToolStripMenuItem"
        Me.印刷PToolStripMenuItem.Size = New System.Drawing.Size(214, 22)
        Me.印刷PToolStripMenuItem.Text = "印刷(&P)"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(211, 6)
        '
        'フォルダーファイルの再構成QToolStripMenuItem
        '
        Me.フォルダーファイルの再構成QToolStripMenuItem.AccessibleName = "フォルダーファイルの再構成"
        Me.フォルダーファイルの再構成QToolStripMenuItem.Name = "フォルダーファイルの再構成QToolStripMenuItem"
        Me.フォルダーファイルの再構成QToolStripMenuItem.Size = New System.Drawing.Size(214, 22)
        Me.フォルダーファイルの再構成QToolStripMenuItem.Text = "フォルダーファイルの再構成(&Q)"
        '
        'インデックスの再作成ToolStripMenuItem
        '
        Me.インデックスの再作成ToolStripMenuItem.AccessibleName = "インデックスの再作成"
        Me.インデックスの再作成ToolStripMenuItem.Name = "インデックスの再作成ToolStripMenuItem"
        Me.インデックスの再作成ToolStripMenuItem.Size = New System.Drawing.Size(214, 22)
        Me.インデックスの再作成ToolStripMenuItem.Text = "インデックスの再作成(&R)"
        '
        '未読の更新NToolStripMenuItem1
        '
        Me.未読の更新NToolStripMenuItem1.AccessibleName = "未読の更新"
        Me.未読の更新NToolStripMenuItem1.Name = "未読の更新NToolStripMenuItem1"
        Me.未読の更新NToolStripMenuItem1.Size = New System.Drawing.Size(214, 22)
        Me.未読の更新NToolStripMenuItem1.Text = "未読の更新(&N)"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(211, 6)
        '
        '終了XToolStripMenuItem
        '
        Me.終了XToolStripMenuItem.AccessibleName = "終了"
        Me.終了XToolStripMenuItem.Name = "終了XToolStripMenuItem"
        Me.終了XToolStripMenuItem.Size = New System.Drawing.Size(214, 22)
        Me.終了XToolStripMenuItem.Text = "終了(&X)"
        '
        '編集EToolStripMenuItem
        '
        Me.編集EToolStripMenuItem.AccessibleName = "操作"
        Me.編集EToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.受信AToolStripMenuItem, Me.文字コードを指定して受信CToolStripMenuItem, Me.受信サーバー内を操作OToolStripMenuItem, Me.ToolStripSeparator8, Me.新規メール作成NToolStripMenuItem, Me.返信RToolStripMenuItem1, Me.全員に返信UToolStripMenuItem, Me.転送FToolStripMenuItem1, Me.開くOToolStripMenuItem1, Me.エンコードを指定して開くEToolStripMenuItem1, Me.メールファイルを開くWToolStripMenuItem, Me.インポートIToolStripMenuItem, Me.ファイル名を指定して開くFToolStripMenuItem, Me.削除DToolStripMenuItem1, Me.ごみ箱を空にEToolStripMenuItem, Me.ToolStripSeparator4, Me.HTML表示HToolStripMenuItem, Me.ToolStripSeparator5, Me.アドレス帳AToolStripMenuItem, Me.アドレス帳に追加BToolStripMenuItem, Me.ToolStripSeparator9, Me.検索FToolStripMenuItem1, Me.文字列検索FToolStripMenuItem, Me.tsmReferences})
        Me.編集EToolStripMenuItem.Name = "編集EToolStripMenuItem"
        Me.編集EToolStripMenuItem.Size = New System.Drawing.Size(60, 20)
        Me.編集EToolStripMenuItem.Text = "操作(&O)"
        '
        '受信AToolStripMenuItem
        '
        Me.受信AToolStripMenuItem.AccessibleName = "受信"
        Me.受信AToolStripMenuItem.Name = "受信AToolStripMenuItem"
        Me.受信AToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.受信AToolStripMenuItem.Text = "受信(A)"
        '
        '文字コードを指定して受信CToolStripMenuItem
        '
        Me.文字コードを指定して受信CToolStripMenuItem.AccessibleName = "文字コードを指定して受信"
        Me.文字コードを指定して受信CToolStripMenuItem.Name = "文字コードを指定して受信CToolStripMenuItem"
        Me.文字コードを指定して受信CToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.文字コードを指定して受信CToolStripMenuItem.Text = "文字コードを指定して受信(&C)"
        '
        '受信サーバー内を操作OToolStripMenuItem
        '
        Me.受信サーバー内を操作OToolStripMenuItem.AccessibleName = "受信サーバー内を操作"
        Me.受信サーバー内を操作OToolStripMenuItem.Name = "受信サーバー内を操作OToolStripMenuItem"
        Me.受信サーバー内を操作OToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.受信サーバー内を操作OToolStripMenuItem.Text = "受信サーバー内を操作(&O)"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(208, 6)
        '
        '新規メール作成NToolStripMenuItem
        '
        Me.新規メール作成NToolStripMenuItem.AccessibleName = "新規メール作成"
        Me.新規メール作成NToolStripMenuItem.Name = "新規メール作成NToolStripMenuItem"
        Me.新規メール作成NToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.新規メール作成NToolStripMenuItem.Text = "新規メール作成(&N)"
        '
        '返信RToolStripMenuItem1
        '
        Me.返信RToolStripMenuItem1.AccessibleName = "返信"
        Me.返信RToolStripMenuItem1.Name = "返信RToolStripMenuItem1"
        Me.返信RToolStripMenuItem1.Size = New System.Drawing.Size(211, 22)
        Me.返信RToolStripMenuItem1.Text = "返信(&R)"
        '
        '全員に返信UToolStripMenuItem
        '
        Me.全員に返信UToolStripMenuItem.AccessibleName = "全員に返信"
        Me.全員に返信UToolStripMenuItem.Name = "全員に返信UToolStripMenuItem"
        Me.全員に返信UToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.全員に返信UToolStripMenuItem.Text = "全員に返信(&U)"
        '
        '転送FToolStripMenuItem1
        '
        Me.転送FToolStripMenuItem1.AccessibleName = "転送"
        Me.転送FToolStripMenuItem1.Name = "転送FToolStripMenuItem1"
        Me.転送FToolStripMenuItem1.Size = New System.Drawing.Size(211, 22)
        Me.転送FToolStripMenuItem1.Text = "転送(&F)"
        '
        '開くOToolStripMenuItem1
        '
        Me.開くOToolStripMenuItem1.AccessibleName = "開く"
        Me.開くOToolStripMenuItem1.Name = "開くOToolStripMenuItem1"
        Me.開くOToolStripMenuItem1.Size = New System.Drawing.Size(211, 22)
        Me.開くOToolStripMenuItem1.Text = "開く(&O)"
        '
        'エンコードを指定して開くEToolStripMenuItem1
        '
        Me.エンコードを指定して開くEToolStripMenuItem1.AccessibleName = "エンコードを指定して開く"
        Me.エンコードを指定して開くEToolStripMenuItem1.Name = "エンコードを指定して開くEToolStripMenuItem1"
        Me.エンコードを指定して開くEToolStripMenuItem1.Size = New System.Drawing.Size(211, 22)
        Me.エンコードを指定して開くEToolStripMenuItem1.Text = "エンコードを指定して開く(&E)"
        '
        'メールファイルを開くWToolStripMenuItem
        '
        Me.メールファイルを開くWToolStripMenuItem.AccessibleName = "メールファイルを開く"
        Me.メールファイルを開くWToolStripMenuItem.Name = "メールファイルを開くWToolStripMenuItem"
        Me.メールファイルを開くWToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.メールファイルを開くWToolStripMenuItem.Text = "メールファイルを開く(&W)"
        '
        'インポートIToolStripMenuItem
        '
        Me.インポートIToolStripMenuItem.AccessibleName = "インポート"
        Me.インポートIToolStripMenuItem.Name = "インポートIToolStripMenuItem"
        Me.インポートIToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.インポートIToolStripMenuItem.Text = "インポート(&I)"
        Me.インポートIToolStripMenuItem.Visible = False
        '
        'ファイル名を指定して開くFToolStripMenuItem
        '
        Me.ファイル名を指定して開くFToolStripMenuItem.AccessibleName = "ファイルめいを指定してひらく"
        Me.ファイル名を指定して開くFToolStripMenuItem.Name = "ファイル名を指定して開くFToolStripMenuItem"
        Me.ファイル名を指定して開くFToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.ファイル名を指定して開くFToolStripMenuItem.Text = "ファイル名を指定して開く(&P)"
        '
        '削除DToolStripMenuItem1
        '
        Me.削除DToolStripMenuItem1.AccessibleName = "削除"
        Me.削除DToolStripMenuItem1.Name = "削除DToolStripMenuItem1"
        Me.削除DToolStripMenuItem1.Size = New System.Drawing.Size(211, 22)
        Me.削除DToolStripMenuItem1.Text = "削除(&D)"
        '
        'ごみ箱を空にEToolStripMenuItem
        '
        Me.ごみ箱を空にEToolStripMenuItem.AccessibleName = "ゴミばこをからに"
        Me.ごみ箱を空にEToolStripMenuItem.Name = "ごみ箱を空にEToolStripMenuItem"
        Me.ごみ箱を空にEToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.ごみ箱を空にEToolStripMenuItem.Text = "ごみ箱を空に(&E)"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(208, 6)
        '
        'HTML表示HToolStripMenuItem
        '
        Me.HTML表示HToolStripMenuItem.AccessibleName = "HTML表示"
        Me.HTML表示HToolStripMenuItem.Name = "HTML表示HToolStripMenuItem"
        Me.HTML表示HToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.HTML表示HToolStripMenuItem.Text = "HTML表示(&H)"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(208, 6)
        '
        'アドレス帳AToolStripMenuItem
        '
        Me.アドレス帳AToolStripMenuItem.AccessibleName = "アドレス帳"
        Me.アドレス帳AToolStripMenuItem.Name = "アドレス帳AToolStripMenuItem"
        Me.アドレス帳AToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.アドレス帳AToolStripMenuItem.Text = "アドレス帳(&A)"
        '
        'アドレス帳に追加BToolStripMenuItem
        '
        Me.アドレス帳に追加BToolStripMenuItem.AccessibleName = "アドレス帳に追加"
        Me.アドレス帳に追加BToolStripMenuItem.Name = "アドレス帳に追加BToolStripMenuItem"
        Me.アドレス帳に追加BToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.アドレス帳に追加BToolStripMenuItem.Text = "アドレス帳に追加(&B)"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(208, 6)
        '
        '検索FToolStripMenuItem1
        '
        Me.検索FToolStripMenuItem1.AccessibleName = "メール検索"
        Me.検索FToolStripMenuItem1.Name = "検索FToolStripMenuItem1"
        Me.検索FToolStripMenuItem1.Size = New System.Drawing.Size(211, 22)
        Me.検索FToolStripMenuItem1.Text = "メール検索(&S)"
        '
        '文字列検索FToolStripMenuItem
        '
        Me.文字列検索FToolStripMenuItem.AccessibleName = "もじれつそうさ"
        Me.文字列検索FToolStripMenuItem.Name = "文字列検索FToolStripMenuItem"
        Me.文字列検索FToolStripMenuItem.Size = New System.Drawing.Size(211, 22)
        Me.文字列検索FToolStripMenuItem.Text = "文字列検索(&F)"
        '
        'tsmReferences
        '
        Me.tsmReferences.AccessibleName = "関連メール表示"
        Me.tsmReferences.Name = "tsmReferences"
        Me.tsmReferences.Size = New System.Drawing.Size(211, 22)
        Me.tsmReferences.Text = "関連メール表示(&T)"
        '
        '表示VToolStripMenuItem
        '
        Me.表示VToolStripMenuItem.AccessibleName = "表示"
        Me.表示VToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ビュー選択VToolStripMenuItem, Me.フォントFToolStripMenuItem1})
        Me.表示VToolStripMenuItem.Name = "表示VToolStripMenuItem"
        Me.表示VToolStripMenuItem.Size = New System.Drawing.Size(58, 20)
        Me.表示VToolStripMenuItem.Text = "表示(&V)"
        '
        'ビュー選択VToolStripMenuItem
        '
        Me.ビュー選択VToolStripMenuItem.AccessibleName = "画面設定"
        Me.ビュー選択VToolStripMenuItem.Name = "ビュー選択VToolStripMenuItem"
        Me.ビュー選択VToolStripMenuItem.Size = New System.Drawing.Size(145, 22)
        Me.ビュー選択VToolStripMenuItem.Text = "画面設定(&V)"
        '
        'フォントFToolStripMenuItem1
        '
        Me.フォントFToolStripMenuItem1.AccessibleName = "フォント設定"
        Me.フォントFToolStripMenuItem1.Name = "フォントFToolStripMenuItem1"
        Me.フォントFToolStripMenuItem1.Size = New System.Drawing.Size(145, 22)
        Me.フォントFToolStripMenuItem1.Text = "フォント設定(&F)"
        '
        '設定SToolStripMenuItem
        '
        Me.設定SToolStripMenuItem.AccessibleName = "設定"
        Me.設定SToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.環境設定EToolStripMenuItem, Me.アカウントの設定AToolStripMenuItem})
        Me.設定SToolStripMenuItem.Name = "設定SToolStripMenuItem"
        Me.設定SToolStripMenuItem.Size = New System.Drawing.Size(57, 20)
        Me.設定SToolStripMenuItem.Text = "設定(&S)"
        '
        '環境設定EToolStripMenuItem
        '
        Me.環境設定EToolStripMenuItem.AccessibleName = "環境設定"
        Me.環境設定EToolStripMenuItem.Name = "環境設定EToolStripMenuItem"
        Me.環境設定EToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.環境設定EToolStripMenuItem.Text = "環境設定(&E)"
        '
        'アカウントの設定AToolStripMenuItem
        '
        Me.アカウントの設定AToolStripMenuItem.AccessibleName = "アカウントの設定"
        Me.アカウントの設定AToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.アカウント設定AToolStripMenuItem1, Me.受信設定RToolStripMenuItem, Me.送信設定SToolStripMenuItem, Me.振り分けHToolStripMenuItem})
        Me.アカウントの設定AToolStripMenuItem.Name = "アカウントの設定AToolStripMenuItem"
        Me.アカウントの設定AToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.アカウントの設定AToolStripMenuItem.Text = "アカウントごとの設定(&A)"
        '
        'アカウント設定AToolStripMenuItem1
        '
        Me.アカウント設定AToolStripMenuItem1.AccessibleName = "アカウント設定"
        Me.アカウント設定AToolStripMenuItem1.Name = "アカウント設定AToolStripMenuItem1"
        Me.アカウント設定AToolStripMenuItem1.Size = New System.Drawing.Size(158, 22)
        Me.アカウント設定AToolStripMenuItem1.Text = "アカウント設定(&A)"
        '
        '受信設定RToolStripMenuItem
        '
        Me.受信設定RToolStripMenuItem.AccessibleName = "受信設定"
        Me.受信設定RToolStripMenuItem.Name = "受信設定RToolStripMenuItem"
        Me.受信設定RToolStripMenuItem.Size = New System.Drawing.Size(158, 22)
        Me.受信設定RToolStripMenuItem.Text = "受信設定(&R)"
        '
        '送信設定SToolStripMenuItem
        '
        Me.送信設定SToolStripMenuItem.AccessibleName = "送信設定"
        Me.送信設定SToolStripMenuItem.Name = "送信設定SToolStripMenuItem"
        Me.送信設定SToolStripMenuItem.Size = New System.Drawing.Size(158, 22)
        Me.送信設定SToolStripMenuItem.Text = "送信設定(&S)"
        '
        '振り分けHToolStripMenuItem
        '
        Me.振り分けHToolStripMenuItem.AccessibleName = "振り分け"
        Me.振り分けHToolStripMenuItem.Name = "振り分けHToolStripMenuItem"
        Me.振り分けHToolStripMenuItem.Size = New System.Drawing.Size(158, 22)
        Me.振り分けHToolStripMenuItem.Text = "振り分け(&H)"
        '
        'ヘルプHToolStripMenuItem
        '
        Me.ヘルプHToolStripMenuItem.AccessibleName = "ヘルプ"
        Me.ヘルプHToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ヘルプの表示VToolStripMenuItem, Me.バージョン情報VToolStripMenuItem})
        Me.ヘルプHToolStripMenuItem.Name = "ヘルプHToolStripMenuItem"
        Me.ヘルプHToolStripMenuItem.Size = New System.Drawing.Size(65, 20)
        Me.ヘルプHToolStripMenuItem.Text = "ヘルプ(&H)"
        '
        'ヘルプの表示VToolStripMenuItem
        '
        Me.ヘルプの表示VToolStripMenuItem.AccessibleName = "ヘルプの表示"
        Me.ヘルプの表示VToolStripMenuItem.Name = "ヘルプの表示VToolStripMenuItem"
        Me.ヘルプの表示VToolStripMenuItem.Size = New System.Drawing.Size(158, 22)
        Me.ヘルプの表示VToolStripMenuItem.Text = "ヘルプの表示(&H)"
        '
        'バージョン情報VToolStripMenuItem
        '
        Me.バージョン情報VToolStripMenuItem.AccessibleName = "バージョン情報"
        Me.バージョン情報VToolStripMenuItem.Name = "バージョン情報VToolStripMenuItem"
        Me.バージョン情報VToolStripMenuItem.Size = New System.Drawing.Size(158, 22)
        Me.バージョン情報VToolStripMenuItem.Text = "バージョン情報(&A)"
        '
        'tmrOpen
        '
        Me.tmrOpen.Interval = 3000
        '
        'tbsUnder1
        '
        Me.tbsUnder1.Name = "tbsUnder1"
        Me.tbsUnder1.Size = New System.Drawing.Size(16, 17)
        Me.tbsUnder1.Text = "..."
        '
        'StatusStrip1
        '
        Me.StatusStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tbsUnder1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 491)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(867, 22)
        Me.StatusStrip1.TabIndex = 7
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'tmrReceive
        '
        Me.tmrReceive.Interval = 1000
        '
        'menuNotify
        '
        Me.menuNotify.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.menuNotify.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.開くOToolStripMenuItem3, Me.終了ToolStripMenuItem})
        Me.menuNotify.Name = "menuNotify"
        Me.menuNotify.Size = New System.Drawing.Size(122, 48)
        '
        '開くOToolStripMenuItem3
        '
        Me.開くOToolStripMenuItem3.Name = "開くOToolStripMenuItem3"
        Me.開くOToolStripMenuItem3.Size = New System.Drawing.Size(121, 22)
        Me.開くOToolStripMenuItem3.Text = "開く(&O)"
        '
        '終了ToolStripMenuItem
        '
        Me.終了ToolStripMenuItem.Name = "終了ToolStripMenuItem"
        Me.終了ToolStripMenuItem.Size = New System.Drawing.Size(121, 22)
        Me.終了ToolStripMenuItem.Text = "終了（&X)"
        '
        'PrintPreviewDialog1
        '
        Me.PrintPreviewDialog1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreviewDialog1.Document = Me.PrintDocument1
        Me.PrintPreviewDialog1.Enabled = True
        Me.PrintPreviewDialog1.Icon = CType(resources.GetObject("PrintPreviewDialog1.Icon"), System.Drawing.Icon)
        Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        Me.PrintPreviewDialog1.ShowIcon = False
        Me.PrintPreviewDialog1.Visible = False
        '
        'PrintDialog1
        '
        Me.PrintDialog1.Document = Me.PrintDocument1
        Me.PrintDialog1.UseEXDialog = True
        '
        'Timer1
        '
        Me.Timer1.Interval = 15000
        '
        'Timer2
        '
        Me.Timer2.Interval = 1000
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(867, 513)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.MenuMain)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "PuffMailer"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.cmsTree.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        CType(Me.dgvMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsList.ResumeLayout(False)
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        Me.SplitContainer3.Panel2.PerformLayout()
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.ResumeLayout(False)
        Me.cmsAttach.ResumeLayout(False)
        CType(Me.picAttach, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.webMain1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnText.ResumeLayout(False)
        Me.MenuMain.ResumeLayout(False)
        Me.MenuMain.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.menuNotify.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
