<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTest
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
        Me.Button1 = New System.Windows.Forms.Button()
        Me.txtText1 = New System.Windows.Forms.TextBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.txtYYYY = New System.Windows.Forms.TextBox()
        Me.txtSpan = New System.Windows.Forms.TextBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.txtMM = New System.Windows.Forms.TextBox()
        Me.txtDD = New System.Windows.Forms.TextBox()
        Me.txtHH = New System.Windows.Forms.TextBox()
        Me.txtMM2 = New System.Windows.Forms.TextBox()
        Me.txtSS = New System.Windows.Forms.TextBox()
        Me.txtPM = New System.Windows.Forms.TextBox()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(50, 207)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(134, 58)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'txtText1
        '
        Me.txtText1.Location = New System.Drawing.Point(40, 28)
        Me.txtText1.MaxLength = 10000000
        Me.txtText1.Multiline = True
        Me.txtText1.Name = "txtText1"
        Me.txtText1.Size = New System.Drawing.Size(429, 81)
        Me.txtText1.TabIndex = 1
        Me.txtText1.Text = "テスト test@test.com,テスト テスト2 test2@test.com,"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(218, 207)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(134, 58)
        Me.Button2.TabIndex = 2
        Me.Button2.Text = "Button2"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'txtYYYY
        '
        Me.txtYYYY.Location = New System.Drawing.Point(44, 294)
        Me.txtYYYY.Name = "txtYYYY"
        Me.txtYYYY.Size = New System.Drawing.Size(83, 19)
        Me.txtYYYY.TabIndex = 3
        Me.txtYYYY.Text = "2016"
        '
        'txtSpan
        '
        Me.txtSpan.Location = New System.Drawing.Point(115, 334)
        Me.txtSpan.Name = "txtSpan"
        Me.txtSpan.Size = New System.Drawing.Size(97, 19)
        Me.txtSpan.TabIndex = 4
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(218, 326)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(58, 27)
        Me.Button3.TabIndex = 5
        Me.Button3.Text = "Button3"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'txtMM
        '
        Me.txtMM.Location = New System.Drawing.Point(147, 294)
        Me.txtMM.Name = "txtMM"
        Me.txtMM.Size = New System.Drawing.Size(40, 19)
        Me.txtMM.TabIndex = 6
        Me.txtMM.Text = "09"
        '
        'txtDD
        '
        Me.txtDD.Location = New System.Drawing.Point(193, 294)
        Me.txtDD.Name = "txtDD"
        Me.txtDD.Size = New System.Drawing.Size(39, 19)
        Me.txtDD.TabIndex = 7
        Me.txtDD.Text = "23"
        '
        'txtHH
        '
        Me.txtHH.Location = New System.Drawing.Point(243, 295)
        Me.txtHH.Name = "txtHH"
        Me.txtHH.Size = New System.Drawing.Size(52, 19)
        Me.txtHH.TabIndex = 8
        Me.txtHH.Text = "17"
        '
        'txtMM2
        '
        Me.txtMM2.Location = New System.Drawing.Point(301, 295)
        Me.txtMM2.Name = "txtMM2"
        Me.txtMM2.Size = New System.Drawing.Size(52, 19)
        Me.txtMM2.TabIndex = 9
        Me.txtMM2.Text = "35"
        '
        'txtSS
        '
        Me.txtSS.Location = New System.Drawing.Point(359, 295)
        Me.txtSS.Name = "txtSS"
        Me.txtSS.Size = New System.Drawing.Size(52, 19)
        Me.txtSS.TabIndex = 10
        Me.txtSS.Text = "25"
        '
        'txtPM
        '
        Me.txtPM.Location = New System.Drawing.Point(50, 334)
        Me.txtPM.Name = "txtPM"
        Me.txtPM.Size = New System.Drawing.Size(40, 19)
        Me.txtPM.TabIndex = 11
        Me.txtPM.Text = "+"
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(396, 203)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(83, 61)
        Me.Button4.TabIndex = 12
        Me.Button4.Text = "Button4"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(394, 115)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(75, 23)
        Me.Button5.TabIndex = 13
        Me.Button5.Text = "CLEAR"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(314, 140)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 12)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "Label1"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(316, 156)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(38, 12)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "Label2"
        '
        'frmTest
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(531, 373)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.txtPM)
        Me.Controls.Add(Me.txtSS)
        Me.Controls.Add(Me.txtMM2)
        Me.Controls.Add(Me.txtHH)
        Me.Controls.Add(Me.txtDD)
        Me.Controls.Add(Me.txtMM)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.txtSpan)
        Me.Controls.Add(Me.txtYYYY)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.txtText1)
        Me.Controls.Add(Me.Button1)
        Me.Name = "frmTest"
        Me.Text = "frmTest"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button1 As Button
    Friend WithEvents txtText1 As TextBox
    Friend WithEvents Button2 As Button
    Friend WithEvents txtYYYY As TextBox
    Friend WithEvents txtSpan As TextBox
    Friend WithEvents Button3 As Button
    Friend WithEvents txtMM As TextBox
    Friend WithEvents txtDD As TextBox
    Friend WithEvents txtHH As TextBox
    Friend WithEvents txtMM2 As TextBox
    Friend WithEvents txtSS As TextBox
    Friend WithEvents txtPM As TextBox
    Friend WithEvents Button4 As Button
    Friend WithEvents Button5 As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
End Class
