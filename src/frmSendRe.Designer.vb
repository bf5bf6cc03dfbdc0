<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSendRe
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSendRe))
        Me.txtPrefix = New System.Windows.Forms.TextBox()
        Me.btnSenderName = New System.Windows.Forms.Button()
        Me.btnReceiveDay = New System.Windows.Forms.Button()
        Me.btnSubject = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnReceiveName = New System.Windows.Forms.Button()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'txtPrefix
        '
        Me.txtPrefix.AccessibleName = "せっとうじ入力"
        Me.txtPrefix.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPrefix.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtPrefix.Location = New System.Drawing.Point(12, 41)
        Me.txtPrefix.MaxLength = 500
        Me.txtPrefix.Multiline = True
        Me.txtPrefix.Name = "txtPrefix"
        Me.txtPrefix.Size = New System.Drawing.Size(520, 81)
        Me.txtPrefix.TabIndex = 0
        '
        'btnSenderName
        '
        Me.btnSenderName.AccessibleName = "送信者名追加"
        Me.btnSenderName.Location = New System.Drawing.Point(11, 12)
        Me.btnSenderName.Name = "btnSenderName"
        Me.btnSenderName.Size = New System.Drawing.Size(81, 23)
        Me.btnSenderName.TabIndex = 1
        Me.btnSenderName.Text = "送信者名"
        Me.btnSenderName.UseVisualStyleBackColor = True
        '
        'btnReceiveDay
        '
        Me.btnReceiveDay.AccessibleName = "受信日付追加"
        Me.btnReceiveDay.Location = New System.Drawing.Point(185, 12)
        Me.btnReceiveDay.Name = "btnReceiveDay"
        Me.btnReceiveDay.Size = New System.Drawing.Size(99, 23)
        Me.btnReceiveDay.TabIndex = 3
        Me.btnReceiveDay.Text = "受信日時"
        Me.btnReceiveDay.UseVisualStyleBackColor = True
        '
        'btnSubject
        '
        Me.btnSubject.AccessibleName = "件名追加"
        Me.btnSubject.Location = New System.Drawing.Point(290, 12)
        Me.btnSubject.Name = "btnSubject"
        Me.btnSubject.Size = New System.Drawing.Size(75, 23)
        Me.btnSubject.TabIndex = 4
        Me.btnSubject.Text = "件名"
        Me.btnSubject.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(314, 139)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(88, 30)
        Me.btnOK.TabIndex = 5
        Me.btnOK.Text = "OK(&O)"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(427, 139)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(88, 30)
        Me.btnCancel.TabIndex = 6
        Me.btnCancel.Text = "キャンセル(&C)"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnReceiveName
        '
        Me.btnReceiveName.AccessibleName = "受信者名追加"
        Me.btnReceiveName.Location = New System.Drawing.Point(98, 12)
        Me.btnReceiveName.Name = "btnReceiveName"
        Me.btnReceiveName.Size = New System.Drawing.Size(81, 23)
        Me.btnReceiveName.TabIndex = 7
        Me.btnReceiveName.Text = "受信者名"
        Me.btnReceiveName.UseVisualStyleBackColor = True
        '
        'btnClear
        '
        Me.btnClear.Location = New System.Drawing.Point(427, 12)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(105, 23)
        Me.btnClear.TabIndex = 9
        Me.btnClear.Text = "クリア"
        Me.btnClear.UseVisualStyleBackColor = True
        '
        'frmSendRe
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(544, 178)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.btnReceiveName)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnSubject)
        Me.Controls.Add(Me.btnReceiveDay)
        Me.Controls.Add(Me.btnSenderName)
        Me.Controls.Add(Me.txtPrefix)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSendRe"
        Me.Text = "返信接頭辞作成"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents txtPrefix As TextBox
    Friend WithEvents btnSenderName As Button
    Friend WithEvents btnReceiveDay As Button
    Friend WithEvents btnSubject As Button
    Friend WithEvents btnOK As Button
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnReceiveName As Button
    Friend WithEvents btnClear As Button
End Class
