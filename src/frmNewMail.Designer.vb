<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmNewMail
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNewMail))
        Me.txtAddress = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtSubject = New System.Windows.Forms.TextBox()
        Me.txtMain = New System.Windows.Forms.TextBox()
        Me.cmnText = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.切り取りTToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.コピーCToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.貼り付けPToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.削除DToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.検索SToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmURL = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmMail = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmAddress = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tsbSend = New System.Windows.Forms.ToolStripButton()
        Me.tsbSave = New System.Windows.Forms.ToolStripButton()
        Me.tsbAttach = New System.Windows.Forms.ToolStripButton()
        Me.tsbCharset = New System.Windows.Forms.ToolStripButton()
        Me.tsbHTML = New System.Windows.Forms.ToolStripButton()
        Me.tsbType = New System.Windows.Forms.ToolStripButton()
        Me.tsbTag = New System.Windows.Forms.ToolStripButton()
        Me.tsbPrint = New System.Windows.Forms.ToolStripButton()
        Me.tsbCancel = New System.Windows.Forms.ToolStripButton()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.tslSending = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblCode = New System.Windows.Forms.Label()
        Me.lblMIME = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cmbCode_a = New System.Windows.Forms.ComboBox()
        Me.txtCode_a = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmbMIME_h = New System.Windows.Forms.ComboBox()
        Me.cmbCode_b = New System.Windows.Forms.ComboBox()
        Me.txtCode_b = New System.Windows.Forms.TextBox()
        Me.cmbCode_s = New System.Windows.Forms.ComboBox()
        Me.txtCode_s = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmbMIME_b = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmbCode_h = New System.Windows.Forms.ComboBox()
        Me.txtCode_h = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.btnAttach = New System.Windows.Forms.Button()
        Me.lvwAttach = New System.Windows.Forms.ListView()
        Me.cmsAttach = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.開くOToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.エンコードを指定して開くEToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.プログラムから開くQToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.保存SToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.削除DToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TagTToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolchipToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenFileDialogAttach = New System.Windows.Forms.OpenFileDialog()
        Me.txtCC = New System.Windows.Forms.TextBox()
        Me.txtBCC = New System.Windows.Forms.TextBox()
        Me.btnAddress = New System.Windows.Forms.Button()
        Me.btnCC = New System.Windows.Forms.Button()
        Me.btnBcc = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblFrom2 = New System.Windows.Forms.Label()
        Me.lblDatetime = New System.Windows.Forms.Label()
        Me.lblFrom1 = New System.Windows.Forms.Label()
        Me.SaveFileDialogAttach = New System.Windows.Forms.SaveFileDialog()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.webMain1 = New Microsoft.Web.WebView2.WinForms.WebView2()
        Me.cmnText.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.cmsAttach.SuspendLayout()
        CType(Me.webMain1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtAddress
        '
        Me.txtAddress.AccessibleName = "宛先"
        Me.txtAddress.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAddress.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtAddress.Location = New System.Drawing.Point(274, 28)
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtAddress.Size = New System.Drawing.Size(563, 21)
        Me.txtAddress.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(7, 104)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(59, 15)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "件　名："
        '
        'txtSubject
        '
        Me.txtSubject.AccessibleName = "件名"
        Me.txtSubject.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSubject.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtSubject.Location = New System.Drawing.Point(72, 101)
        Me.txtSubject.Name = "txtSubject"
        Me.txtSubject.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtSubject.Size = New System.Drawing.Size(765, 22)
        Me.txtSubject.TabIndex = 3
        '
        'txtMain
        '
        Me.txtMain.AccessibleName = "メール本文"
        Me.txtMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMain.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtMain.ContextMenuStrip = Me.cmnText
        Me.txtMain.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtMain.Location = New System.Drawing.Point(15, 209)
        Me.txtMain.Multiline = True
        Me.txtMain.Name = "txtMain"
        Me.txtMain.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtMain.Size = New System.Drawing.Size(817, 271)
        Me.txtMain.TabIndex = 4
        '
        'cmnText
        '
        Me.cmnText.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.cmnText.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.切り取りTToolStripMenuItem, Me.コピーCToolStripMenuItem, Me.貼り付けPToolStripMenuItem, Me.削除DToolStripMenuItem1, Me.ToolStripSeparator1, Me.検索SToolStripMenuItem, Me.tsmURL, Me.tsmMail, Me.tsmAddress})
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
        '削除DToolStripMenuItem1
        '
        Me.削除DToolStripMenuItem1.Name = "削除DToolStripMenuItem1"
        Me.削除DToolStripMenuItem1.Size = New System.Drawing.Size(170, 22)
        Me.削除DToolStripMenuItem1.Text = "削除(&D)"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(167, 6)
        '
        '検索SToolStripMenuItem
        '
        Me.検索SToolStripMenuItem.Name = "検索SToolStripMenuItem"
        Me.検索SToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.検索SToolStripMenuItem.Text = "検索(&S)"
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
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbSend, Me.tsbSave, Me.tsbAttach, Me.tsbCharset, Me.tsbHTML, Me.tsbType, Me.tsbTag, Me.tsbPrint, Me.tsbCancel})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(844, 27)
        Me.ToolStrip1.TabIndex = 6
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tsbSend
        '
        Me.tsbSend.AccessibleName = "送信"
        Me.tsbSend.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSend.Image = CType(resources.GetObject("tsbSend.Image"), System.Drawing.Image)
        Me.tsbSend.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSend.Name = "tsbSend"
        Me.tsbSend.Size = New System.Drawing.Size(24, 24)
        Me.tsbSend.Text = "送信"
        '
        'tsbSave
        '
        Me.tsbSave.AccessibleName = "保存"
        Me.tsbSave.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSave.Image = CType(resources.GetObject("tsbSave.Image"), System.Drawing.Image)
        Me.tsbSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSave.Name = "tsbSave"
        Me.tsbSave.Size = New System.Drawing.Size(24, 24)
        Me.tsbSave.Text = "保存"
        '
        'tsbAttach
        '
        Me.tsbAttach.AccessibleName = "添付ファイル追加"
        Me.tsbAttach.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbAttach.Image = CType(resources.GetObject("tsbAttach.Image"), System.Drawing.Image)
        Me.tsbAttach.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbAttach.Name = "tsbAttach"
        Me.tsbAttach.Size = New System.Drawing.Size(24, 24)
        Me.tsbAttach.Text = "添付ファイル"
        '
        'tsbCharset
        '
        Me.tsbCharset.AccessibleName = "文字コード・MIME指定"
        Me.tsbCharset.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbCharset.Image = CType(resources.GetObject("tsbCharset.Image"), System.Drawing.Image)
        Me.tsbCharset.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbCharset.Name = "tsbCharset"
        Me.tsbCharset.Size = New System.Drawing.Size(24, 24)
        Me.tsbCharset.Text = "文字コード・MIME指定"
        '
        'tsbHTML
        '
        Me.tsbHTML.AccessibleName = "HTML表示切替"
        Me.tsbHTML.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbHTML.Image = CType(resources.GetObject("tsbHTML.Image"), System.Drawing.Image)
        Me.tsbHTML.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbHTML.Name = "tsbHTML"
        Me.tsbHTML.Size = New System.Drawing.Size(24, 24)
        Me.tsbHTML.Text = "HTML表示"
        '
        'tsbType
        '
        Me.tsbType.AccessibleName = "テキストメール・HTMLメール切り替え"
        Me.tsbType.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbType.Image = Global.PuffMailer.My.Resources.Resources.text
        Me.tsbType.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbType.Name = "tsbType"
        Me.tsbType.Size = New System.Drawing.Size(24, 24)
        Me.tsbType.Text = "HTMLメール作成に切り替え"
        '
        'tsbTag
        '
        Me.tsbTag.AccessibleName = "タグ入力補助"
        Me.tsbTag.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbTag.Image = CType(resources.GetObject("tsbTag.Image"), System.Drawing.Image)
        Me.tsbTag.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbTag.Name = "tsbTag"
        Me.tsbTag.Size = New System.Drawing.Size(24, 24)
        Me.tsbTag.Text = "タグ入力補助"
        '
        'tsbPrint
        '
        Me.tsbPrint.AccessibleName = "印刷"
        Me.tsbPrint.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPrint.Image = CType(resources.GetObject("tsbPrint.Image"), System.Drawing.Image)
        Me.tsbPrint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPrint.Name = "tsbPrint"
        Me.tsbPrint.Size = New System.Drawing.Size(24, 24)
        Me.tsbPrint.Text = "印刷"
        '
        'tsbCancel
        '
        Me.tsbCancel.AccessibleName = "閉じる"
        Me.tsbCancel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbCancel.Image = CType(resources.GetObject("tsbCancel.Image"), System.Drawing.Image)
        Me.tsbCancel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbCancel.Name = "tsbCancel"
        Me.tsbCancel.Size = New System.Drawing.Size(24, 24)
        Me.tsbCancel.Text = "閉じる"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tslSending})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 542)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(844, 22)
        Me.StatusStrip1.TabIndex = 7
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'tslSending
        '
        Me.tslSending.Name = "tslSending"
        Me.tslSending.Size = New System.Drawing.Size(16, 17)
        Me.tslSending.Text = "..."
        '
        'lblCode
        '
        Me.lblCode.AutoSize = True
        Me.lblCode.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblCode.Location = New System.Drawing.Point(6, 7)
        Me.lblCode.Name = "lblCode"
        Me.lblCode.Size = New System.Drawing.Size(64, 12)
        Me.lblCode.TabIndex = 8
        Me.lblCode.Text = "文字コード:"
        '
        'lblMIME
        '
        Me.lblMIME.AutoSize = True
        Me.lblMIME.Location = New System.Drawing.Point(84, 31)
        Me.lblMIME.Name = "lblMIME"
        Me.lblMIME.Size = New System.Drawing.Size(32, 12)
        Me.lblMIME.TabIndex = 11
        Me.lblMIME.Text = "ボディ"
        '
        'Panel1
        '
        Me.Panel1.AccessibleName = "オプション"
        Me.Panel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.cmbCode_a)
        Me.Panel1.Controls.Add(Me.txtCode_a)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.cmbMIME_h)
        Me.Panel1.Controls.Add(Me.cmbCode_b)
        Me.Panel1.Controls.Add(Me.txtCode_b)
        Me.Panel1.Controls.Add(Me.cmbCode_s)
        Me.Panel1.Controls.Add(Me.txtCode_s)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.cmbMIME_b)
        Me.Panel1.Controls.Add(Me.lblMIME)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.cmbCode_h)
        Me.Panel1.Controls.Add(Me.lblCode)
        Me.Panel1.Controls.Add(Me.txtCode_h)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Location = New System.Drawing.Point(16, 486)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(817, 53)
        Me.Panel1.TabIndex = 14
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(328, 31)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(41, 12)
        Me.Label8.TabIndex = 29
        Me.Label8.Text = "添付名"
        '
        'cmbCode_a
        '
        Me.cmbCode_a.AccessibleName = "添付名文字コード選択"
        Me.cmbCode_a.FormattingEnabled = True
        Me.cmbCode_a.Items.AddRange(New Object() {"ISO-2022-JP", "UTF-8", "Shift_JIS", "その他"})
        Me.cmbCode_a.Location = New System.Drawing.Point(391, 28)
        Me.cmbCode_a.Name = "cmbCode_a"
        Me.cmbCode_a.Size = New System.Drawing.Size(98, 20)
        Me.cmbCode_a.TabIndex = 27
        Me.cmbCode_a.TabStop = False
        '
        'txtCode_a
        '
        Me.txtCode_a.AccessibleName = "添付名文字コードその他入力"
        Me.txtCode_a.Enabled = False
        Me.txtCode_a.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtCode_a.Location = New System.Drawing.Point(495, 29)
        Me.txtCode_a.Name = "txtCode_a"
        Me.txtCode_a.Size = New System.Drawing.Size(92, 19)
        Me.txtCode_a.TabIndex = 28
        Me.txtCode_a.TabStop = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(649, 31)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(32, 12)
        Me.Label7.TabIndex = 26
        Me.Label7.Text = "ボディ"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(649, 11)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(31, 12)
        Me.Label6.TabIndex = 25
        Me.Label6.Text = "ヘッダ"
        '
        'cmbMIME_h
        '
        Me.cmbMIME_h.AccessibleName = "MIMEヘッダ文字コード選択"
        Me.cmbMIME_h.FormattingEnabled = True
        Me.cmbMIME_h.Items.AddRange(New Object() {"Base64", "Quoted-Printable"})
        Me.cmbMIME_h.Location = New System.Drawing.Point(697, 5)
        Me.cmbMIME_h.Name = "cmbMIME_h"
        Me.cmbMIME_h.Size = New System.Drawing.Size(115, 20)
        Me.cmbMIME_h.TabIndex = 20
        Me.cmbMIME_h.TabStop = False
        '
        'cmbCode_b
        '
        Me.cmbCode_b.AccessibleName = "ボディ文字コード選択"
        Me.cmbCode_b.FormattingEnabled = True
        Me.cmbCode_b.Items.AddRange(New Object() {"ISO-2022-JP", "UTF-8", "Shift_JIS", "その他"})
        Me.cmbCode_b.Location = New System.Drawing.Point(121, 27)
        Me.cmbCode_b.Name = "cmbCode_b"
        Me.cmbCode_b.Size = New System.Drawing.Size(98, 20)
        Me.cmbCode_b.TabIndex = 14
        Me.cmbCode_b.TabStop = False
        '
        'txtCode_b
        '
        Me.txtCode_b.AccessibleName = "ボディ文字コードそのオタ入力"
        Me.txtCode_b.Enabled = False
        Me.txtCode_b.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtCode_b.Location = New System.Drawing.Point(225, 28)
        Me.txtCode_b.Name = "txtCode_b"
        Me.txtCode_b.Size = New System.Drawing.Size(92, 19)
        Me.txtCode_b.TabIndex = 15
        Me.txtCode_b.TabStop = False
        '
        'cmbCode_s
        '
        Me.cmbCode_s.AccessibleName = "サブジェクト文字コード選択"
        Me.cmbCode_s.FormattingEnabled = True
        Me.cmbCode_s.Items.AddRange(New Object() {"ISO-2022-JP", "UTF-8", "Shift_JIS", "その他"})
        Me.cmbCode_s.Location = New System.Drawing.Point(391, 5)
        Me.cmbCode_s.Name = "cmbCode_s"
        Me.cmbCode_s.Size = New System.Drawing.Size(98, 20)
        Me.cmbCode_s.TabIndex = 12
        Me.cmbCode_s.TabStop = False
        '
        'txtCode_s
        '
        Me.txtCode_s.AccessibleName = "サブジェクト文字コードその他入力"
        Me.txtCode_s.Enabled = False
        Me.txtCode_s.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtCode_s.Location = New System.Drawing.Point(495, 6)
        Me.txtCode_s.Name = "txtCode_s"
        Me.txtCode_s.Size = New System.Drawing.Size(92, 19)
        Me.txtCode_s.TabIndex = 13
        Me.txtCode_s.TabStop = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(603, 11)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(40, 12)
        Me.Label4.TabIndex = 18
        Me.Label4.Text = "MIME:"
        '
        'cmbMIME_b
        '
        Me.cmbMIME_b.AccessibleName = "MIMEボディ文字コード選択"
        Me.cmbMIME_b.FormattingEnabled = True
        Me.cmbMIME_b.Items.AddRange(New Object() {"Base64", "Quoted-Printable", "7bit", "8bit"})
        Me.cmbMIME_b.Location = New System.Drawing.Point(697, 28)
        Me.cmbMIME_b.Name = "cmbMIME_b"
        Me.cmbMIME_b.Size = New System.Drawing.Size(115, 20)
        Me.cmbMIME_b.TabIndex = 21
        Me.cmbMIME_b.TabStop = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(328, 11)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(57, 12)
        Me.Label5.TabIndex = 19
        Me.Label5.Text = "サブジェクト"
        '
        'cmbCode_h
        '
        Me.cmbCode_h.AccessibleName = "ヘッダ文字コード選択"
        Me.cmbCode_h.FormattingEnabled = True
        Me.cmbCode_h.Items.AddRange(New Object() {"ISO-2022-JP", "UTF-8", "Shift_JIS", "その他"})
        Me.cmbCode_h.Location = New System.Drawing.Point(121, 4)
        Me.cmbCode_h.Name = "cmbCode_h"
        Me.cmbCode_h.Size = New System.Drawing.Size(98, 20)
        Me.cmbCode_h.TabIndex = 10
        Me.cmbCode_h.TabStop = False
        '
        'txtCode_h
        '
        Me.txtCode_h.AccessibleName = "ヘッダ文字コードその他入力"
        Me.txtCode_h.Enabled = False
        Me.txtCode_h.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtCode_h.Location = New System.Drawing.Point(225, 5)
        Me.txtCode_h.Name = "txtCode_h"
        Me.txtCode_h.Size = New System.Drawing.Size(92, 19)
        Me.txtCode_h.TabIndex = 11
        Me.txtCode_h.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(85, 11)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(31, 12)
        Me.Label3.TabIndex = 16
        Me.Label3.Text = "ヘッダ"
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.btnClear)
        Me.Panel2.Controls.Add(Me.btnAttach)
        Me.Panel2.Controls.Add(Me.lvwAttach)
        Me.Panel2.Location = New System.Drawing.Point(12, 132)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(817, 71)
        Me.Panel2.TabIndex = 15
        '
        'btnClear
        '
        Me.btnClear.AccessibleName = "添付ファイルクリア"
        Me.btnClear.Location = New System.Drawing.Point(3, 46)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(55, 19)
        Me.btnClear.TabIndex = 9
        Me.btnClear.TabStop = False
        Me.btnClear.Text = "クリア(&C)"
        Me.btnClear.UseVisualStyleBackColor = True
        '
        'btnAttach
        '
        Me.btnAttach.AccessibleName = "添付ファイル追加"
        Me.btnAttach.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAttach.Image = CType(resources.GetObject("btnAttach.Image"), System.Drawing.Image)
        Me.btnAttach.Location = New System.Drawing.Point(3, 5)
        Me.btnAttach.Name = "btnAttach"
        Me.btnAttach.Size = New System.Drawing.Size(55, 35)
        Me.btnAttach.TabIndex = 8
        Me.btnAttach.TabStop = False
        Me.btnAttach.UseVisualStyleBackColor = True
        '
        'lvwAttach
        '
        Me.lvwAttach.AccessibleName = "添付ファイル一覧"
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
        Me.lvwAttach.Location = New System.Drawing.Point(64, 2)
        Me.lvwAttach.Name = "lvwAttach"
        Me.lvwAttach.Size = New System.Drawing.Size(752, 62)
        Me.lvwAttach.TabIndex = 4
        Me.lvwAttach.UseCompatibleStateImageBehavior = False
        Me.lvwAttach.View = System.Windows.Forms.View.SmallIcon
        '
        'cmsAttach
        '
        Me.cmsAttach.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.cmsAttach.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.開くOToolStripMenuItem, Me.エンコードを指定して開くEToolStripMenuItem, Me.プログラムから開くQToolStripMenuItem, Me.保存SToolStripMenuItem, Me.削除DToolStripMenuItem, Me.TagTToolStripMenuItem, Me.ToolchipToolStripMenuItem})
        Me.cmsAttach.Name = "cmsAttach"
        Me.cmsAttach.Size = New System.Drawing.Size(200, 158)
        '
        '開くOToolStripMenuItem
        '
        Me.開くOToolStripMenuItem.Name = "開くOToolStripMenuItem"
        Me.開くOToolStripMenuItem.Size = New System.Drawing.Size(199, 22)
        Me.開くOToolStripMenuItem.Text = "開く(&O)"
        '
        'エンコードを指定して開くEToolStripMenuItem
        '
        Me.エンコードを指定して開くEToolStripMenuItem.Name = "エンコードを指定して開くEToolStripMenuItem"
        Me.エンコードを指定して開くEToolStripMenuItem.Size = New System.Drawing.Size(199, 22)
        Me.エンコードを指定して開くEToolStripMenuItem.Text = "エンコードを指定して開く(&E)"
        '
        'プログラムから開くQToolStripMenuItem
        '
        Me.プログラムから開くQToolStripMenuItem.Name = "プログラムから開くQToolStripMenuItem"
        Me.プログラムから開くQToolStripMenuItem.Size = New System.Drawing.Size(199, 22)
        Me.プログラムから開くQToolStripMenuItem.Text = "プログラムから開く(&Q)"
        '
        '保存SToolStripMenuItem
        '
        Me.保存SToolStripMenuItem.Name = "保存SToolStripMenuItem"
        Me.保存SToolStripMenuItem.Size = New System.Drawing.Size(199, 22)
        Me.保存SToolStripMenuItem.Text = "保存(&S)"
        '
        '削除DToolStripMenuItem
        '
        Me.削除DToolStripMenuItem.Name = "削除DToolStripMenuItem"
        Me.削除DToolStripMenuItem.Size = New System.Drawing.Size(199, 22)
        Me.削除DToolStripMenuItem.Text = "削除(&D)"
        '
        'TagTToolStripMenuItem
        '
        Me.TagTToolStripMenuItem.Name = "TagTToolStripMenuItem"
        Me.TagTToolStripMenuItem.Size = New System.Drawing.Size(199, 22)
        Me.TagTToolStripMenuItem.Text = "tag(&T)"
        Me.TagTToolStripMenuItem.Visible = False
        '
        'ToolchipToolStripMenuItem
        '
        Me.ToolchipToolStripMenuItem.Name = "ToolchipToolStripMenuItem"
        Me.ToolchipToolStripMenuItem.Size = New System.Drawing.Size(199, 22)
        Me.ToolchipToolStripMenuItem.Text = "ToolTip"
        Me.ToolchipToolStripMenuItem.Visible = False
        '
        'OpenFileDialogAttach
        '
        Me.OpenFileDialogAttach.Multiselect = True
        Me.OpenFileDialogAttach.Title = "添付ファイルの選択"
        '
        'txtCC
        '
        Me.txtCC.AccessibleName = "CC"
        Me.txtCC.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCC.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtCC.Location = New System.Drawing.Point(274, 54)
        Me.txtCC.Name = "txtCC"
        Me.txtCC.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtCC.Size = New System.Drawing.Size(563, 19)
        Me.txtCC.TabIndex = 1
        '
        'txtBCC
        '
        Me.txtBCC.AccessibleName = "BCC"
        Me.txtBCC.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBCC.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtBCC.Location = New System.Drawing.Point(274, 76)
        Me.txtBCC.Name = "txtBCC"
        Me.txtBCC.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtBCC.Size = New System.Drawing.Size(563, 19)
        Me.txtBCC.TabIndex = 2
        '
        'btnAddress
        '
        Me.btnAddress.AccessibleName = "宛先追加"
        Me.btnAddress.Location = New System.Drawing.Point(213, 28)
        Me.btnAddress.Name = "btnAddress"
        Me.btnAddress.Size = New System.Drawing.Size(55, 20)
        Me.btnAddress.TabIndex = 1
        Me.btnAddress.TabStop = False
        Me.btnAddress.Text = "宛先(&A)"
        Me.btnAddress.UseVisualStyleBackColor = True
        '
        'btnCC
        '
        Me.btnCC.AccessibleName = "CC追加"
        Me.btnCC.Location = New System.Drawing.Point(213, 54)
        Me.btnCC.Name = "btnCC"
        Me.btnCC.Size = New System.Drawing.Size(55, 20)
        Me.btnCC.TabIndex = 3
        Me.btnCC.TabStop = False
        Me.btnCC.Text = "CC(&C)"
        Me.btnCC.UseVisualStyleBackColor = True
        '
        'btnBcc
        '
        Me.btnBcc.AccessibleName = "BCC追加"
        Me.btnBcc.Location = New System.Drawing.Point(213, 75)
        Me.btnBcc.Name = "btnBcc"
        Me.btnBcc.Size = New System.Drawing.Size(55, 20)
        Me.btnBcc.TabIndex = 5
        Me.btnBcc.TabStop = False
        Me.btnBcc.Text = "BCC(&B)"
        Me.btnBcc.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(8, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(51, 12)
        Me.Label1.TabIndex = 23
        Me.Label1.Text = "差出人："
        '
        'lblFrom2
        '
        Me.lblFrom2.AccessibleName = "From"
        Me.lblFrom2.Location = New System.Drawing.Point(8, 51)
        Me.lblFrom2.Name = "lblFrom2"
        Me.lblFrom2.Size = New System.Drawing.Size(199, 25)
        Me.lblFrom2.TabIndex = 24
        Me.lblFrom2.Text = "@"
        '
        'lblDatetime
        '
        Me.lblDatetime.AutoSize = True
        Me.lblDatetime.Location = New System.Drawing.Point(10, 85)
        Me.lblDatetime.Name = "lblDatetime"
        Me.lblDatetime.Size = New System.Drawing.Size(11, 12)
        Me.lblDatetime.TabIndex = 25
        Me.lblDatetime.Text = "/"
        '
        'lblFrom1
        '
        Me.lblFrom1.AccessibleName = "差出人"
        Me.lblFrom1.Location = New System.Drawing.Point(58, 27)
        Me.lblFrom1.Name = "lblFrom1"
        Me.lblFrom1.Size = New System.Drawing.Size(157, 24)
        Me.lblFrom1.TabIndex = 26
        Me.lblFrom1.Text = "@"
        '
        'PrintDialog1
        '
        Me.PrintDialog1.Document = Me.PrintDocument1
        Me.PrintDialog1.UseEXDialog = True
        '
        'webMain1
        '
        Me.webMain1.AllowExternalDrop = True
        Me.webMain1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.webMain1.CreationProperties = Nothing
        Me.webMain1.DefaultBackgroundColor = System.Drawing.Color.White
        Me.webMain1.Location = New System.Drawing.Point(15, 209)
        Me.webMain1.Margin = New System.Windows.Forms.Padding(2)
        Me.webMain1.Name = "webMain1"
        Me.webMain1.Size = New System.Drawing.Size(814, 272)
        Me.webMain1.TabIndex = 27
        Me.webMain1.ZoomFactor = 1.0R
        '
        'frmNewMail
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(844, 564)
        Me.Controls.Add(Me.lblDatetime)
        Me.Controls.Add(Me.lblFrom2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnBcc)
        Me.Controls.Add(Me.btnCC)
        Me.Controls.Add(Me.btnAddress)
        Me.Controls.Add(Me.txtBCC)
        Me.Controls.Add(Me.txtCC)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.txtMain)
        Me.Controls.Add(Me.txtSubject)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtAddress)
        Me.Controls.Add(Me.lblFrom1)
        Me.Controls.Add(Me.webMain1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmNewMail"
        Me.Text = "メール作成"
        Me.cmnText.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.cmsAttach.ResumeLayout(False)
        CType(Me.webMain1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents txtAddress As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents txtSubject As TextBox
    Friend WithEvents txtMain As TextBox
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents tsbSend As ToolStripButton
    Friend WithEvents tsbCancel As ToolStripButton
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents tslSending As ToolStripStatusLabel
    Friend WithEvents lblCode As Label
    Friend WithEvents lblMIME As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents cmbCode_h As ComboBox
    Friend WithEvents cmbMIME_b As ComboBox
    Friend WithEvents Panel2 As Panel
    Friend WithEvents lvwAttach As ListView
    Friend WithEvents btnAttach As Button
    Friend WithEvents OpenFileDialogAttach As OpenFileDialog
    Friend WithEvents btnClear As Button
    Friend WithEvents cmsAttach As ContextMenuStrip
    Friend WithEvents 削除DToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 開くOToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents txtCC As TextBox
    Friend WithEvents txtBCC As TextBox
    Friend WithEvents btnAddress As Button
    Friend WithEvents btnCC As Button
    Friend WithEvents btnBcc As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents lblFrom2 As Label
    Friend WithEvents lblDatetime As Label
    Friend WithEvents lblFrom1 As Label
    Friend WithEvents tsbSave As ToolStripButton
    Friend WithEvents Label5 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents txtCode_h As TextBox
    Friend WithEvents cmbCode_b As ComboBox
    Friend WithEvents txtCode_b As TextBox
    Friend WithEvents cmbCode_s As ComboBox
    Friend WithEvents txtCode_s As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents cmbMIME_h As ComboBox
    Friend WithEvents tsbAttach As ToolStripButton
    Friend WithEvents tsbCharset As ToolStripButton
    Friend WithEvents tsbHTML As ToolStripButton
    Friend WithEvents tsbTag As ToolStripButton
    Friend WithEvents tsbType As ToolStripButton
    Friend WithEvents tsbPrint As ToolStripButton
    Friend WithEvents プログラムから開くQToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 保存SToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SaveFileDialogAttach As SaveFileDialog
    Friend WithEvents エンコードを指定して開くEToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents cmnText As ContextMenuStrip
    Friend WithEvents 検索SToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 切り取りTToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents コピーCToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 貼り付けPToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 削除DToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents tsmURL As ToolStripMenuItem
    Friend WithEvents TagTToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolchipToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PrintDialog1 As PrintDialog
    Friend WithEvents PrintDocument1 As Printing.PrintDocument
    Friend WithEvents tsmMail As ToolStripMenuItem
    Friend WithEvents tsmAddress As ToolStripMenuItem
    Friend WithEvents Label8 As Label
    Friend WithEvents cmbCode_a As ComboBox
    Friend WithEvents txtCode_a As TextBox
    Friend WithEvents webMain1 As Microsoft.Web.WebView2.WinForms.WebView2
End Class
