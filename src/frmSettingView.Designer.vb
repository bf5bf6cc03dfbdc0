<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSettingView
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSettingView))
        Me.rdoPreview1 = New System.Windows.Forms.RadioButton()
        Me.rdoPreview0 = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.grpPreview = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.rdoAttach1 = New System.Windows.Forms.RadioButton()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.rdoAttach0 = New System.Windows.Forms.RadioButton()
        Me.grpAttach = New System.Windows.Forms.GroupBox()
        Me.rdoStatus0 = New System.Windows.Forms.RadioButton()
        Me.rdoStatus1 = New System.Windows.Forms.RadioButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rdoQuick0 = New System.Windows.Forms.RadioButton()
        Me.rdoQuick1 = New System.Windows.Forms.RadioButton()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.grpOpenHTML = New System.Windows.Forms.GroupBox()
        Me.rdoHTML0 = New System.Windows.Forms.RadioButton()
        Me.rdoHTML1 = New System.Windows.Forms.RadioButton()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.grpOpenAttach = New System.Windows.Forms.GroupBox()
        Me.rdoOAttach0 = New System.Windows.Forms.RadioButton()
        Me.rdoOAttach1 = New System.Windows.Forms.RadioButton()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.rdoRow2 = New System.Windows.Forms.RadioButton()
        Me.rdoRow0 = New System.Windows.Forms.RadioButton()
        Me.rdoRow1 = New System.Windows.Forms.RadioButton()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.grpList = New System.Windows.Forms.GroupBox()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.rdoAttachL0 = New System.Windows.Forms.RadioButton()
        Me.rdoAttachL1 = New System.Windows.Forms.RadioButton()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.rdoUID0 = New System.Windows.Forms.RadioButton()
        Me.rdoUID1 = New System.Windows.Forms.RadioButton()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.rdoMID0 = New System.Windows.Forms.RadioButton()
        Me.rdoMID1 = New System.Windows.Forms.RadioButton()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.rdoFile0 = New System.Windows.Forms.RadioButton()
        Me.rdoFile1 = New System.Windows.Forms.RadioButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.chkBalloon = New System.Windows.Forms.CheckBox()
        Me.rdoMinimize0 = New System.Windows.Forms.RadioButton()
        Me.rdoMinimize1 = New System.Windows.Forms.RadioButton()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.rdoBrowser0 = New System.Windows.Forms.RadioButton()
        Me.rdoBrowser1 = New System.Windows.Forms.RadioButton()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.txtFolderTrash = New System.Windows.Forms.TextBox()
        Me.txtFolderSave = New System.Windows.Forms.TextBox()
        Me.txtFolderSend = New System.Windows.Forms.TextBox()
        Me.txtFolderReceive = New System.Windows.Forms.TextBox()
        Me.grpPreview.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.grpAttach.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.grpOpenHTML.SuspendLayout()
        Me.grpOpenAttach.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.grpList.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.SuspendLayout()
        '
        'rdoPreview1
        '
        Me.rdoPreview1.AutoSize = True
        Me.rdoPreview1.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoPreview1.Location = New System.Drawing.Point(118, 8)
        Me.rdoPreview1.Name = "rdoPreview1"
        Me.rdoPreview1.Size = New System.Drawing.Size(79, 19)
        Me.rdoPreview1.TabIndex = 9
        Me.rdoPreview1.TabStop = True
        Me.rdoPreview1.Text = "表示する"
        Me.rdoPreview1.UseVisualStyleBackColor = True
        '
        'rdoPreview0
        '
        Me.rdoPreview0.AutoSize = True
        Me.rdoPreview0.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoPreview0.Location = New System.Drawing.Point(216, 8)
        Me.rdoPreview0.Name = "rdoPreview0"
        Me.rdoPreview0.Size = New System.Drawing.Size(91, 19)
        Me.rdoPreview0.TabIndex = 10
        Me.rdoPreview0.TabStop = True
        Me.rdoPreview0.Text = "表示しない"
        Me.rdoPreview0.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(70, 15)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "プレビュー："
        '
        'grpPreview
        '
        Me.grpPreview.AccessibleName = "プレビュー"
        Me.grpPreview.Controls.Add(Me.GroupBox2)
        Me.grpPreview.Controls.Add(Me.rdoPreview1)
        Me.grpPreview.Controls.Add(Me.Label1)
        Me.grpPreview.Controls.Add(Me.rdoPreview0)
        Me.grpPreview.Location = New System.Drawing.Point(22, 196)
        Me.grpPreview.Name = "grpPreview"
        Me.grpPreview.Size = New System.Drawing.Size(351, 79)
        Me.grpPreview.TabIndex = 9
        Me.grpPreview.TabStop = False
        '
        'GroupBox2
        '
        Me.GroupBox2.AccessibleName = "添付ファイル"
        Me.GroupBox2.Controls.Add(Me.rdoAttach1)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.rdoAttach0)
        Me.GroupBox2.Location = New System.Drawing.Point(20, 33)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(316, 37)
        Me.GroupBox2.TabIndex = 11
        Me.GroupBox2.TabStop = False
        '
        'rdoAttach1
        '
        Me.rdoAttach1.AutoSize = True
        Me.rdoAttach1.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoAttach1.Location = New System.Drawing.Point(118, 8)
        Me.rdoAttach1.Name = "rdoAttach1"
        Me.rdoAttach1.Size = New System.Drawing.Size(79, 19)
        Me.rdoAttach1.TabIndex = 11
        Me.rdoAttach1.TabStop = True
        Me.rdoAttach1.Text = "表示する"
        Me.rdoAttach1.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.Location = New System.Drawing.Point(6, 10)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(87, 15)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "添付ファイル："
        '
        'rdoAttach0
        '
        Me.rdoAttach0.AutoSize = True
        Me.rdoAttach0.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoAttach0.Location = New System.Drawing.Point(216, 8)
        Me.rdoAttach0.Name = "rdoAttach0"
        Me.rdoAttach0.Size = New System.Drawing.Size(91, 19)
        Me.rdoAttach0.TabIndex = 12
        Me.rdoAttach0.TabStop = True
        Me.rdoAttach0.Text = "表示しない"
        Me.rdoAttach0.UseVisualStyleBackColor = True
        '
        'grpAttach
        '
        Me.grpAttach.AccessibleName = "ステータスバー"
        Me.grpAttach.Controls.Add(Me.rdoStatus0)
        Me.grpAttach.Controls.Add(Me.rdoStatus1)
        Me.grpAttach.Controls.Add(Me.Label2)
        Me.grpAttach.Location = New System.Drawing.Point(397, 64)
        Me.grpAttach.Name = "grpAttach"
        Me.grpAttach.Size = New System.Drawing.Size(351, 34)
        Me.grpAttach.TabIndex = 19
        Me.grpAttach.TabStop = False
        '
        'rdoStatus0
        '
        Me.rdoStatus0.AutoSize = True
        Me.rdoStatus0.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoStatus0.Location = New System.Drawing.Point(216, 11)
        Me.rdoStatus0.Name = "rdoStatus0"
        Me.rdoStatus0.Size = New System.Drawing.Size(91, 19)
        Me.rdoStatus0.TabIndex = 20
        Me.rdoStatus0.TabStop = True
        Me.rdoStatus0.Text = "表示しない"
        Me.rdoStatus0.UseVisualStyleBackColor = True
        '
        'rdoStatus1
        '
        Me.rdoStatus1.AutoSize = True
        Me.rdoStatus1.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoStatus1.Location = New System.Drawing.Point(118, 11)
        Me.rdoStatus1.Name = "rdoStatus1"
        Me.rdoStatus1.Size = New System.Drawing.Size(79, 19)
        Me.rdoStatus1.TabIndex = 19
        Me.rdoStatus1.TabStop = True
        Me.rdoStatus1.Text = "表示する"
        Me.rdoStatus1.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(6, 13)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(95, 15)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "ステータスバー："
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(531, 370)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(113, 39)
        Me.btnOK.TabIndex = 50
        Me.btnOK.Text = "OK(&O)"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(673, 370)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(113, 39)
        Me.btnCancel.TabIndex = 51
        Me.btnCancel.Text = "キャンセル(&C)"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.AccessibleName = "ツールバー"
        Me.GroupBox1.Controls.Add(Me.rdoQuick0)
        Me.GroupBox1.Controls.Add(Me.rdoQuick1)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Location = New System.Drawing.Point(397, 24)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(350, 34)
        Me.GroupBox1.TabIndex = 17
        Me.GroupBox1.TabStop = False
        '
        'rdoQuick0
        '
        Me.rdoQuick0.AutoSize = True
        Me.rdoQuick0.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoQuick0.Location = New System.Drawing.Point(216, 11)
        Me.rdoQuick0.Name = "rdoQuick0"
        Me.rdoQuick0.Size = New System.Drawing.Size(91, 19)
        Me.rdoQuick0.TabIndex = 18
        Me.rdoQuick0.TabStop = True
        Me.rdoQuick0.Text = "表示しない"
        Me.rdoQuick0.UseVisualStyleBackColor = True
        '
        'rdoQuick1
        '
        Me.rdoQuick1.AutoSize = True
        Me.rdoQuick1.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoQuick1.Location = New System.Drawing.Point(117, 11)
        Me.rdoQuick1.Name = "rdoQuick1"
        Me.rdoQuick1.Size = New System.Drawing.Size(79, 19)
        Me.rdoQuick1.TabIndex = 17
        Me.rdoQuick1.TabStop = True
        Me.rdoQuick1.Text = "表示する"
        Me.rdoQuick1.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(6, 13)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(75, 15)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "ツールバー："
        '
        'grpOpenHTML
        '
        Me.grpOpenHTML.AccessibleName = "HTMLメールを開く際の警告"
        Me.grpOpenHTML.Controls.Add(Me.rdoHTML0)
        Me.grpOpenHTML.Controls.Add(Me.rdoHTML1)
        Me.grpOpenHTML.Controls.Add(Me.Label6)
        Me.grpOpenHTML.Location = New System.Drawing.Point(397, 104)
        Me.grpOpenHTML.Name = "grpOpenHTML"
        Me.grpOpenHTML.Size = New System.Drawing.Size(403, 34)
        Me.grpOpenHTML.TabIndex = 21
        Me.grpOpenHTML.TabStop = False
        '
        'rdoHTML0
        '
        Me.rdoHTML0.AutoSize = True
        Me.rdoHTML0.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoHTML0.Location = New System.Drawing.Point(295, 11)
        Me.rdoHTML0.Name = "rdoHTML0"
        Me.rdoHTML0.Size = New System.Drawing.Size(91, 19)
        Me.rdoHTML0.TabIndex = 22
        Me.rdoHTML0.TabStop = True
        Me.rdoHTML0.Text = "表示しない"
        Me.rdoHTML0.UseVisualStyleBackColor = True
        '
        'rdoHTML1
        '
        Me.rdoHTML1.AutoSize = True
        Me.rdoHTML1.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoHTML1.Location = New System.Drawing.Point(196, 11)
        Me.rdoHTML1.Name = "rdoHTML1"
        Me.rdoHTML1.Size = New System.Drawing.Size(79, 19)
        Me.rdoHTML1.TabIndex = 21
        Me.rdoHTML1.TabStop = True
        Me.rdoHTML1.Text = "表示する"
        Me.rdoHTML1.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.Location = New System.Drawing.Point(6, 13)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(178, 15)
        Me.Label6.TabIndex = 3
        Me.Label6.Text = "HTMLメールを開く際の警告："
        '
        'grpOpenAttach
        '
        Me.grpOpenAttach.AccessibleName = "添付ファイルを開く際の警告"
        Me.grpOpenAttach.Controls.Add(Me.rdoOAttach0)
        Me.grpOpenAttach.Controls.Add(Me.rdoOAttach1)
        Me.grpOpenAttach.Controls.Add(Me.Label7)
        Me.grpOpenAttach.Location = New System.Drawing.Point(395, 144)
        Me.grpOpenAttach.Name = "grpOpenAttach"
        Me.grpOpenAttach.Size = New System.Drawing.Size(403, 34)
        Me.grpOpenAttach.TabIndex = 23
        Me.grpOpenAttach.TabStop = False
        '
        'rdoOAttach0
        '
        Me.rdoOAttach0.AutoSize = True
        Me.rdoOAttach0.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoOAttach0.Location = New System.Drawing.Point(297, 11)
        Me.rdoOAttach0.Name = "rdoOAttach0"
        Me.rdoOAttach0.Size = New System.Drawing.Size(91, 19)
        Me.rdoOAttach0.TabIndex = 24
        Me.rdoOAttach0.TabStop = True
        Me.rdoOAttach0.Text = "表示しない"
        Me.rdoOAttach0.UseVisualStyleBackColor = True
        '
        'rdoOAttach1
        '
        Me.rdoOAttach1.AutoSize = True
        Me.rdoOAttach1.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoOAttach1.Location = New System.Drawing.Point(198, 11)
        Me.rdoOAttach1.Name = "rdoOAttach1"
        Me.rdoOAttach1.Size = New System.Drawing.Size(79, 19)
        Me.rdoOAttach1.TabIndex = 23
        Me.rdoOAttach1.TabStop = True
        Me.rdoOAttach1.Text = "表示する"
        Me.rdoOAttach1.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.Location = New System.Drawing.Point(6, 13)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(178, 15)
        Me.Label7.TabIndex = 3
        Me.Label7.Text = "添付ファイルを開く際の警告："
        '
        'GroupBox3
        '
        Me.GroupBox3.AccessibleName = "フォルダー移動時"
        Me.GroupBox3.Controls.Add(Me.rdoRow2)
        Me.GroupBox3.Controls.Add(Me.rdoRow0)
        Me.GroupBox3.Controls.Add(Me.rdoRow1)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Location = New System.Drawing.Point(397, 296)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(403, 64)
        Me.GroupBox3.TabIndex = 30
        Me.GroupBox3.TabStop = False
        '
        'rdoRow2
        '
        Me.rdoRow2.AutoSize = True
        Me.rdoRow2.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoRow2.Location = New System.Drawing.Point(138, 34)
        Me.rdoRow2.Name = "rdoRow2"
        Me.rdoRow2.Size = New System.Drawing.Size(91, 19)
        Me.rdoRow2.TabIndex = 32
        Me.rdoRow2.TabStop = True
        Me.rdoRow2.Text = "選択しない"
        Me.rdoRow2.UseVisualStyleBackColor = True
        '
        'rdoRow0
        '
        Me.rdoRow0.AutoSize = True
        Me.rdoRow0.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoRow0.Location = New System.Drawing.Point(138, 9)
        Me.rdoRow0.Name = "rdoRow0"
        Me.rdoRow0.Size = New System.Drawing.Size(94, 19)
        Me.rdoRow0.TabIndex = 30
        Me.rdoRow0.TabStop = True
        Me.rdoRow0.Text = "最初の行へ"
        Me.rdoRow0.UseVisualStyleBackColor = True
        '
        'rdoRow1
        '
        Me.rdoRow1.AutoSize = True
        Me.rdoRow1.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoRow1.Location = New System.Drawing.Point(252, 9)
        Me.rdoRow1.Name = "rdoRow1"
        Me.rdoRow1.Size = New System.Drawing.Size(94, 19)
        Me.rdoRow1.TabIndex = 31
        Me.rdoRow1.TabStop = True
        Me.rdoRow1.Text = "最後の行へ"
        Me.rdoRow1.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label8.Location = New System.Drawing.Point(6, 13)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(115, 15)
        Me.Label8.TabIndex = 3
        Me.Label8.Text = "フォルダー移動時："
        '
        'grpList
        '
        Me.grpList.Controls.Add(Me.GroupBox7)
        Me.grpList.Controls.Add(Me.GroupBox6)
        Me.grpList.Controls.Add(Me.GroupBox5)
        Me.grpList.Controls.Add(Me.GroupBox4)
        Me.grpList.Location = New System.Drawing.Point(22, 12)
        Me.grpList.Name = "grpList"
        Me.grpList.Size = New System.Drawing.Size(351, 178)
        Me.grpList.TabIndex = 0
        Me.grpList.TabStop = False
        Me.grpList.Text = "メールリスト"
        '
        'GroupBox7
        '
        Me.GroupBox7.AccessibleName = "添付ファイル名"
        Me.GroupBox7.Controls.Add(Me.rdoAttachL0)
        Me.GroupBox7.Controls.Add(Me.rdoAttachL1)
        Me.GroupBox7.Controls.Add(Me.Label11)
        Me.GroupBox7.Location = New System.Drawing.Point(11, 138)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(325, 34)
        Me.GroupBox7.TabIndex = 7
        Me.GroupBox7.TabStop = False
        '
        'rdoAttachL0
        '
        Me.rdoAttachL0.AutoSize = True
        Me.rdoAttachL0.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoAttachL0.Location = New System.Drawing.Point(216, 11)
        Me.rdoAttachL0.Name = "rdoAttachL0"
        Me.rdoAttachL0.Size = New System.Drawing.Size(91, 19)
        Me.rdoAttachL0.TabIndex = 8
        Me.rdoAttachL0.TabStop = True
        Me.rdoAttachL0.Text = "表示しない"
        Me.rdoAttachL0.UseVisualStyleBackColor = True
        '
        'rdoAttachL1
        '
        Me.rdoAttachL1.AutoSize = True
        Me.rdoAttachL1.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoAttachL1.Location = New System.Drawing.Point(117, 11)
        Me.rdoAttachL1.Name = "rdoAttachL1"
        Me.rdoAttachL1.Size = New System.Drawing.Size(79, 19)
        Me.rdoAttachL1.TabIndex = 7
        Me.rdoAttachL1.TabStop = True
        Me.rdoAttachL1.Text = "表示する"
        Me.rdoAttachL1.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label11.Location = New System.Drawing.Point(6, 13)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(102, 15)
        Me.Label11.TabIndex = 3
        Me.Label11.Text = "添付ファイル名："
        '
        'GroupBox6
        '
        Me.GroupBox6.AccessibleName = "UID"
        Me.GroupBox6.Controls.Add(Me.rdoUID0)
        Me.GroupBox6.Controls.Add(Me.rdoUID1)
        Me.GroupBox6.Controls.Add(Me.Label10)
        Me.GroupBox6.Location = New System.Drawing.Point(11, 98)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(325, 34)
        Me.GroupBox6.TabIndex = 5
        Me.GroupBox6.TabStop = False
        '
        'rdoUID0
        '
        Me.rdoUID0.AutoSize = True
        Me.rdoUID0.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoUID0.Location = New System.Drawing.Point(216, 11)
        Me.rdoUID0.Name = "rdoUID0"
        Me.rdoUID0.Size = New System.Drawing.Size(91, 19)
        Me.rdoUID0.TabIndex = 6
        Me.rdoUID0.TabStop = True
        Me.rdoUID0.Text = "表示しない"
        Me.rdoUID0.UseVisualStyleBackColor = True
        '
        'rdoUID1
        '
        Me.rdoUID1.AutoSize = True
        Me.rdoUID1.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoUID1.Location = New System.Drawing.Point(117, 11)
        Me.rdoUID1.Name = "rdoUID1"
        Me.rdoUID1.Size = New System.Drawing.Size(79, 19)
        Me.rdoUID1.TabIndex = 5
        Me.rdoUID1.TabStop = True
        Me.rdoUID1.Text = "表示する"
        Me.rdoUID1.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label10.Location = New System.Drawing.Point(6, 13)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(39, 15)
        Me.Label10.TabIndex = 3
        Me.Label10.Text = "UID："
        '
        'GroupBox5
        '
        Me.GroupBox5.AccessibleName = "Message-ID"
        Me.GroupBox5.Controls.Add(Me.rdoMID0)
        Me.GroupBox5.Controls.Add(Me.rdoMID1)
        Me.GroupBox5.Controls.Add(Me.Label9)
        Me.GroupBox5.Location = New System.Drawing.Point(11, 58)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(325, 34)
        Me.GroupBox5.TabIndex = 3
        Me.GroupBox5.TabStop = False
        '
        'rdoMID0
        '
        Me.rdoMID0.AutoSize = True
        Me.rdoMID0.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoMID0.Location = New System.Drawing.Point(216, 11)
        Me.rdoMID0.Name = "rdoMID0"
        Me.rdoMID0.Size = New System.Drawing.Size(91, 19)
        Me.rdoMID0.TabIndex = 4
        Me.rdoMID0.TabStop = True
        Me.rdoMID0.Text = "表示しない"
        Me.rdoMID0.UseVisualStyleBackColor = True
        '
        'rdoMID1
        '
        Me.rdoMID1.AutoSize = True
        Me.rdoMID1.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoMID1.Location = New System.Drawing.Point(117, 11)
        Me.rdoMID1.Name = "rdoMID1"
        Me.rdoMID1.Size = New System.Drawing.Size(79, 19)
        Me.rdoMID1.TabIndex = 3
        Me.rdoMID1.TabStop = True
        Me.rdoMID1.Text = "表示する"
        Me.rdoMID1.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label9.Location = New System.Drawing.Point(6, 13)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(92, 15)
        Me.Label9.TabIndex = 3
        Me.Label9.Text = "Message-ID："
        '
        'GroupBox4
        '
        Me.GroupBox4.AccessibleName = "ファイル名"
        Me.GroupBox4.Controls.Add(Me.rdoFile0)
        Me.GroupBox4.Controls.Add(Me.rdoFile1)
        Me.GroupBox4.Controls.Add(Me.Label3)
        Me.GroupBox4.Location = New System.Drawing.Point(11, 18)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(325, 34)
        Me.GroupBox4.TabIndex = 1
        Me.GroupBox4.TabStop = False
        '
        'rdoFile0
        '
        Me.rdoFile0.AutoSize = True
        Me.rdoFile0.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoFile0.Location = New System.Drawing.Point(216, 11)
        Me.rdoFile0.Name = "rdoFile0"
        Me.rdoFile0.Size = New System.Drawing.Size(91, 19)
        Me.rdoFile0.TabIndex = 2
        Me.rdoFile0.TabStop = True
        Me.rdoFile0.Text = "表示しない"
        Me.rdoFile0.UseVisualStyleBackColor = True
        '
        'rdoFile1
        '
        Me.rdoFile1.AutoSize = True
        Me.rdoFile1.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoFile1.Location = New System.Drawing.Point(117, 11)
        Me.rdoFile1.Name = "rdoFile1"
        Me.rdoFile1.Size = New System.Drawing.Size(79, 19)
        Me.rdoFile1.TabIndex = 1
        Me.rdoFile1.TabStop = True
        Me.rdoFile1.Text = "表示する"
        Me.rdoFile1.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(6, 13)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(72, 15)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "ファイル名："
        '
        'GroupBox8
        '
        Me.GroupBox8.AccessibleName = "最小化時"
        Me.GroupBox8.Controls.Add(Me.chkBalloon)
        Me.GroupBox8.Controls.Add(Me.rdoMinimize0)
        Me.GroupBox8.Controls.Add(Me.rdoMinimize1)
        Me.GroupBox8.Controls.Add(Me.Label12)
        Me.GroupBox8.Location = New System.Drawing.Point(397, 229)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(403, 61)
        Me.GroupBox8.TabIndex = 27
        Me.GroupBox8.TabStop = False
        '
        'chkBalloon
        '
        Me.chkBalloon.AutoSize = True
        Me.chkBalloon.Location = New System.Drawing.Point(101, 39)
        Me.chkBalloon.Name = "chkBalloon"
        Me.chkBalloon.Size = New System.Drawing.Size(172, 16)
        Me.chkBalloon.TabIndex = 29
        Me.chkBalloon.Text = "バルーンヒント(通知)を表示する"
        Me.chkBalloon.UseVisualStyleBackColor = True
        '
        'rdoMinimize0
        '
        Me.rdoMinimize0.AutoSize = True
        Me.rdoMinimize0.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoMinimize0.Location = New System.Drawing.Point(101, 11)
        Me.rdoMinimize0.Name = "rdoMinimize0"
        Me.rdoMinimize0.Size = New System.Drawing.Size(131, 19)
        Me.rdoMinimize0.TabIndex = 27
        Me.rdoMinimize0.TabStop = True
        Me.rdoMinimize0.Text = "タスクトレイに表示"
        Me.rdoMinimize0.UseVisualStyleBackColor = True
        '
        'rdoMinimize1
        '
        Me.rdoMinimize1.AutoSize = True
        Me.rdoMinimize1.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoMinimize1.Location = New System.Drawing.Point(258, 11)
        Me.rdoMinimize1.Name = "rdoMinimize1"
        Me.rdoMinimize1.Size = New System.Drawing.Size(123, 19)
        Me.rdoMinimize1.TabIndex = 28
        Me.rdoMinimize1.TabStop = True
        Me.rdoMinimize1.Text = "タスクバーに表示"
        Me.rdoMinimize1.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label12.Location = New System.Drawing.Point(6, 13)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(75, 15)
        Me.Label12.TabIndex = 3
        Me.Label12.Text = "最小化時："
        '
        'GroupBox9
        '
        Me.GroupBox9.AccessibleName = "外部サイトを開く際の警告"
        Me.GroupBox9.Controls.Add(Me.rdoBrowser0)
        Me.GroupBox9.Controls.Add(Me.rdoBrowser1)
        Me.GroupBox9.Controls.Add(Me.Label13)
        Me.GroupBox9.Location = New System.Drawing.Point(395, 187)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(403, 34)
        Me.GroupBox9.TabIndex = 25
        Me.GroupBox9.TabStop = False
        '
        'rdoBrowser0
        '
        Me.rdoBrowser0.AutoSize = True
        Me.rdoBrowser0.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoBrowser0.Location = New System.Drawing.Point(297, 11)
        Me.rdoBrowser0.Name = "rdoBrowser0"
        Me.rdoBrowser0.Size = New System.Drawing.Size(91, 19)
        Me.rdoBrowser0.TabIndex = 26
        Me.rdoBrowser0.TabStop = True
        Me.rdoBrowser0.Text = "表示しない"
        Me.rdoBrowser0.UseVisualStyleBackColor = True
        '
        'rdoBrowser1
        '
        Me.rdoBrowser1.AutoSize = True
        Me.rdoBrowser1.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoBrowser1.Location = New System.Drawing.Point(198, 11)
        Me.rdoBrowser1.Name = "rdoBrowser1"
        Me.rdoBrowser1.Size = New System.Drawing.Size(79, 19)
        Me.rdoBrowser1.TabIndex = 25
        Me.rdoBrowser1.TabStop = True
        Me.rdoBrowser1.Text = "表示する"
        Me.rdoBrowser1.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label13.Location = New System.Drawing.Point(6, 13)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(170, 15)
        Me.Label13.TabIndex = 3
        Me.Label13.Text = "外部サイトを開く際の警告："
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label14.Location = New System.Drawing.Point(11, 19)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(115, 15)
        Me.Label14.TabIndex = 4
        Me.Label14.Text = "受信フォルダー名："
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label15.Location = New System.Drawing.Point(11, 44)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(115, 15)
        Me.Label15.TabIndex = 27
        Me.Label15.Text = "送信フォルダー名："
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label16.Location = New System.Drawing.Point(11, 70)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(115, 15)
        Me.Label16.TabIndex = 28
        Me.Label16.Text = "保存フォルダー名："
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label17.Location = New System.Drawing.Point(11, 95)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(125, 15)
        Me.Label17.TabIndex = 29
        Me.Label17.Text = "ごみ箱フォルダー名："
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.txtFolderTrash)
        Me.GroupBox10.Controls.Add(Me.txtFolderSave)
        Me.GroupBox10.Controls.Add(Me.txtFolderSend)
        Me.GroupBox10.Controls.Add(Me.txtFolderReceive)
        Me.GroupBox10.Controls.Add(Me.Label17)
        Me.GroupBox10.Controls.Add(Me.Label16)
        Me.GroupBox10.Controls.Add(Me.Label15)
        Me.GroupBox10.Controls.Add(Me.Label14)
        Me.GroupBox10.Location = New System.Drawing.Point(21, 281)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(351, 128)
        Me.GroupBox10.TabIndex = 13
        Me.GroupBox10.TabStop = False
        '
        'txtFolderTrash
        '
        Me.txtFolderTrash.AccessibleName = "ごみ箱フォルダーめい"
        Me.txtFolderTrash.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtFolderTrash.Location = New System.Drawing.Point(132, 92)
        Me.txtFolderTrash.MaxLength = 20
        Me.txtFolderTrash.Name = "txtFolderTrash"
        Me.txtFolderTrash.Size = New System.Drawing.Size(198, 22)
        Me.txtFolderTrash.TabIndex = 16
        '
        'txtFolderSave
        '
        Me.txtFolderSave.AccessibleName = "保存フォルダーめい"
        Me.txtFolderSave.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtFolderSave.Location = New System.Drawing.Point(132, 67)
        Me.txtFolderSave.MaxLength = 20
        Me.txtFolderSave.Name = "txtFolderSave"
        Me.txtFolderSave.Size = New System.Drawing.Size(198, 22)
        Me.txtFolderSave.TabIndex = 15
        '
        'txtFolderSend
        '
        Me.txtFolderSend.AccessibleName = "送信フォルダーめい"
        Me.txtFolderSend.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtFolderSend.Location = New System.Drawing.Point(132, 41)
        Me.txtFolderSend.MaxLength = 20
        Me.txtFolderSend.Name = "txtFolderSend"
        Me.txtFolderSend.Size = New System.Drawing.Size(198, 22)
        Me.txtFolderSend.TabIndex = 14
        '
        'txtFolderReceive
        '
        Me.txtFolderReceive.AccessibleName = "受信フォルダーめい"
        Me.txtFolderReceive.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtFolderReceive.Location = New System.Drawing.Point(132, 15)
        Me.txtFolderReceive.MaxLength = 20
        Me.txtFolderReceive.Name = "txtFolderReceive"
        Me.txtFolderReceive.Size = New System.Drawing.Size(198, 22)
        Me.txtFolderReceive.TabIndex = 13
        '
        'frmSettingView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(807, 421)
        Me.Controls.Add(Me.GroupBox10)
        Me.Controls.Add(Me.GroupBox9)
        Me.Controls.Add(Me.GroupBox8)
        Me.Controls.Add(Me.grpList)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.grpOpenAttach)
        Me.Controls.Add(Me.grpOpenHTML)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.grpAttach)
        Me.Controls.Add(Me.grpPreview)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSettingView"
        Me.Text = "画面設定"
        Me.grpPreview.ResumeLayout(False)
        Me.grpPreview.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.grpAttach.ResumeLayout(False)
        Me.grpAttach.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.grpOpenHTML.ResumeLayout(False)
        Me.grpOpenHTML.PerformLayout()
        Me.grpOpenAttach.ResumeLayout(False)
        Me.grpOpenAttach.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.grpList.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents rdoPreview1 As System.Windows.Forms.RadioButton
    Friend WithEvents rdoPreview0 As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents grpPreview As System.Windows.Forms.GroupBox
    Friend WithEvents grpAttach As System.Windows.Forms.GroupBox
    Friend WithEvents rdoStatus0 As System.Windows.Forms.RadioButton
    Friend WithEvents rdoStatus1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rdoQuick0 As System.Windows.Forms.RadioButton
    Friend WithEvents rdoQuick1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents rdoAttach1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents rdoAttach0 As System.Windows.Forms.RadioButton
    Friend WithEvents grpOpenHTML As System.Windows.Forms.GroupBox
    Friend WithEvents rdoHTML0 As System.Windows.Forms.RadioButton
    Friend WithEvents rdoHTML1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents grpOpenAttach As System.Windows.Forms.GroupBox
    Friend WithEvents rdoOAttach0 As System.Windows.Forms.RadioButton
    Friend WithEvents rdoOAttach1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents rdoRow0 As System.Windows.Forms.RadioButton
    Friend WithEvents rdoRow1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents grpList As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents rdoFile0 As System.Windows.Forms.RadioButton
    Friend WithEvents rdoFile1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents rdoUID0 As System.Windows.Forms.RadioButton
    Friend WithEvents rdoUID1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents rdoMID0 As System.Windows.Forms.RadioButton
    Friend WithEvents rdoMID1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents rdoAttachL0 As System.Windows.Forms.RadioButton
    Friend WithEvents rdoAttachL1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents rdoMinimize0 As System.Windows.Forms.RadioButton
    Friend WithEvents rdoMinimize1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents rdoBrowser0 As System.Windows.Forms.RadioButton
    Friend WithEvents rdoBrowser1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents txtFolderTrash As System.Windows.Forms.TextBox
    Friend WithEvents txtFolderSave As System.Windows.Forms.TextBox
    Friend WithEvents txtFolderSend As System.Windows.Forms.TextBox
    Friend WithEvents txtFolderReceive As System.Windows.Forms.TextBox
    Friend WithEvents rdoRow2 As System.Windows.Forms.RadioButton
    Friend WithEvents chkBalloon As System.Windows.Forms.CheckBox
End Class
