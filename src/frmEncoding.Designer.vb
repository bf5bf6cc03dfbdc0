<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEncoding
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEncoding))
        Me.cmbCodeH = New System.Windows.Forms.ComboBox()
        Me.lblCode = New System.Windows.Forms.Label()
        Me.txtCodeH = New System.Windows.Forms.TextBox()
        Me.cmbMIMEH = New System.Windows.Forms.ComboBox()
        Me.lblMIME = New System.Windows.Forms.Label()
        Me.btnOpen = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtCodeB = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbMIMEB = New System.Windows.Forms.ComboBox()
        Me.cmbCodeB = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmbCodeH
        '
        Me.cmbCodeH.AccessibleName = "ヘッダ文字コード選択"
        Me.cmbCodeH.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCodeH.FormattingEnabled = True
        Me.cmbCodeH.Items.AddRange(New Object() {"自動", "ASCII", "ISO-2022-JP", "UTF-8", "Shift_JIS", "GB2312", "その他"})
        Me.cmbCodeH.Location = New System.Drawing.Point(74, 17)
        Me.cmbCodeH.Name = "cmbCodeH"
        Me.cmbCodeH.Size = New System.Drawing.Size(115, 20)
        Me.cmbCodeH.TabIndex = 1
        '
        'lblCode
        '
        Me.lblCode.AutoSize = True
        Me.lblCode.Location = New System.Drawing.Point(10, 20)
        Me.lblCode.Name = "lblCode"
        Me.lblCode.Size = New System.Drawing.Size(58, 12)
        Me.lblCode.TabIndex = 15
        Me.lblCode.Text = "文字コード:"
        '
        'txtCodeH
        '
        Me.txtCodeH.AccessibleName = "ヘッダ文字コードその他注力"
        Me.txtCodeH.Enabled = False
        Me.txtCodeH.Location = New System.Drawing.Point(204, 18)
        Me.txtCodeH.Name = "txtCodeH"
        Me.txtCodeH.Size = New System.Drawing.Size(123, 19)
        Me.txtCodeH.TabIndex = 2
        '
        'cmbMIMEH
        '
        Me.cmbMIMEH.AccessibleName = "ヘッダMIME選択"
        Me.cmbMIMEH.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMIMEH.FormattingEnabled = True
        Me.cmbMIMEH.Items.AddRange(New Object() {"自動", "Base64", "Quoted-Printable"})
        Me.cmbMIMEH.Location = New System.Drawing.Point(74, 51)
        Me.cmbMIMEH.Name = "cmbMIMEH"
        Me.cmbMIMEH.Size = New System.Drawing.Size(115, 20)
        Me.cmbMIMEH.TabIndex = 3
        '
        'lblMIME
        '
        Me.lblMIME.AutoSize = True
        Me.lblMIME.Location = New System.Drawing.Point(10, 54)
        Me.lblMIME.Name = "lblMIME"
        Me.lblMIME.Size = New System.Drawing.Size(35, 12)
        Me.lblMIME.TabIndex = 18
        Me.lblMIME.Text = "MIME:"
        '
        'btnOpen
        '
        Me.btnOpen.Location = New System.Drawing.Point(150, 214)
        Me.btnOpen.Name = "btnOpen"
        Me.btnOpen.Size = New System.Drawing.Size(96, 23)
        Me.btnOpen.TabIndex = 30
        Me.btnOpen.Text = "開く(&O)"
        Me.btnOpen.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(266, 214)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 23)
        Me.btnCancel.TabIndex = 31
        Me.btnCancel.Text = "キャンセル(&C)"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtCodeH)
        Me.GroupBox1.Controls.Add(Me.lblCode)
        Me.GroupBox1.Controls.Add(Me.cmbMIMEH)
        Me.GroupBox1.Controls.Add(Me.cmbCodeH)
        Me.GroupBox1.Controls.Add(Me.lblMIME)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 22)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(350, 76)
        Me.GroupBox1.TabIndex = 23
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "ヘッダ"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtCodeB)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.cmbMIMEB)
        Me.GroupBox2.Controls.Add(Me.cmbCodeB)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 115)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(350, 76)
        Me.GroupBox2.TabIndex = 24
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "ボディ"
        '
        'txtCodeB
        '
        Me.txtCodeB.AccessibleName = "ボディ文字コードその他入力"
        Me.txtCodeB.Enabled = False
        Me.txtCodeB.Location = New System.Drawing.Point(204, 18)
        Me.txtCodeB.Name = "txtCodeB"
        Me.txtCodeB.Size = New System.Drawing.Size(123, 19)
        Me.txtCodeB.TabIndex = 6
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(58, 12)
        Me.Label1.TabIndex = 15
        Me.Label1.Text = "文字コード:"
        '
        'cmbMIMEB
        '
        Me.cmbMIMEB.AccessibleName = "ボディMIME選択"
        Me.cmbMIMEB.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMIMEB.FormattingEnabled = True
        Me.cmbMIMEB.Items.AddRange(New Object() {"自動", "Base64", "Quoted-Printable"})
        Me.cmbMIMEB.Location = New System.Drawing.Point(74, 51)
        Me.cmbMIMEB.Name = "cmbMIMEB"
        Me.cmbMIMEB.Size = New System.Drawing.Size(115, 20)
        Me.cmbMIMEB.TabIndex = 7
        '
        'cmbCodeB
        '
        Me.cmbCodeB.AccessibleName = "ボディ文字コード選択"
        Me.cmbCodeB.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCodeB.FormattingEnabled = True
        Me.cmbCodeB.Items.AddRange(New Object() {"自動", "ASCII", "ISO-2022-JP", "UTF-8", "Shift_JIS", "GB2312", "その他"})
        Me.cmbCodeB.Location = New System.Drawing.Point(74, 17)
        Me.cmbCodeB.Name = "cmbCodeB"
        Me.cmbCodeB.Size = New System.Drawing.Size(115, 20)
        Me.cmbCodeB.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(10, 54)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(35, 12)
        Me.Label2.TabIndex = 18
        Me.Label2.Text = "MIME:"
        '
        'frmEncoding
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(386, 254)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOpen)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmEncoding"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "エンコードを指定して開く"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmbCodeH As ComboBox
    Friend WithEvents lblCode As Label
    Friend WithEvents txtCodeH As TextBox
    Friend WithEvents cmbMIMEH As ComboBox
    Friend WithEvents lblMIME As Label
    Friend WithEvents btnOpen As Button
    Friend WithEvents btnCancel As Button
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents txtCodeB As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents cmbMIMEB As ComboBox
    Friend WithEvents cmbCodeB As ComboBox
    Friend WithEvents Label2 As Label
End Class
