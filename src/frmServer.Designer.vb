<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmServer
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmServer))
        Me.dgvServer = New System.Windows.Forms.DataGridView()
        Me.clmMark = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmSubject = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmSender = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmReceiveDay = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmSize = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmNo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.clmReDel = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tsbReceive = New System.Windows.Forms.ToolStripButton()
        Me.tsbDelete = New System.Windows.Forms.ToolStripButton()
        Me.tsbReset = New System.Windows.Forms.ToolStripButton()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.tbsUnder1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.cmbRCode = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtRCode = New System.Windows.Forms.TextBox()
        CType(Me.dgvServer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgvServer
        '
        Me.dgvServer.AccessibleName = "メール一覧"
        Me.dgvServer.AllowUserToAddRows = False
        Me.dgvServer.AllowUserToDeleteRows = False
        Me.dgvServer.AllowUserToOrderColumns = True
        Me.dgvServer.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvServer.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvServer.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.clmMark, Me.clmSubject, Me.clmSender, Me.clmReceiveDay, Me.clmSize, Me.clmNo, Me.clmReDel})
        Me.dgvServer.Location = New System.Drawing.Point(0, 28)
        Me.dgvServer.Name = "dgvServer"
        Me.dgvServer.ReadOnly = True
        Me.dgvServer.RowTemplate.Height = 21
        Me.dgvServer.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvServer.Size = New System.Drawing.Size(764, 275)
        Me.dgvServer.TabIndex = 5
        '
        'clmMark
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Red
        Me.clmMark.DefaultCellStyle = DataGridViewCellStyle1
        Me.clmMark.HeaderText = ""
        Me.clmMark.Name = "clmMark"
        Me.clmMark.ReadOnly = True
        Me.clmMark.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.clmMark.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.clmMark.Width = 30
        '
        'clmSubject
        '
        Me.clmSubject.HeaderText = "件名"
        Me.clmSubject.Name = "clmSubject"
        Me.clmSubject.ReadOnly = True
        Me.clmSubject.Width = 220
        '
        'clmSender
        '
        Me.clmSender.HeaderText = "差出人"
        Me.clmSender.Name = "clmSender"
        Me.clmSender.ReadOnly = True
        Me.clmSender.Width = 200
        '
        'clmReceiveDay
        '
        DataGridViewCellStyle2.NullValue = Nothing
        Me.clmReceiveDay.DefaultCellStyle = DataGridViewCellStyle2
        Me.clmReceiveDay.HeaderText = "日付"
        Me.clmReceiveDay.Name = "clmReceiveDay"
        Me.clmReceiveDay.ReadOnly = True
        Me.clmReceiveDay.Width = 120
        '
        'clmSize
        '
        Me.clmSize.HeaderText = "サイズ"
        Me.clmSize.Name = "clmSize"
        Me.clmSize.ReadOnly = True
        Me.clmSize.Width = 70
        '
        'clmNo
        '
        Me.clmNo.HeaderText = "No"
        Me.clmNo.Name = "clmNo"
        Me.clmNo.ReadOnly = True
        Me.clmNo.Width = 40
        '
        'clmReDel
        '
        Me.clmReDel.HeaderText = "clmReDel"
        Me.clmReDel.Name = "clmReDel"
        Me.clmReDel.ReadOnly = True
        Me.clmReDel.Visible = False
        Me.clmReDel.Width = 20
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbReceive, Me.tsbDelete, Me.tsbReset})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(764, 25)
        Me.ToolStrip1.TabIndex = 6
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tsbReceive
        '
        Me.tsbReceive.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbReceive.Image = CType(resources.GetObject("tsbReceive.Image"), System.Drawing.Image)
        Me.tsbReceive.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbReceive.Name = "tsbReceive"
        Me.tsbReceive.Size = New System.Drawing.Size(23, 22)
        Me.tsbReceive.Text = "受信"
        '
        'tsbDelete
        '
        Me.tsbDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbDelete.Image = CType(resources.GetObject("tsbDelete.Image"), System.Drawing.Image)
        Me.tsbDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDelete.Name = "tsbDelete"
        Me.tsbDelete.Size = New System.Drawing.Size(23, 22)
        Me.tsbDelete.Text = "削除"
        '
        'tsbReset
        '
        Me.tsbReset.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbReset.Image = CType(resources.GetObject("tsbReset.Image"), System.Drawing.Image)
        Me.tsbReset.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbReset.Name = "tsbReset"
        Me.tsbReset.Size = New System.Drawing.Size(23, 22)
        Me.tsbReset.Text = "リセット"
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(534, 309)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(93, 26)
        Me.btnOK.TabIndex = 7
        Me.btnOK.Text = "OK(&O)"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(649, 309)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(93, 26)
        Me.btnCancel.TabIndex = 8
        Me.btnCancel.Text = "キャンセル(&C)"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tbsUnder1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 338)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(764, 22)
        Me.StatusStrip1.TabIndex = 9
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'tbsUnder1
        '
        Me.tbsUnder1.Name = "tbsUnder1"
        Me.tbsUnder1.Size = New System.Drawing.Size(16, 17)
        Me.tbsUnder1.Text = "..."
        '
        'cmbRCode
        '
        Me.cmbRCode.AccessibleName = "受信時文字コード選択"
        Me.cmbRCode.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbRCode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRCode.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbRCode.FormattingEnabled = True
        Me.cmbRCode.Items.AddRange(New Object() {"自動", "ASCII", "ISO-2022-JP", "UTF-8", "Shift_JIS", "GB2312", "その他"})
        Me.cmbRCode.Location = New System.Drawing.Point(212, 309)
        Me.cmbRCode.Name = "cmbRCode"
        Me.cmbRCode.Size = New System.Drawing.Size(136, 23)
        Me.cmbRCode.TabIndex = 68
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.Location = New System.Drawing.Point(88, 313)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(118, 15)
        Me.Label7.TabIndex = 70
        Me.Label7.Text = "受信時文字コード:"
        '
        'txtRCode
        '
        Me.txtRCode.AccessibleName = "受信時文字コードその他入力"
        Me.txtRCode.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtRCode.Enabled = False
        Me.txtRCode.Font = New System.Drawing.Font("MS UI Gothic", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtRCode.Location = New System.Drawing.Point(365, 310)
        Me.txtRCode.MaxLength = 20
        Me.txtRCode.Name = "txtRCode"
        Me.txtRCode.Size = New System.Drawing.Size(123, 22)
        Me.txtRCode.TabIndex = 71
        '
        'frmServer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(764, 360)
        Me.Controls.Add(Me.txtRCode)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.cmbRCode)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.dgvServer)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmServer"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "受信サーバー内を操作"
        CType(Me.dgvServer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents dgvServer As DataGridView
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents tsbReceive As ToolStripButton
    Friend WithEvents tsbDelete As ToolStripButton
    Friend WithEvents tsbReset As ToolStripButton
    Friend WithEvents btnOK As Button
    Friend WithEvents btnCancel As Button
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents tbsUnder1 As ToolStripStatusLabel
    Friend WithEvents cmbRCode As ComboBox
    Friend WithEvents Label7 As Label
    Friend WithEvents txtRCode As TextBox
    Friend WithEvents clmMark As DataGridViewTextBoxColumn
    Friend WithEvents clmSubject As DataGridViewTextBoxColumn
    Friend WithEvents clmSender As DataGridViewTextBoxColumn
    Friend WithEvents clmReceiveDay As DataGridViewTextBoxColumn
    Friend WithEvents clmSize As DataGridViewTextBoxColumn
    Friend WithEvents clmNo As DataGridViewTextBoxColumn
    Friend WithEvents clmReDel As DataGridViewTextBoxColumn
End Class
