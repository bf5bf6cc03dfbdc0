<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHTML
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmHTML))
        Me.btnB = New System.Windows.Forms.Button()
        Me.btnI = New System.Windows.Forms.Button()
        Me.btnU = New System.Windows.Forms.Button()
        Me.btnF = New System.Windows.Forms.Button()
        Me.btnL = New System.Windows.Forms.Button()
        Me.btnBR = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btnB
        '
        Me.btnB.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnB.Location = New System.Drawing.Point(3, 2)
        Me.btnB.Name = "btnB"
        Me.btnB.Size = New System.Drawing.Size(28, 25)
        Me.btnB.TabIndex = 0
        Me.btnB.Text = "太"
        Me.btnB.UseVisualStyleBackColor = True
        '
        'btnI
        '
        Me.btnI.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnI.Location = New System.Drawing.Point(37, 2)
        Me.btnI.Name = "btnI"
        Me.btnI.Size = New System.Drawing.Size(28, 25)
        Me.btnI.TabIndex = 1
        Me.btnI.Text = "斜"
        Me.btnI.UseVisualStyleBackColor = True
        '
        'btnU
        '
        Me.btnU.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnU.Location = New System.Drawing.Point(71, 2)
        Me.btnU.Name = "btnU"
        Me.btnU.Size = New System.Drawing.Size(28, 25)
        Me.btnU.TabIndex = 2
        Me.btnU.Text = "下"
        Me.btnU.UseVisualStyleBackColor = True
        '
        'btnF
        '
        Me.btnF.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnF.Location = New System.Drawing.Point(105, 2)
        Me.btnF.Name = "btnF"
        Me.btnF.Size = New System.Drawing.Size(53, 25)
        Me.btnF.TabIndex = 4
        Me.btnF.Text = "フォント"
        Me.btnF.UseVisualStyleBackColor = True
        '
        'btnL
        '
        Me.btnL.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnL.Location = New System.Drawing.Point(164, 2)
        Me.btnL.Name = "btnL"
        Me.btnL.Size = New System.Drawing.Size(53, 25)
        Me.btnL.TabIndex = 5
        Me.btnL.Text = "リンク"
        Me.btnL.UseVisualStyleBackColor = True
        '
        'btnBR
        '
        Me.btnBR.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnBR.Location = New System.Drawing.Point(105, 2)
        Me.btnBR.Name = "btnBR"
        Me.btnBR.Size = New System.Drawing.Size(46, 25)
        Me.btnBR.TabIndex = 3
        Me.btnBR.Text = "改行"
        Me.btnBR.UseVisualStyleBackColor = True
        Me.btnBR.Visible = False
        '
        'frmHTML
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(226, 31)
        Me.Controls.Add(Me.btnF)
        Me.Controls.Add(Me.btnBR)
        Me.Controls.Add(Me.btnL)
        Me.Controls.Add(Me.btnU)
        Me.Controls.Add(Me.btnI)
        Me.Controls.Add(Me.btnB)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmHTML"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btnB As Button
    Friend WithEvents btnI As Button
    Friend WithEvents btnU As Button
    Friend WithEvents btnF As Button
    Friend WithEvents btnL As Button
    Friend WithEvents btnBR As Button
End Class
