' Loads address-book entries into a grid, filters them by a typed prefix, and returns the chosen
' addresses through the read-only Address and AddressCount properties. The constructor fills the
' grid from address.txt and then appends folder entries from addressf.txt. A caller runs
' AddressSelect to filter and then reads the properties. A double-click or Enter on the grid
' rebuilds Address from the visible selected rows and closes the form.
Option Compare Text

Public Class frmAddressMini
    ''' <summary>
    ''' Result string, built either by AddressSelect from its single match or from the selected rows
    ''' on double-click or Enter; entries end in commas, as "Name&lt;a@b&gt;," for e-mail rows or
    ''' "path," otherwise.
    ''' </summary>
    Private retAddress As String
    ''' <summary>
    ''' Number of rows matched by the last AddressSelect call; the mouse and key handlers leave it
    ''' unchanged.
    ''' </summary>
    Private retCount As Integer
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim oReader As System.IO.StreamReader = Nothing
        Dim strline As String = ""
        Dim intIndex As Integer = 0

        Try
            dgvAddress.Rows.Clear()
            ' The grid's column count limits the fields taken, so extra comma-separated fields are
            ' dropped rather than overflowing the row.
            oReader = New System.IO.StreamReader(ROOTPATH + "\address.txt", System.Text.Encoding.GetEncoding("Shift-jis"))

            Do Until oReader.Peek() < 0
                strline = oReader.ReadLine
                If strline <> "" Then
                    ' Only lines whose last comma sits after the first character become rows, so
                    ' "a,b" (index 1) is added while ",x" (index 0) is skipped.
                    intIndex = strline.LastIndexOf(",")
                    If intIndex > 0 Then dgvAddress.Rows.Add(Split(strline, ",").Take(dgvAddress.ColumnCount).ToArray())
                End If
            Loop
            oReader.Close()
            oReader = Nothing

            'アドレス帳記録ファイルは末尾に基本フォルダを追加
            oReader = New System.IO.StreamReader(ROOTPATH + "\addressf.txt", System.Text.Encoding.GetEncoding("Shift-jis"))

            Do Until oReader.Peek() < 0
                strline = oReader.ReadLine
                If strline <> "" Then
                    ' For "全てのアドレス\Work\Team" the address becomes "Work\Team" and the name becomes
                    ' "Team", and the row is tagged as a group.
                    Dim strFolder As String = Trim(strline.Replace("全てのアドレス\", ""))
                    Dim strName As String = System.IO.Path.GetFileName(strFolder)
                    dgvAddress.Rows.Add()
                    dgvAddress.Rows(dgvAddress.Rows.Count - 1).Cells("clmName").Value = strName
                    dgvAddress.Rows(dgvAddress.Rows.Count - 1).Cells("clmAddress").Value = strFolder
                    dgvAddress.Rows(dgvAddress.Rows.Count - 1).Cells("clmGroup").Value = "グループ"
                End If
            Loop
            oReader.Close()
            oReader = Nothing

        Catch ex As Exception
            ' This close can fail if the reader was never opened, and that failure is swallowed so
            ' the message still shows; rows loaded before the error stay in the grid.
            Try
                oReader.Close()
                oReader = Nothing
            Catch

            End Try
            MsgBox("アドレス帳表示エラー" + vbCrLf + ex.Message)
            Exit Sub
        End Try

    End Sub

    Private Sub dgvAddress_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvAddress.CellContentClick

    End Sub
    Public Sub AddressSelect(strKey As String)
        ' Each call starts fresh, and rows are hidden rather than removed so that a later call can
        ' show them again.
        retAddress = ""
        retCount = 0
        dgvAddress.ClearSelection()
        Dim strSelect As String = ""

        '指定された文字で始まるものを表示する
        For intIndex As Integer = 0 To dgvAddress.Rows.Count - 1
            ' Rows whose address contains @ are matched on the address prefix and all others on
            ' the name prefix, ignoring case, so the key "ta" matches "Tanaka@…".
            If dgvAddress.Item("clmAddress", intIndex).Value.ToString.IndexOf("@"c) > -1 Then
                'アドレス検索
                If dgvAddress.Item("clmAddress", intIndex).Value.ToString.ToLower.StartsWith(strKey.ToLower) Then
                    dgvAddress.Rows(intIndex).Visible = True
                    ' retAddress stays empty for the whole loop, so strSelect holds only the
                    ' latest match.
                    strSelect = retAddress & dgvAddress.Item("clmName", intIndex).Value & "<" & dgvAddress.Item("clmAddress", intIndex).Value & ">,"
                    retCount += 1
                Else
                    dgvAddress.Rows(intIndex).Visible = False
                End If
            Else
                '名前検索
                If dgvAddress.Item("clmName", intIndex).Value.ToString.ToLower.StartsWith(strKey.ToLower) Then
                    dgvAddress.Rows(intIndex).Visible = True
                    strSelect = retAddress & dgvAddress.Item("clmAddress", intIndex).Value & ","
                    retCount += 1
                Else
                    dgvAddress.Rows(intIndex).Visible = False
                End If
            End If
        Next
        ' With zero or several matches Address stays empty, and AddressCount tells which of those
        ' cases occurred.
        If retCount = 1 Then retAddress = strSelect

    End Sub
    Public ReadOnly Property AddressCount As Integer
        Get
            Return retCount
        End Get
    End Property


    Public ReadOnly Property Address As String
        Get
            Return retAddress
        End Get
    End Property

    Private Sub dgvAddress_MouseDown(sender As Object, e As MouseEventArgs) Handles dgvAddress.MouseDown
        ' Every press, including a right click, clears the result, so only a left double-click
        ' leaves a value.
        retAddress = ""
        If e.Button = Windows.Forms.MouseButtons.Right Then

        ElseIf e.Clicks = 2 Then
            If e.Button = Windows.Forms.MouseButtons.Left Then
                For Each selRow As System.Windows.Forms.DataGridViewRow In dgvAddress.SelectedRows
                    '表示状態のものだけ、取得する
                    If selRow.Visible Then
                        ' Selected rows hidden by the last filter are skipped, and cell values are
                        ' trimmed.
                        If selRow.Cells("clmAddress").Value.ToString.IndexOf("@"c) > -1 Then
                            retAddress = retAddress + Trim(selRow.Cells("clmName").Value) + "<" + Trim(selRow.Cells("clmAddress").Value) + ">,"
                        Else
                            retAddress = retAddress + Trim(selRow.Cells("clmAddress").Value) + ","
                        End If
                    End If
                Next
                Close()
            End If

        End If
    End Sub

    Private Sub dgvAddress_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvAddress.KeyDown
        ' Any key press clears the result; only Enter rebuilds it, in the double-click format, and
        ' closes the form.
        retAddress = ""
        If e.KeyCode = Keys.Enter Then
            For Each selRow As System.Windows.Forms.DataGridViewRow In dgvAddress.SelectedRows
                '表示状態のものだけ、取得する
                If selRow.Visible Then
                    If selRow.Cells("clmAddress").Value.ToString.IndexOf("@"c) > -1 Then
                        retAddress = retAddress + Trim(selRow.Cells("clmName").Value) + "<" + Trim(selRow.Cells("clmAddress").Value) + ">,"
                    Else
                        retAddress = retAddress + Trim(selRow.Cells("clmAddress").Value) + ","
                    End If
                End If
            Next

            Close()
        End If
    End Sub
End Class
