' Shows the mail folders in the tree, lets the user rename folders and accounts, and loads or
' moves the mail listed in each folder's index.txt into the dgvMain grid. treFolders_AfterSelect
' and MoveMail both call ReadIndex, which clears the grid, fills it from index.txt with colours
' and sorting, and selects a row. MoveMail writes the index lines back from the grid, so the grid
' must hold the source folder's full index when it is called. A folder-level path is built from
' ROOTPATH plus a TreeNode FullPath such as "\account\folder". With Option Compare Text, the = and
' <> comparisons of these paths ignore case.
Option Compare Text

Imports System.ComponentModel
Imports System.IO
Imports System.Text

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Searches depth-first: each child is tested, then its own children are searched before the
    ''' next sibling. Both sides are lowercased, so the match ignores case.
    ''' </summary>
    Private Sub SelectTreeNode(strPath As String, Pnod As TreeNode)
        Try
            For Each nodTmp As TreeNode In Pnod.Nodes
                If nodTmp.FullPath.ToLower = strPath.ToLower Then
                    treFolders.SelectedNode = nodTmp
                    treFolders.Focus()
                    ' Exit For only leaves the loop at this depth, so the callers' loops keep
                    ' searching their remaining siblings.
                    Exit For
                End If
                SelectTreeNode(strPath, nodTmp)
            Next
        Catch ex As Exception
            MsgBox("フォルダーツリー表示エラー" + vbCrLf + ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Allows label editing except on the account's four fixed folders (receive, send, save,
    ''' trash). The nested &lt;&gt; tests reach Exit Sub only when the selected path matches none of
    ''' them.
    ''' </summary>
    Private Sub treFolders_BeforeLabelEdit(sender As Object, e As NodeLabelEditEventArgs) Handles treFolders.BeforeLabelEdit
        'フォルダー名変更
        If treFolders.SelectedNode.FullPath <> "\" + PvCURRENTACCOUNT + "\" + FOLDERRECEIVE Then
            If treFolders.SelectedNode.FullPath <> "\" + PvCURRENTACCOUNT + "\" + FOLDERSEND Then
                If treFolders.SelectedNode.FullPath <> "\" + PvCURRENTACCOUNT + "\" + FOLDERSAVE Then
                    If treFolders.SelectedNode.FullPath <> "\" + PvCURRENTACCOUNT + "\" + FOLDERTRASH Then
                        Exit Sub
                    End If
                End If
            End If
        End If
        ' Reached only when the selected node is one of the four fixed folders, so their names
        ' cannot be changed.
        e.CancelEdit = True
    End Sub

    Private Sub treFolders_AfterLabelEdit(sender As Object, e As NodeLabelEditEventArgs) Handles treFolders.AfterLabelEdit
        ' The old path and account are captured first, because the directory is moved and
        ' PvCURRENTACCOUNT is overwritten further down.
        Dim PvOldFullPath As String = treFolders.SelectedNode.FullPath
        Dim PvOldAccount As String = PvCURRENTACCOUNT
        Dim invalid As Char() = Path.GetInvalidFileNameChars()
        ' The Label is Nothing when the edit ended without a new text, and then nothing is
        ' renamed.
        If Not e.Label Is Nothing Then
            If e.Label.IndexOfAny(invalid) > -1 Then
                MsgBox("フォルダー名に使用できない文字が使われています。")
                e.CancelEdit = True
                Exit Sub
            ElseIf Trim(e.Label) = "" Then
                MsgBox("フォルダー名を入力してください。")
                e.CancelEdit = True
                Exit Sub
            End If
            Try
                'フォルダー名変更
                Dim newFullPath As String = treFolders.SelectedNode.Parent.FullPath + "\" + e.Label
                ' The new path keeps the parent's path and swaps only the last segment. For
                ' example, "\acct\old" with label "new" under parent "\acct" gives "\acct\new".
                If System.IO.Directory.Exists(ROOTPATH + newFullPath) = False Then
                    ' The directory is moved before any settings are touched, so every later step
                    ' reads files from the new location.
                    System.IO.Directory.Move(ROOTPATH + PvOldFullPath, ROOTPATH + newFullPath)
                Else
                    MsgBox("すでに同名のフォルダーが存在します。")
                    e.CancelEdit = True
                    Exit Sub
                End If
                'アカウント名変更
                If Path.GetFileName(PvOldFullPath) = PvOldAccount Then
                    ' Reached when the renamed node's last path segment equals the old account
                    ' name. The current account, the window title, the auto-receive list and the
                    ' sort file then follow the new name.
                    Me.PvCURRENTACCOUNT = e.Label.ToString
                    Me.Text = "PuffMailer -" + Me.PvCURRENTACCOUNT + "-"
                    '自動受信リスト内容変更
                    Dim strAutoAccounts As String = ReadSettings(ENVFILE, "AutoReceiveAccounts")
                    ' The setting is a "/"-separated list that is rebuilt with a slash after every
                    ' element. For example, "old/b" becomes "new/b/" after renaming old to new.
                    Dim Ws As String() = strAutoAccounts.Split("/"c)
                    Dim newList As String = ""
                    For i As Integer = 0 To Ws.Count - 1
                        If Ws(i) = PvOldAccount Then Ws(i) = Me.PvCURRENTACCOUNT
                        newList += Ws(i) & "/"
                    Next
                    WriteSettings(ENVFILE, "AutoReceiveAccounts", newList)

                    'Sortファイル内容変更
                    Dim sr As StreamReader = Nothing
                    Dim strTmp As String = ""
                    Dim strAll As String = ""
                    ' sort.txt is read as Shift-JIS from the already moved folder, so it must
                    ' exist there or the Catch below reports the error.
                    sr = New StreamReader(ROOTPATH + newFullPath + "\sort.txt", Encoding.GetEncoding("Shift-jis"))
                    While sr.Peek() >= 0
                        strTmp = sr.ReadLine()
                        ' Only the first case-insensitive occurrence of the old path in each line
                        ' is replaced. For example, "\acct\inbox 3" becomes "\new\inbox 3" when
                        ' \acct is renamed to new.
                        Dim pos As Integer = strTmp.IndexOf(PvOldFullPath, StringComparison.OrdinalIgnoreCase)
                        If pos > -1 Then
                            With strTmp
                                Dim intLen As Integer = PvOldFullPath.Length
                                Dim s1 As String = strTmp.Substring(0, pos)
                                Dim s2 As String = strTmp.Substring(pos + intLen, strTmp.Length - (pos + intLen))
                                strAll += s1 + newFullPath + s2 + vbCrLf
                            End With
                        Else
                            strAll += strTmp + vbCrLf
                        End If
                    End While
                    sr.Close()
                    sr = Nothing

                    ' The whole rewritten text is held in strAll, and the file is then overwritten
                    ' in Output mode through a free file number.
                    Dim ff As Integer = FreeFile()
                    FileOpen(ff, ROOTPATH + newFullPath + "\sort.txt", OpenMode.Output)
                    Print(ff, strAll)
                    ' FileClose with no arguments closes every file opened with FileOpen.
                    FileClose()
                End If

                ' Set only after the disk rename and any account updates succeeded; an exception
                ' skips it and cancels the label change.
                Me.PvAfterFolderNameEdit = True
            Catch ex As Exception
                MsgBox("フォルダー名の変更エラー。" & vbCrLf & ex.Message)
                e.CancelEdit = True
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Runs whenever a folder is selected. It adjusts the columns and menus for the folder type
    ''' before the PvLoading check, so they are right even while loading.
    ''' </summary>
    Private Sub treFolders_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles treFolders.AfterSelect
        Dim strPath As String = e.Node.FullPath
        ' The account is derived again here because the new node may belong to a different account
        ' than the previous selection.
        Me.PvCURRENTACCOUNT = GetAccountName()

        '宛先表示設定
        If strPath = "\" + Me.PvCURRENTACCOUNT + "\" + FOLDERSEND Then
            ' The sent folder shows the recipient column instead of the sender column.
            Me.dgvMain.Columns("clmSender").Visible = False
            Me.dgvMain.Columns("clmTo").Visible = True
        Else
            Me.dgvMain.Columns("clmSender").Visible = True
            Me.dgvMain.Columns("clmTo").Visible = False
        End If

        'ごみ箱処理
        If strPath = "\" + Me.PvCURRENTACCOUNT + "\" + FOLDERTRASH Then
            ' In the trash, the Empty and permanent-delete items replace the normal delete item;
            ' every other folder gets the reverse.
            Me.tsmiEmpty.Visible = True
            Me.完全に削除CToolStripMenuItem.Visible = True
            Me.削除DToolStripMenuItem.Visible = False
        Else
            Me.tsmiEmpty.Visible = False
            Me.削除DToolStripMenuItem.Visible = True
            Me.完全に削除CToolStripMenuItem.Visible = False
        End If

        ' While PvLoading is set, only the column and menu visibility above is applied and no mail
        ' is loaded.
        If Me.PvLoading Then Exit Sub

        Try
            ' A pending cell edit is committed before the rows are discarded; errors here are
            ' ignored.
            Me.dgvMain.CommitEdit(Me.Validate)
            Me.dgvMain.Rows.Clear()
        Catch ex As Exception
        End Try

        Me.lvwAttach.Items.Clear()
        Me.txtMain1.Text = ""
        ' The attachment list, text view and HTML view are reset so no mail from the previous
        ' folder stays visible.
        Me.webMain1.Source = New Uri(BLANKPATH)

        Me.PvCURRENTACCOUNT = GetAccountName()
        Me.Text = "PuffMailer -" + Me.PvCURRENTACCOUNT + "-"

        ' SELECTTOPROW picks the initial row: 0 selects the first mail, 1 the last, 2 none.
        ' ReadIndex is told this through 0, -1 or -2 respectively.
        Select Case SELECTTOPROW
            Case 0   'New
                If ReadIndex(Me.treFolders.SelectedNode, 0) Then
                    If PREVIEW Then PreviewMail(Nothing, Nothing, Nothing, Nothing, HTML, "", 0, False)
                    ' PvLastRow records the row just previewed, and it is set only when ReadIndex
                    ' returned True.
                    Me.PvLastRow = 0
                End If
            Case 1   'previous
                If ReadIndex(Me.treFolders.SelectedNode, -1) Then
                    If PREVIEW Then PreviewMail(Nothing, Nothing, Nothing, Nothing, HTML, "", Me.dgvMain.Rows.Count - 1, False)
                    Me.PvLastRow = Me.dgvMain.RowCount - 1
                End If
            Case 2    'none
                If ReadIndex(Me.treFolders.SelectedNode, -2) Then
                End If
        End Select
    End Sub

    ''' <summary>
    ''' The grid's pending edit is committed before any key is handled, so deletes and moves see the
    ''' current cell values.
    ''' </summary>
    Private Sub dgvMain_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvMain.KeyDown
        Me.dgvMain.CommitEdit(Me.Validate)

        Dim PvNowRow As Integer

        Select Case e.KeyCode
            Case Keys.Delete
                'メール削除
                If Me.treFolders.SelectedNode.FullPath = "\" + Me.PvCURRENTACCOUNT + "\" + FOLDERTRASH Then
                    ' In the trash, Delete removes mail permanently, and only when a row is
                    ' selected. Elsewhere it goes through DeleteMail.
                    If Me.dgvMain.SelectedRows.Count > 0 Then DeleteComplete()
                Else
                    DeleteMail()
                End If
            Case Keys.Up
                ' Up and Down move the selection by one from the first selected row and preview
                ' the new row. The first and last rows are the limits, so nothing happens at the
                ' edges.
                If Me.dgvMain.SelectedRows.Count > 0 Then
                    If Me.dgvMain.SelectedRows(0).Index > 0 Then
                        'プレビュー処理
                        PvNowRow = Me.dgvMain.SelectedRows(0).Index - 1
                        Me.dgvMain.ClearSelection()
                        Me.dgvMain.Rows(PvNowRow).Selected = True
                        If PREVIEW Then PreviewMail(Nothing, Nothing, Nothing, Nothing, HTML, "", PvNowRow, False)
                    End If
                End If
            Case Keys.Down
                If Me.dgvMain.SelectedRows.Count > 0 Then
                    Dim cntNext As Integer = Me.dgvMain.SelectedRows(0).Index
                    ' For example, with 10 rows and row 9 selected, cntNext (9) is not below 9, so
                    ' nothing moves.
                    If cntNext < Me.dgvMain.Rows.Count - 1 Then
                        'プレビュー処理
                        Me.dgvMain.ClearSelection()
                        Me.dgvMain.Rows(cntNext + 1).Selected = True
                        If PREVIEW Then PreviewMail(Nothing, Nothing, Nothing, Nothing, HTML, "", cntNext + 1, False)
                    End If
                End If
        End Select
    End Sub

    Private Function ReadIndex(nod As TreeNode, intSelected As Integer) As Boolean
        ' Only folders below an account are read. "" is rejected at once. "\acct" has no backslash
        ' from index 1 on, so it returns False, while "\acct\receive" finds one at index 5 and
        ' proceeds.
        If nod.FullPath = "" Then Return False
        'パスがルート以下であるか確認
        If nod.FullPath.IndexOf("\"c, 1) = -1 Then Return False

        Dim sr As StreamReader
        ' The loop runs once normally; it repeats only when a broken index was rebuilt by
        ' CreateIndex, so the fresh file is read again.
        Do
            'インデックス読み込み
            sr = Nothing
            Dim strTmp As String = ""   'テンポラリ
            Dim fntBold As New Font(dgvMain.Font.Name, dgvMain.Font.Size, FontStyle.Bold)
            ' Per-account colours come from receive.txt as "R-G-B" strings. When the first value
            ' is "-1", the defaults of red for new mail and black for old mail are kept.
            Dim Ws As String() = ReadSettings(ROOTPATH + "\" + Me.PvCURRENTACCOUNT + "\receive.txt", "NewMailColor,OldMailColor").Split(CChar(","))
            Dim aryNewForeColor() As String = {255, 0, 0}
            Dim aryOldForeColor() As String = {0, 0, 0}
            If Ws(0) <> "-1" Then
                aryNewForeColor = Ws(0).Split(CChar("-"))
                aryOldForeColor = Ws(1).Split(CChar("-"))
            End If

            Dim aryColor() As String
            Dim booNew As Boolean = False
            Dim newRow As Integer = 0
            Dim strTemp As String = ""
            Try
                Me.dgvMain.CommitEdit(Me.Validate)
                Me.dgvMain.Rows.Clear()
            Catch ex As Exception
                MsgBox("Validateエラー" + vbCrLf + ex.Message)
            End Try
            Try
                sr = New StreamReader(ROOTPATH + nod.FullPath + "\index.txt", Encoding.GetEncoding("UTF-8"))
                While sr.Peek() >= 0
                    strTmp = sr.ReadLine
                    If strTmp <> "" Then
                        Dim Col As String() = strTmp.Split(CChar(","))
                        ' Each index line is comma-split and cut to the grid's column count. This
                        ' drops the empty field after the trailing comma that MoveMail writes.
                        Me.dgvMain.Rows.Add(Col.Take(Me.dgvMain.ColumnCount).ToArray())

                        'カンマ変換
                        If Me.dgvMain.Rows(Me.dgvMain.RowCount - 1).Cells("clmSubject").Value.ToString.IndexOf("<COMMA>") > -1 Then
                            ' Subject, sender and recipient were stored with commas replaced by
                            ' <COMMA>, and the commas are restored here.
                            Me.dgvMain.Rows(Me.dgvMain.RowCount - 1).Cells("clmSubject").Value = Me.dgvMain.Rows(Me.dgvMain.RowCount - 1).Cells("clmSubject").Value.ToString.Replace("<COMMA>", ",")
                        End If
                        If Me.dgvMain.Rows(Me.dgvMain.RowCount - 1).Cells("clmSender").Value.ToString.IndexOf("<COMMA>") > -1 Then
                            Me.dgvMain.Rows(Me.dgvMain.RowCount - 1).Cells("clmSender").Value = Me.dgvMain.Rows(Me.dgvMain.RowCount - 1).Cells("clmSender").Value.ToString.Replace("<COMMA>", ",")
                        End If
                        If Me.dgvMain.Rows(Me.dgvMain.RowCount - 1).Cells("clmTo").Value.ToString.IndexOf("<COMMA>") > -1 Then
                            Me.dgvMain.Rows(Me.dgvMain.RowCount - 1).Cells("clmTo").Value = Me.dgvMain.Rows(Me.dgvMain.RowCount - 1).Cells("clmTo").Value.ToString.Replace("<COMMA>", ",")
                        End If

                        ' clmNew "0" marks a new mail. It gets the new-mail colour and sets
                        ' booNew; any other value uses clmForeColor, or the old-mail colour when
                        ' that is blank.
                        If Me.dgvMain.Rows(Me.dgvMain.RowCount - 1).Cells("clmNew").Value <> "0" Then
                            If Me.dgvMain.Rows(Me.dgvMain.RowCount - 1).Cells("clmForeColor").Value = "" Then
                                aryColor = aryOldForeColor
                            Else
                                aryColor = Me.dgvMain.Rows(Me.dgvMain.RowCount - 1).Cells("clmForeColor").Value.Split("-"c)
                            End If
                        Else            '!ここに条件を追加しない！
                            aryColor = aryNewForeColor
                            booNew = True
                        End If
                        newRow = Me.dgvMain.Rows.Count - 1
                        For Each cell As DataGridViewCell In Me.dgvMain.Rows(newRow).Cells
                            cell.Style.ForeColor = Color.FromArgb(aryColor(0), aryColor(1), aryColor(2))
                            ' New mail is also shown in bold. A non-empty clmBackColor, as
                            ' "R-G-B", colours every cell of the row.
                            If Me.dgvMain.Rows(newRow).Cells("clmNew").Value = "0" Then cell.Style.Font = fntBold

                            '背景色設定
                            If Me.dgvMain.Rows(newRow).Cells("clmBackColor").Value <> "" Then
                                Dim aryBackColor() As String = Me.dgvMain.Rows(newRow).Cells("clmBackColor").Value.Split("-"c)
                                cell.Style.BackColor = Color.FromArgb(aryBackColor(0), aryBackColor(1), aryBackColor(2))
                            End If
                        Next
                    End If
                End While

                sr.Close()
                ' The folder node turns red if at least one new mail was read, otherwise black.
                If booNew Then
                    nod.ForeColor = Color.Red
                Else
                    nod.ForeColor = Color.Black
                End If

                'DataGridViewソート
                If Me.PvSort <> "" Then
                    ' PvSort is a column index followed by one letter: "3a" sorts column 3
                    ' ascending, while "12d" or any letter other than a sorts column 12
                    ' descending.
                    Dim SortOrder As String = Me.PvSort.Substring(Me.PvSort.Length - 1, 1)
                    Dim ColNum As Integer = CInt(Me.PvSort.Substring(0, Me.PvSort.Length - 1))
                    Dim strCol As DataGridViewColumn = Me.dgvMain.Columns(ColNum)
                    If SortOrder.ToLower = "a" Then
                        Me.dgvMain.Sort(strCol, System.ComponentModel.ListSortDirection.Ascending)
                    Else
                        Me.dgvMain.Sort(strCol, System.ComponentModel.ListSortDirection.Descending)
                    End If
                End If

                Try
                    Me.dgvMain.ClearSelection()
                    ' -2 leaves nothing selected and -1 selects the last row. Any other value
                    ' selects that row when it exists, so an index beyond the row count selects
                    ' nothing.
                    Select Case intSelected
                        Case -2     'none
                        Case -1     'previous no preview 
                            If Me.dgvMain.Rows.Count > 0 Then
                                Me.dgvMain.Rows(Me.dgvMain.RowCount - 1).Selected = True
                                Me.dgvMain.CurrentCell = Me.dgvMain(0, Me.dgvMain.RowCount - 1)
                                ' For -1, the last row is previewed here only when the folder has
                                ' at most five rows and previewing is on.
                                If Me.dgvMain.Rows.Count <= 5 And PREVIEW Then PreviewMail(Nothing, Nothing, Nothing, Nothing, HTML, "", Me.dgvMain.RowCount - 1, False)
                            End If
                        Case Else
                            If Me.dgvMain.Rows.Count > intSelected Then
                                Me.dgvMain.Rows(intSelected).Selected = True
                                Me.dgvMain.CurrentCell = Me.dgvMain(0, intSelected)
                            End If
                    End Select
                Catch ex As Exception
                End Try
            Catch ex As Exception
                'インデックスファイル破損？
                Try
                    sr.Close()
                Catch
                End Try
                ' Any read or parse failure lands here after the reader is closed, and the user is
                ' offered a rebuild of the index.
                MsgBox("インデックス読み込みエラー" + vbCrLf + strTemp + vbCrLf + strTmp + ex.Message + "---" + ex.ToString)

                Dim cf As DialogResult = MessageBox.Show("インデックスファイル(index.txt)が壊れています。" + vbCrLf &
                       "再作成しますか？", "インデックスの破損", MessageBoxButtons.YesNo)
                If cf = DialogResult.Yes Then
                    If CreateIndex(nod.FullPath) Then
                        ' After a successful CreateIndex, the loop reads the new file again.
                        ' Answering No falls through to Exit Do, and the function returns True.
                        Continue Do
                    Else
                        ' sr is Nothing when index.txt could not be opened at all (no file yet).
                        If sr IsNot Nothing Then sr.Close()
                        sr = Nothing
                        Return False
                    End If
                End If
            End Try
            Exit Do
        Loop
        sr = Nothing
        Return True
    End Function

    ''' <summary>
    ''' Moves the selected mails' files from the source folder to the destination and appends their
    ''' index lines to the destination index.txt. It then rewrites the source index from the
    ''' unselected rows and reloads it.
    ''' </summary>
    Private Sub MoveMail(nodSource As TreeNode, nodDestination As TreeNode, Optional booReadIndex As Boolean = True)
        '********************************************************************************************
        'メール移動
        '引数：booReadIndex = True 移動元のインデックスを再読み込みする。（初期値）
        '                     False 移動元のインデックスを再読み込みしない
        '********************************************************************************************

        If IsNothing(nodDestination) Then Exit Sub
        ' Nothing happens for a missing destination, the same folder, the root, or an
        ' account-level node such as "\acct".
        If nodSource.FullPath = nodDestination.FullPath Then Exit Sub
        If nodDestination.FullPath = "" Then Exit Sub
        'パスがルート以下であるか確認
        If nodDestination.FullPath.IndexOf("\"c, 1) = -1 Then Exit Sub

        'ファイル移動
        Dim strFile As String = ""
        Dim sw As StreamWriter
        Dim booNew = False
        ' Every grid row is serialised back to an index line in grid order, so the rewritten
        ' source index follows the current sort.
        For Each datarow As DataGridViewRow In Me.dgvMain.Rows
            Dim fname As String = ""
            Dim strTmp As String = ""
            For i As Integer = 0 To Me.dgvMain.ColumnCount - 1
                ' Columns 0 to 2 have their commas replaced by <COMMA>. Every field, the last one
                ' included, is followed by a comma.
                If i = 0 Or i = 1 Or i = 2 Then
                    strTmp += Me.dgvMain.Rows(datarow.Index).Cells(i).Value.ToString.Replace(",", "<COMMA>") + ","
                Else
                    strTmp = strTmp & Me.dgvMain.Rows(datarow.Index).Cells(i).Value & ","
                End If
                ' The file name is taken from clmFileName when the column counter reaches
                ' MAILINDEXTITLES.fn.
                If i = MAILINDEXTITLES.fn Then fname = Me.dgvMain.Item("clmFileName", datarow.Index).Value
            Next
            Try
                If datarow.Selected Then
                    ' The file is moved before its line is appended to the destination index. A
                    ' failed move skips the append and goes to the Catch.
                    System.IO.File.Move(ROOTPATH + nodSource.FullPath + "\" + fname, ROOTPATH + nodDestination.FullPath + "\" + fname)
                    'Index書き込み
                    sw = New StreamWriter(ROOTPATH + nodDestination.FullPath + "\index.txt", True, Encoding.GetEncoding("UTF-8"))
                    Try
                        sw.Write(strTmp + vbCrLf)
                        sw.Flush()
                        sw.Close()
                        sw = Nothing
                    Catch ex As Exception
                        Try
                            sw.Close()
                            sw = Nothing
                        Catch
                        End Try
                        MsgBox("インデックスファイル(index.txt)の更新に失敗しました。" + vbCrLf + ex.Message)
                    End Try

                    ' Moving a new mail marks the destination node red; the destination is never
                    ' reset to black here.
                    If Me.dgvMain.Item("clmNew", datarow.Index).Value = "0" Then
                        nodDestination.ForeColor = Color.Red
                    End If
                Else        '移動されないfile.txt
                    ' Unselected rows are collected for the source index, and any new mail among
                    ' them keeps the source marked red.
                    strFile += strTmp + vbCrLf
                    If Me.dgvMain.Item("clmNew", datarow.Index).Value = "0" Then
                        booNew = True
                    End If
                End If
            Catch ex As Exception
                MsgBox("メールの移動に失敗しました。" & vbCrLf & ex.Message)
                ' A mail whose file was not moved keeps its line in the source index.
                strFile += strTmp + vbCrLf
            End Try
        Next

        'インデックス書き換え
        sw = New StreamWriter(ROOTPATH + nodSource.FullPath + "\index.txt", False, Encoding.GetEncoding("UTF-8"))
        ' The writer opened above overwrites the source index.txt completely with the kept lines,
        ' so moved mails disappear from it.
        Try
            sw.Write(strFile)
            sw.Flush()
            sw.Close()
            sw = Nothing
        Catch ex As Exception
            Try
                sw.Close()
                sw = Nothing
            Catch
            End Try
            MsgBox("インデックス(index.txt)の書き込みに失敗しました。" + vbCrLf + ex.Message)
        End Try

        If booNew Then
            nodSource.ForeColor = Color.Red
        Else
            nodSource.ForeColor = Color.Black
        End If

        Me.lvwAttach.Items.Clear()
        Me.txtMain1.Text = ""
        Me.webMain1.Source = New Uri(BLANKPATH)
        ' The grid still holds the pre-move rows here. If the first selected row was the last one,
        ' the reload selects the last row; otherwise it selects the same position, which now holds
        ' the following mail.
        If Me.dgvMain.Rows.Count > 0 And booReadIndex Then
            If Me.dgvMain.SelectedRows(0).Index = Me.dgvMain.Rows.Count - 1 Then
                Call ReadIndex(nodSource, -1)
            Else
                Call ReadIndex(nodSource, Me.dgvMain.SelectedRows(0).Index)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The Empty item is visible only while the trash is selected, as set in
    ''' treFolders_AfterSelect.
    ''' </summary>
    Private Sub tsmiEmpty_Click(sender As Object, e As EventArgs) Handles tsmiEmpty.Click
        EmptyDust(True)
    End Sub
End Class
