<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSettingFont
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSettingFont))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblF1 = New System.Windows.Forms.Label()
        Me.lblF2 = New System.Windows.Forms.Label()
        Me.lblF3 = New System.Windows.Forms.Label()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnChange1 = New System.Windows.Forms.Button()
        Me.btnChange2 = New System.Windows.Forms.Button()
        Me.btnChange3 = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnChange4 = New System.Windows.Forms.Button()
        Me.lblF4 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(76, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "フォルダー："
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(12, 136)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(106, 32)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "本　文：" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(テキストメール）"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(12, 196)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(93, 16)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "添付ファイル："
        '
        'lblF1
        '
        Me.lblF1.AccessibleName = "フォルダーフォント"
        Me.lblF1.AutoSize = True
        Me.lblF1.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblF1.Location = New System.Drawing.Point(234, 25)
        Me.lblF1.Name = "lblF1"
        Me.lblF1.Size = New System.Drawing.Size(44, 16)
        Me.lblF1.TabIndex = 3
        Me.lblF1.Text = "lblF1"
        '
        'lblF2
        '
        Me.lblF2.AccessibleName = "本文フォント"
        Me.lblF2.AutoSize = True
        Me.lblF2.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblF2.Location = New System.Drawing.Point(234, 139)
        Me.lblF2.Name = "lblF2"
        Me.lblF2.Size = New System.Drawing.Size(44, 16)
        Me.lblF2.TabIndex = 4
        Me.lblF2.Text = "lblF2"
        '
        'lblF3
        '
        Me.lblF3.AccessibleName = "添付ファイルフォント"
        Me.lblF3.AutoSize = True
        Me.lblF3.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblF3.Location = New System.Drawing.Point(234, 196)
        Me.lblF3.Name = "lblF3"
        Me.lblF3.Size = New System.Drawing.Size(44, 16)
        Me.lblF3.TabIndex = 5
        Me.lblF3.Text = "lblF3"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(284, 236)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(94, 33)
        Me.btnOK.TabIndex = 10
        Me.btnOK.Text = "OK(&O)"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(402, 236)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(94, 33)
        Me.btnCancel.TabIndex = 11
        Me.btnCancel.Text = "キャンセル(&C)"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnChange1
        '
        Me.btnChange1.AccessibleName = "フォルダーの変更"
        Me.btnChange1.Location = New System.Drawing.Point(119, 22)
        Me.btnChange1.Name = "btnChange1"
        Me.btnChange1.Size = New System.Drawing.Size(96, 27)
        Me.btnChange1.TabIndex = 0
        Me.btnChange1.Text = "変更(&F)"
        Me.btnChange1.UseVisualStyleBackColor = True
        '
        'btnChange2
        '
        Me.btnChange2.AccessibleName = "本文（テキストメール）の変更"
        Me.btnChange2.Location = New System.Drawing.Point(119, 136)
        Me.btnChange2.Name = "btnChange2"
        Me.btnChange2.Size = New System.Drawing.Size(96, 27)
        Me.btnChange2.TabIndex = 2
        Me.btnChange2.Text = "変更(&M)"
        Me.btnChange2.UseVisualStyleBackColor = True
        '
        'btnChange3
        '
        Me.btnChange3.AccessibleName = "添付ファイルの変更"
        Me.btnChange3.Location = New System.Drawing.Point(119, 193)
        Me.btnChange3.Name = "btnChange3"
        Me.btnChange3.Size = New System.Drawing.Size(96, 27)
        Me.btnChange3.TabIndex = 3
        Me.btnChange3.Text = "変更(&A)"
        Me.btnChange3.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(12, 84)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(85, 16)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "メールリスト："
        '
        'btnChange4
        '
        Me.btnChange4.AccessibleName = "メールリストの変更"
        Me.btnChange4.Location = New System.Drawing.Point(119, 79)
        Me.btnChange4.Name = "btnChange4"
        Me.btnChange4.Size = New System.Drawing.Size(96, 27)
        Me.btnChange4.TabIndex = 1
        Me.btnChange4.Text = "変更(&L)"
        Me.btnChange4.UseVisualStyleBackColor = True
        '
        'lblF4
        '
        Me.lblF4.AccessibleName = "メールリストフォント"
        Me.lblF4.AutoSize = True
        Me.lblF4.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblF4.Location = New System.Drawing.Point(234, 82)
        Me.lblF4.Name = "lblF4"
        Me.lblF4.Size = New System.Drawing.Size(44, 16)
        Me.lblF4.TabIndex = 13
        Me.lblF4.Text = "lblF4"
        '
        'frmSettingFont
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(508, 281)
        Me.Controls.Add(Me.lblF4)
        Me.Controls.Add(Me.btnChange4)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.btnChange3)
        Me.Controls.Add(Me.btnChange2)
        Me.Controls.Add(Me.btnChange1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.lblF3)
        Me.Controls.Add(Me.lblF2)
        Me.Controls.Add(Me.lblF1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSettingFont"
        Me.Text = "フォント設定"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents lblF1 As Label
    Friend WithEvents lblF2 As Label
    Friend WithEvents lblF3 As Label
    Friend WithEvents btnOK As Button
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnChange1 As Button
    Friend WithEvents btnChange2 As Button
    Friend WithEvents btnChange3 As Button
    Friend WithEvents Label4 As Label
    Friend WithEvents btnChange4 As Button
    Friend WithEvents lblF4 As Label
End Class
