<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProperty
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
        Me.lvwProperty = New System.Windows.Forms.ListView()
        Me.clmName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.clmValue = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtHeader = New System.Windows.Forms.TextBox()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lvwProperty
        '
        Me.lvwProperty.AccessibleName = "メールの詳細"
        Me.lvwProperty.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvwProperty.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.clmName, Me.clmValue})
        Me.lvwProperty.FullRowSelect = True
        Me.lvwProperty.GridLines = True
        Me.lvwProperty.HideSelection = False
        Me.lvwProperty.Location = New System.Drawing.Point(12, 12)
        Me.lvwProperty.Name = "lvwProperty"
        Me.lvwProperty.Size = New System.Drawing.Size(560, 230)
        Me.lvwProperty.TabIndex = 0
        Me.lvwProperty.UseCompatibleStateImageBehavior = False
        Me.lvwProperty.View = System.Windows.Forms.View.Details
        '
        'clmName
        '
        Me.clmName.Text = "項目"
        Me.clmName.Width = 110
        '
        'clmValue
        '
        Me.clmValue.Text = "値"
        Me.clmValue.Width = 430
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 252)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 12)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "ヘッダー："
        '
        'txtHeader
        '
        Me.txtHeader.AccessibleName = "ヘッダー"
        Me.txtHeader.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtHeader.Location = New System.Drawing.Point(12, 268)
        Me.txtHeader.Multiline = True
        Me.txtHeader.Name = "txtHeader"
        Me.txtHeader.ReadOnly = True
        Me.txtHeader.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtHeader.Size = New System.Drawing.Size(560, 200)
        Me.txtHeader.TabIndex = 2
        Me.txtHeader.WordWrap = False
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.Location = New System.Drawing.Point(486, 478)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(86, 28)
        Me.btnClose.TabIndex = 3
        Me.btnClose.Text = "閉じる(&C)"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'frmProperty
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(584, 518)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.txtHeader)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lvwProperty)
        Me.Name = "frmProperty"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "プロパティ"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lvwProperty As ListView
    Friend WithEvents clmName As ColumnHeader
    Friend WithEvents clmValue As ColumnHeader
    Friend WithEvents Label1 As Label
    Friend WithEvents txtHeader As TextBox
    Friend WithEvents btnClose As Button
End Class
