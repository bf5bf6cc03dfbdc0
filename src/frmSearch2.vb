' Search-results window: the constructor fills a grid from comma-separated result strings, and
' each selection path (arrow keys, mouse clicks, the HTML toggle) passes the chosen row to
' frmMain.PreviewMail along with this form's grid, attachment list and both viewers. Opening,
' replying and forwarding go through frmMain.ShowMail3 for a single selected row, first calling
' PreviewMail when HTML display is on and that row's temp.html does not exist yet. Attachment
' menus pass lvwAttach and the selected mail's file name to frmMain.AttachFileOpen or SaveAttach.
' The PvHTML field carries the text/HTML choice through all of these calls, and deletion removes
' mail files and rewrites each folder's index.txt before closing the form.
Option Compare Text

Public Class frmSearch2

    ''' <summary>
    ''' Per-window display mode, copied from the global HTML once at construction; btnHTML_Click
    ''' flips only this copy, so the global setting is left as it was.
    ''' </summary>
    Dim PvHTML As Boolean

    ''' <summary>
    ''' Each arrList entry must hold at least seven comma-separated fields in the order subject,
    ''' sender, received day, file name, folder name, attach, account; a shorter entry makes
    ''' arrData(6) throw.
    ''' </summary>
    Public Sub New(arrList As ArrayList)

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim arrData() As String
        For Each s As String In arrList
            ' Commas inside the subject or sender are stored as "<COMMA>" so the split stays
            ' aligned, e.g. "Hi<COMMA> all,Bob,..." splits to "Hi<COMMA> all" and "Bob", then the
            ' subject shows as "Hi, all".
            arrData = s.Split(",")
            dgvMain.Rows.Add()

            dgvMain.Rows(dgvMain.Rows.Count - 1).Cells("clmSubject").Value = arrData(0).Replace("<COMMA>", ",")
            dgvMain.Rows(dgvMain.Rows.Count - 1).Cells("clmSender").Value = arrData(1).Replace("<COMMA>", ",")
            dgvMain.Rows(dgvMain.Rows.Count - 1).Cells("clmReceiveDay").Value = arrData(2)
            dgvMain.Rows(dgvMain.Rows.Count - 1).Cells("clmFileName").Value = arrData(3)
            dgvMain.Rows(dgvMain.Rows.Count - 1).Cells("clmFolderName").Value = arrData(4)
            dgvMain.Rows(dgvMain.Rows.Count - 1).Cells("clmAttach").Value = arrData(5)
            dgvMain.Rows(dgvMain.Rows.Count - 1).Cells("clmAccount").Value = arrData(6)
        Next

        ' Text box and browser occupy the same area and only one is visible; the button caption
        ' names the mode the next click switches to.
        PvHTML = HTML
        If PvHTML = True Then
            txtMain1.Visible = False
            webMain1.Visible = True
            btnHTML.Text = "テキストメール表示"
        Else
            txtMain1.Visible = True
            webMain1.Visible = False
            btnHTML.Text = "HTMLメール表示"
        End If
        ' With preview off there is nothing to re-render, so the HTML/text toggle is disabled for
        ' the whole life of the window.
        If PREVIEW = False Then
            btnHTML.Enabled = False
        End If

        ' Previews row 0 immediately so the window opens with the first result displayed.
        If dgvMain.Rows.Count > 0 And PREVIEW = True Then
            frmMain.PreviewMail(dgvMain, lvwAttach, txtMain1, webMain1, PvHTML, dgvMain("clmFileName", 0).Value, 0, False)
        End If


    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click

        Me.Close()

    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click

        ' With no selection there is nothing to open; more than one selected row is refused with a
        ' message, because only one mail can be opened at a time.
        If dgvMain.SelectedRows.Count = 0 Then Exit Sub
        Dim Index As Integer = dgvMain.SelectedRows.Item(0).Index

        If dgvMain.SelectedRows.Count > 1 Then
            MsgBox("複数のメールを同時に開くことはできません。")
        Else

            ' Builds the preview's temp HTML path from the mail file name, e.g.
            ' "C:\Mail\Inbox\123.txt" becomes "123" and then a "123\temp.html" under the
            ' application's folder in the user temp directory; every ".txt" in the name is
            ' removed, not only the extension.
            Dim PvHTMLFileName As String = IO.Path.GetTempPath & "PuffMailer\" & System.IO.Path.GetFileName(dgvMain("clmFileName", Index).Value).ToString().Replace(".txt", "") & "\temp.html"
            ' In HTML mode the preview is generated first when temp.html is missing, so ShowMail3
            ' is called only after PreviewMail has run for this row.
            If PvHTML = True And Not System.IO.File.Exists(PvHTMLFileName) Then
                frmMain.PreviewMail(dgvMain, lvwAttach, txtMain1, webMain1, PvHTML, dgvMain("clmFileName", Index).Value, Index, False)
            End If

            ' Open, reply and forward pass the same arguments apart from the first: 5 here, 6 in
            ' the reply menu and 7 in the forward menu; the six empty strings are the encoding
            ' slots filled only by the encoding-select menu.
            frmMain.ShowMail3(5, dgvMain, dgvMain("clmAccount", Index).Value, dgvMain("clmFileName", Index).Value, PvHTML, "", "", "", "", "", "", False)

        End If

    End Sub

    Private Sub dgvMain_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvMain.KeyDown

        dgvMain.CommitEdit(Me.Validate())


        Select Case e.KeyCode
            Case Keys.Up
                '↑キーが押されたとき

                If dgvMain.SelectedRows.Count > 0 Then '対象を選択している場合のみ実行
                    ' Row 0 has no row above it, so Up on the first row does nothing.
                    If dgvMain.SelectedRows(0).Index > 0 Then
                        Dim Index As Integer = dgvMain.SelectedRows(0).Index - 1
                        dgvMain.ClearSelection()
                        dgvMain.Rows(Index).Selected = True
                        ' Unlike the Down branch, a preview failure here is caught and shown as a
                        ' message instead of propagating.
                        If PREVIEW = True Then
                            Try
                                frmMain.PreviewMail(dgvMain, lvwAttach, txtMain1, webMain1, PvHTML, dgvMain("clmFileName", Index).Value, Index, False)
                            Catch ex As Exception
                                MsgBox(ex.Message)
                            End Try
                        End If
                    End If
                End If

            Case Keys.Down
                '↓キーが押されたとき
                If dgvMain.SelectedRows.Count > 0 Then
                    Dim Index As Integer = dgvMain.SelectedRows(0).Index
                    ' Down on the last row is ignored; otherwise the selection moves to exactly
                    ' one row, Index + 1, and that row is previewed.
                    If Index < dgvMain.Rows.Count - 1 Then
                        dgvMain.ClearSelection()
                        dgvMain.Rows(Index + 1).Selected = True
                        If PREVIEW = True Then
                            frmMain.PreviewMail(dgvMain, lvwAttach, txtMain1, webMain1, PvHTML, dgvMain("clmFileName", Index + 1).Value, Index + 1, False)
                        End If
                    End If
                End If

        End Select

    End Sub

    Private Sub dgvMain_MouseDown(sender As Object, e As MouseEventArgs) Handles dgvMain.MouseDown

        ' The hit test tells whether the press landed on the column header, a row (RowIndex > -1)
        ' or empty space.
        Dim dgv As DataGridView = CType(sender, DataGridView)

        Dim ht As DataGridView.HitTestInfo = dgv.HitTest(e.X, e.Y)

        ' Header clicks are left to the grid's own handling and never change selection or preview.
        If ht.Type = DataGridViewHitTestType.ColumnHeader Then
            Exit Sub
        End If

        If e.Clicks = 1 Then
            If e.Button = MouseButtons.Right Then
                If ht.RowIndex > -1 Then
                    ' Right-clicking a row that is already selected keeps the whole
                    ' multi-selection; right-clicking an unselected row replaces the selection
                    ' with that row.
                    If Not dgvMain.Rows(ht.RowIndex).Selected Then
                        dgvMain.ClearSelection()
                    End If
                    Try
                        dgvMain.Rows(ht.RowIndex).Selected = True
                        Try
                            ' Moving the current cell can throw, for example when column 0 cannot
                            ' take focus; the error is ignored, so selection and preview still
                            ' happen.
                            dgvMain.CurrentCell = dgvMain(0, ht.RowIndex)
                        Catch ex As Exception
                        End Try
                        If PREVIEW = True Then
                            frmMain.PreviewMail(dgvMain, lvwAttach, txtMain1, webMain1, PvHTML, dgvMain("clmFileName", ht.RowIndex).Value, ht.RowIndex, False)
                        End If
                    Catch ex As Exception
                        MsgBox(ex.Message)
                    End Try
                End If
            ElseIf e.Button = MouseButtons.Left Then
                ' Shift- and Ctrl-clicks are left to the grid's built-in extended selection and
                ' skip the preview.
                If Not ((Control.ModifierKeys And Keys.Shift) = Keys.Shift) And Not ((Control.ModifierKeys And Keys.Control) = Keys.Control) Then
                    ' A plain click on a row inside an existing multi-selection keeps that
                    ' selection unchanged and previews nothing.
                    If dgvMain.SelectedRows.Count > 1 AndAlso ht.RowIndex > -1 AndAlso dgvMain.Rows(ht.RowIndex).Selected Then
                        'Nothing
                    Else
                        If ht.RowIndex > -1 Then
                            If Not dgvMain.Rows(ht.RowIndex).Selected Then
                                dgvMain.ClearSelection()
                                Try
                                    dgvMain.CurrentCell = dgvMain(0, ht.RowIndex)
                                Catch ex As Exception
                                End Try
                                dgvMain.Rows(ht.RowIndex).Selected = True
                            End If
                            Try
                                If PREVIEW = True Then
                                    frmMain.PreviewMail(dgvMain, lvwAttach, txtMain1, webMain1, PvHTML, dgvMain("clmFileName", ht.RowIndex).Value, ht.RowIndex, False)
                                End If
                            Catch ex As Exception
                                MsgBox("RowIndexエラー" & vbCrLf & ex.Message)
                            End Try
                        End If
                    End If
                End If
            End If
        ElseIf e.Clicks = 2 Then
            ' A double-click opens the first selected row, following the same steps as the OK
            ' button but without the multiple-selection check.
            If e.Button = MouseButtons.Left Then

                If dgvMain.SelectedRows.Count = 0 Then Exit Sub
                Dim Index As Integer = dgvMain.SelectedRows(0).Index
                Dim PvHTMLFileName As String = IO.Path.GetTempPath & "PuffMailer\" & System.IO.Path.GetFileName(dgvMain("clmFileName", Index).Value).ToString().Replace(".txt", "") & "\temp.html"
                If PvHTML = True And Not System.IO.File.Exists(PvHTMLFileName) Then
                    frmMain.PreviewMail(dgvMain, lvwAttach, txtMain1, webMain1, PvHTML, dgvMain("clmFileName", Index).Value, Index, False)
                End If

                frmMain.ShowMail3(5, dgvMain, dgvMain("clmAccount", Index).Value, dgvMain("clmFileName", Index).Value, PvHTML, "", "", "", "", "", "", False)

            End If
        End If

    End Sub

    Private Sub btnHTML_Click(sender As Object, e As EventArgs) Handles btnHTML.Click

        ' Switching back to text needs no confirmation; only the switch into HTML mode can show
        ' the warning dialog.
        If PvHTML = True Then
            PvHTML = False
            btnHTML.Text = "HTMLメール表示"
            txtMain1.Visible = True
            webMain1.Visible = False
        Else
            '↓HTMLメール表示のとき(2023年1月19日)
            If ALERTOPENHTML = True Then
                ' When the warning is enabled, the user must answer Yes or the mode stays text and
                ' the method returns before any preview.
                Dim Dialog As New frmAlertHTML
                Dialog.ShowDialog()
                If Dialog.YesNo = True Then
                    'Nothing
                Else
                    Dialog.Dispose()
                    Exit Sub
                End If
                ' Ticking the never-show option clears the flag for this session and saves "0"
                ' under AlertOpenHTML in ENVFILE, so the warning stays off after a restart.
                If Dialog.NeverShow = True Then
                    ALERTOPENHTML = False
                    WriteSettings(ENVFILE, "AlertOpenHTML", "0")
                End If
                Dialog.Dispose()
            End If
            '↑HTMLメール表示のとき(2023年1月19日)
            btnHTML.Text = "テキストメール表示"
            PvHTML = True
            txtMain1.Visible = False
            webMain1.Visible = True
        End If
        ' Re-renders the selected row in the new mode; nothing is previewed when no row is
        ' selected or preview is off.
        If dgvMain.SelectedRows.Count > 0 Then
            Dim Index As Integer = dgvMain.SelectedRows.Item(0).Index
            If Index > -1 And PREVIEW = True Then
                frmMain.PreviewMail(dgvMain, lvwAttach, txtMain1, webMain1, PvHTML, dgvMain("clmFileName", Index).Value, Index, False)
            End If
        End If

    End Sub

    Private Sub 開くOToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 開くOToolStripMenuItem.Click

        ' The three empty strings are the program, MIME and code slots that the other two
        ' attachment menus fill in.
        Dim Index As Integer = dgvMain.SelectedRows(0).Index
        frmMain.AttachFileOpen(lvwAttach, dgvMain("clmFileName", Index).Value, "", "", "")

    End Sub

    Private Sub エンコードを指定して開くEToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles エンコードを指定して開くEToolStripMenuItem2.Click

        Dim Dialog As New frmEncodingA
        Dialog.ShowDialog()
        ' Only when the dialog's Code_Attach differs from "9999" is the attachment opened, with
        ' the chosen MIME and code in the last two slots.
        If Dialog.Code_Attach <> "9999" Then
            Dim Index As Integer = dgvMain.SelectedRows(0).Index
            frmMain.AttachFileOpen(lvwAttach, dgvMain("clmFileName", Index).Value, "", Dialog.MIME_Attach, Dialog.Code_Attach)
        End If
        ' The dialog is disposed whichever branch ran, because its values are read after
        ' ShowDialog returns.
        Dialog.Dispose()

    End Sub

    Private Sub プログラムをから開くQToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles プログラムをから開くQToolStripMenuItem.Click

        Dim rc As DialogResult
        Dim PvProgramName As String = ""
        rc = OpenFileDialog1.ShowDialog()
        ' Cancel does nothing; otherwise the chosen executable path goes into AttachFileOpen's
        ' program slot.
        If rc = DialogResult.Cancel Then

        Else

            PvProgramName = OpenFileDialog1.FileName

            Dim Index As Integer = dgvMain.SelectedRows(0).Index
            frmMain.AttachFileOpen(lvwAttach, dgvMain("clmFileName", Index).Value, PvProgramName, "", "")

        End If

    End Sub

    Private Sub 保存SToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 保存SToolStripMenuItem.Click

        Dim Index As Integer = dgvMain.SelectedRows(0).Index
        ' Saving gets the same list and mail file as the open menus, plus the form's save dialog
        ' for picking the target path.
        SaveAttach(lvwAttach, dgvMain("clmFileName", Index).Value, SaveFileDialogAttach)

    End Sub

    Private Sub Tag8TToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Tag8TToolStripMenuItem.Click

        ' Shows the Tag of the first selected attachment item as text.
        MsgBox(lvwAttach.SelectedItems.Item(0).Tag.ToString())

    End Sub

    Private Sub lvwAttach_DoubleClick(sender As Object, e As EventArgs) Handles lvwAttach.DoubleClick

        Dim Index As Integer = dgvMain.SelectedRows(0).Index

        ' The attachment is opened only when exactly one mail row is selected.
        If dgvMain.SelectedRows.Count > 1 Then
            MsgBox("複数のメールを同時に開くことはできません。")
        Else
            frmMain.AttachFileOpen(lvwAttach, dgvMain("clmFileName", Index).Value, "", "", "")
        End If

    End Sub

    Private Sub 開くOToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles 開くOToolStripMenuItem2.Click

        ' Same open sequence as btnOK_Click, reached from the grid's context menu.
        Dim Index As Integer = dgvMain.SelectedRows.Item(0).Index
        If dgvMain.SelectedRows.Count > 1 Then
            MsgBox("複数のメールを同時に開くことはできません。")
        Else

            Dim PvHTMLFileName As String = IO.Path.GetTempPath & "PuffMailer\" & System.IO.Path.GetFileName(dgvMain("clmFileName", Index).Value).ToString().Replace(".txt", "") & "\temp.html"
            If PvHTML = True And Not System.IO.File.Exists(PvHTMLFileName) Then
                frmMain.PreviewMail(dgvMain, lvwAttach, txtMain1, webMain1, PvHTML, dgvMain("clmFileName", Index).Value, Index, False)
            End If

            frmMain.ShowMail3(5, dgvMain, dgvMain("clmAccount", Index).Value, dgvMain("clmFileName", Index).Value, PvHTML, "", "", "", "", "", "", False)

        End If

    End Sub

    Private Sub エンコードを指定して開くEToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles エンコードを指定して開くEToolStripMenuItem.Click

        Dim Dialog As New frmEncoding
        Dialog.ShowDialog()
        ' Code_Header equal to "9999" skips opening entirely; the dialog is still disposed at the
        ' end.
        If Not Dialog.Code_Header = "9999" Then
            Dim Index As Integer = dgvMain.SelectedRows.Item(0).Index

            ' Returning here skips the Dispose call at the end of the method.
            If dgvMain.SelectedRows.Count > 1 Then
                MsgBox("複数のメールを同時に開くことはできません。")
                Exit Sub
            End If

            Dim PvHTMLFileName As String = IO.Path.GetTempPath & "PuffMailer\" & System.IO.Path.GetFileName(dgvMain("clmFileName", Index).Value).ToString().Replace(".txt", "") & "\temp.html"
            If PvHTML = True And Not System.IO.File.Exists(PvHTMLFileName) Then
                frmMain.PreviewMail(dgvMain, lvwAttach, txtMain1, webMain1, PvHTML, dgvMain("clmFileName", Index).Value, Index, False)
            End If

            ' The header/body codes and MIME values from the dialog fill the encoding slots that
            ' are empty in every other ShowMail3 call.
            frmMain.ShowMail3(5, dgvMain, dgvMain("clmAccount", Index).Value, dgvMain("clmFileName", Index).Value, PvHTML, Dialog.Code_Header, Dialog.Code_Body, "", Dialog.MIME_Header, Dialog.MIME_Body, "", False)

        End If
        Dialog.Dispose()

    End Sub

    Private Sub 返信RToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 返信RToolStripMenuItem.Click

        Dim Index As Integer = dgvMain.SelectedRows.Item(0).Index
        If dgvMain.SelectedRows.Count > 1 Then
            MsgBox("複数のメールを同時に開くことはできません。")
        Else

            Dim PvHTMLFileName As String = IO.Path.GetTempPath & "PuffMailer\" & System.IO.Path.GetFileName(dgvMain("clmFileName", Index).Value).ToString().Replace(".txt", "") & "\temp.html"
            If PvHTML = True And Not System.IO.File.Exists(PvHTMLFileName) Then
                frmMain.PreviewMail(dgvMain, lvwAttach, txtMain1, webMain1, PvHTML, dgvMain("clmFileName", Index).Value, Index, False)
            End If

            ' Reply differs from open only in the first ShowMail3 argument, 6.
            frmMain.ShowMail3(6, dgvMain, dgvMain("clmAccount", Index).Value, dgvMain("clmFileName", Index).Value, PvHTML, "", "", "", "", "", "", False)

        End If

    End Sub

    Private Sub 転送FToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 転送FToolStripMenuItem.Click

        Dim Index As Integer = dgvMain.SelectedRows.Item(0).Index
        If dgvMain.SelectedRows.Count > 1 Then
            MsgBox("複数のメールを同時に開くことはできません。")
        Else

            Dim PvHTMLFileName As String = IO.Path.GetTempPath & "PuffMailer\" & System.IO.Path.GetFileName(dgvMain("clmFileName", Index).Value).ToString().Replace(".txt", "") & "\temp.html"
            If PvHTML = True And Not System.IO.File.Exists(PvHTMLFileName) Then
                frmMain.PreviewMail(dgvMain, lvwAttach, txtMain1, webMain1, PvHTML, dgvMain("clmFileName", Index).Value, Index, False)
            End If

            ' Forward differs from open only in the first ShowMail3 argument, 7.
            frmMain.ShowMail3(7, dgvMain, dgvMain("clmAccount", Index).Value, dgvMain("clmFileName", Index).Value, PvHTML, "", "", "", "", "", "", False)

        End If

    End Sub

    Private Sub ファイルを開くOToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ファイルを開くOToolStripMenuItem.Click

        Dim FileName As String
        If dgvMain.SelectedRows.Count > 0 Then
            ' Unlike the other menus, this one handles every selected row; a row whose file fails
            ' to start shows its error, and the loop goes on to the next row.
            For Each SelectedRow As DataGridViewRow In dgvMain.SelectedRows
                FileName = SelectedRow.Cells("clmFileName").Value
                Try
                    ShellProcess.Start(FileName)
                Catch ex As Exception
                    MsgBox("ファイルを開けませんでした。" & vbCrLf & ex.Message)
                End Try
            Next
        Else
            MsgBox("メールが選択されていません。")
        End If

    End Sub

    Private Sub プロパティPToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles プロパティPToolStripMenuItem.Click

        If dgvMain.SelectedRows.Count > 0 Then

            Dim Index As Integer = dgvMain.SelectedRows.Item(0).Index

            If dgvMain.SelectedRows.Count > 1 Then
                MsgBox("複数のメールを同時に開くことはできません。")
                Exit Sub
            End If

            Dim FileName As String = dgvMain("clmFileName", Index).Value
            Dim FolderName As String = ""

            ' The property window is modeless and gets an empty folder name with the grid row
            ' index.
            Dim MyDialog As New frmProperty(FileName, FolderName, Index)
            MyDialog.Show()

        End If

    End Sub

    Private Sub 削除DToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 削除DToolStripMenuItem.Click

        ' Button2 (No) is the default, so pressing Enter without choosing does not delete
        ' anything.
        Dim rc As DialogResult = MessageBox.Show("メールを完全に削除しますか？", "削除の確認",
                             MessageBoxButtons.YesNo,
                             MessageBoxIcon.Exclamation,
                             MessageBoxDefaultButton.Button2)
        '何も選ばれなかった場合は、「いいえ」が選択されたとする
        If rc <> DialogResult.Yes Then
            Exit Sub
        End If

        Dim sr As System.IO.StreamReader = Nothing

        Dim BaseFileName As String
        Dim FolderName As String = ""
        Dim Buffer As String = ""
        Dim Temp As String = ""

        Dim sb As New System.Text.StringBuilder

        '対象メッセージのインデックスファイルレコードを削除
        For Each SelectedRow As DataGridViewRow In dgvMain.SelectedRows
            Buffer = SelectedRow.Cells("clmFileName").Value
            ' The mail file is deleted before the index is read, so a row whose index.txt cannot
            ' be read still loses its file.
            If IO.File.Exists(Buffer) Then '1.メール(個別ファイル)が存在する場合
                IO.File.Delete(Buffer)     '1.メールを削除
            End If

            ' Each row names its own folder, so selections spanning several folders update each
            ' folder's index separately.
            FolderName = SelectedRow.Cells("clmFolderName").Value
            Try
                'インデックスファイルを開く
                sr = New System.IO.StreamReader(FolderName & "\" & "index.txt",
                                    System.Text.Encoding.GetEncoding("UTF-8"))

                ' The bare file name is matched against field 4 (file name) of each index line.
                ' For "C:\Mail\Inbox\123.txt", the line whose file name is "123.txt" is dropped.
                BaseFileName = System.IO.Path.GetFileName(Buffer)

                ' Every line except the matching one is copied into sb, which becomes the new
                ' index contents.
                Do Until sr.Peek() < 0
                    Temp = sr.ReadLine()
                    ' Lines with four or fewer fields are always kept; because of Option Compare
                    ' Text the file-name comparison ignores case, so "123.TXT" also matches
                    ' "123.txt".
                    If Temp.Split(",").Length > 4 AndAlso Temp.Split(",")(4) = BaseFileName Then    '2.ファイル名が一致する
                    Else
                        sb.Append(Temp & vbCrLf)
                    End If
                Loop

                sr.Close()
                sr = Nothing
            Catch ex As Exception
                If sr IsNot Nothing Then
                    sr.Close()
                End If
                sr = Nothing
                MsgBox("インデックスファイル(index.txt)の読み込みに失敗しました" & vbCrLf & ex.Message)
                ' On a read failure sb is emptied and the write below is skipped, so this folder's
                ' index.txt is left as it was.
                sb.Clear()
                Continue For
            End Try

            ' Append is False, so the file is overwritten with the filtered lines; two rows in the
            ' same folder each re-read the index that the previous pass wrote, so both removals
            ' are kept.
            Dim sw As New System.IO.StreamWriter(FolderName & "\" & "index.txt",
                                                 False,
                                                 System.Text.Encoding.GetEncoding("UTF-8"))

            Try
                sw.Write(sb.ToString())
                sw.Flush()
                sw.Close()
                sw = Nothing
            Catch ex As Exception
                Try
                    sw.Close()
                    sw = Nothing
                Catch ex2 As Exception

                End Try
                MsgBox("インデックスファイル(index.txt)の更新に失敗しました" & vbCrLf & ex.Message)
            End Try
            ' Clearing per row keeps one folder's lines out of the next row's index.
            sb.Clear()
        Next
        sb = Nothing

        ' The grid rows are not removed; the window closes instead of showing stale results.
        Me.Close()

    End Sub
End Class
