<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNewMessage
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
        Me.dgvNew = New System.Windows.Forms.DataGridView()
        Me.clmSubject = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmSender = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmFolder = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.dgvNew, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgvNew
        '
        Me.dgvNew.AllowUserToAddRows = False
        Me.dgvNew.AllowUserToDeleteRows = False
        Me.dgvNew.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvNew.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.clmSubject, Me.clmSender, Me.clmFolder})
        Me.dgvNew.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvNew.Location = New System.Drawing.Point(0, 0)
        Me.dgvNew.Name = "dgvNew"
        Me.dgvNew.ReadOnly = True
        Me.dgvNew.RowHeadersVisible = False
        Me.dgvNew.RowTemplate.Height = 21
        Me.dgvNew.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvNew.Size = New System.Drawing.Size(448, 128)
        Me.dgvNew.TabIndex = 0
        '
        'clmSubject
        '
        Me.clmSubject.HeaderText = "件名"
        Me.clmSubject.Name = "clmSubject"
        Me.clmSubject.ReadOnly = True
        Me.clmSubject.Width = 250
        '
        'clmSender
        '
        Me.clmSender.HeaderText = "差出人"
        Me.clmSender.Name = "clmSender"
        Me.clmSender.ReadOnly = True
        Me.clmSender.Width = 180
        '
        'clmFolder
        '
        Me.clmFolder.HeaderText = "フォルダ"
        Me.clmFolder.Name = "clmFolder"
        Me.clmFolder.ReadOnly = True
        Me.clmFolder.Visible = False
        '
        'frmNewMessage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(448, 128)
        Me.Controls.Add(Me.dgvNew)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmNewMessage"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "新着メール有り"
        Me.TopMost = True
        CType(Me.dgvNew, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents dgvNew As DataGridView
    Friend WithEvents clmSubject As DataGridViewTextBoxColumn
    Friend WithEvents clmSender As DataGridViewTextBoxColumn
    Friend WithEvents clmFolder As DataGridViewTextBoxColumn
End Class
