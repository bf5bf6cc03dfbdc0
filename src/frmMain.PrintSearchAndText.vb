Option Compare Text

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


    Private Sub ファイル名を指定して開くFToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ファイル名を指定して開くFToolStripMenuItem.Click
        Dim dlg As DialogResult
        dlg = OpenFileDialog1.ShowDialog()
        If dlg <> Windows.Forms.DialogResult.Cancel Then
            Dim strFileName As String
            strFileName = OpenFileDialog1.FileName
            Try
                Dim stmFile As IO.StreamReader = Nothing
                Dim line As String = ""
                Try
                    ' A path that does not exist is skipped with no message.
                    If IO.File.Exists(strFileName) Then
                        ' The file is always decoded as UTF-8, whatever encoding it was saved in.
                        stmFile = New IO.StreamReader(strFileName, System.Text.Encoding.GetEncoding("UTF-8"))
                        ' ReadToEnd consumes the whole file, so this loop runs at most once.
                        Do While stmFile.Peek() >= 0
                            line = stmFile.ReadToEnd
                        Loop

                        Dim OrigMail As New MailOpen(line, "", "")
                        Dim dmail As New DecodeMail(OrigMail, "", "", "", "", "")

                        Dim NewMail As New frmNewMail(strFileName, dmail, PvCURRENTACCOUNT)
                        NewMail.Text = NewMail.txtSubject.Text
                        Dim idx2 As Integer
                        ' The sender is split at the last "<". Example: """Abc"" <x@y>" gives "Abc
                        ' " and "x@y". Without "<", the whole value, stripped of angle brackets,
                        ' becomes the address.
                        idx2 = OrigMail.from.LastIndexOf("<")
                        If idx2 > -1 Then
                            NewMail.lblFrom1.Text = OrigMail.from.Substring(0, idx2).Replace("""", "")
                            NewMail.lblFrom2.Text = OrigMail.from.Substring(idx2, OrigMail.from.Length - idx2).Replace(">", "").Replace("<", "")
                        Else
                            NewMail.lblFrom1.Text = ""
                            NewMail.lblFrom2.Text = OrigMail.from.Replace("<", "").Replace(">", "")
                        End If

                        NewMail.lblDatetime.Text = OrigMail.rdate
                        NewMail.txtAddress.Text = OrigMail.to1
                        NewMail.txtCC.Text = OrigMail.Cc
                        NewMail.txtSubject.Text = Trim(OrigMail.subject)
                        NewMail.txtMain.Text = dmail.MailBody


                        ' This replaces the subject title set earlier, so the window title is the
                        ' file name.
                        NewMail.Text = IO.Path.GetFileName(strFileName)


                        Try
                            Dim itmFile As System.Windows.Forms.ListViewItem = Nothing
                            For Each strFile As String In dmail.AttachNamesJ
                                itmFile = New System.Windows.Forms.ListViewItem(strFile)
                                NewMail.lvwAttach.Items.Add(itmFile)
                            Next
                        Catch ex As Exception
                            MsgBox("添付ファイルの作成に失敗しました。" & vbCrLf & ex.Message)
                        End Try
                        NewMail.Show()
                        stmFile.Close()
                        stmFile = Nothing

                        OrigMail.Dispose()
                        dmail.Dispose()
                        OrigMail = Nothing
                        dmail = Nothing
                        GC.Collect()

                    End If
                Catch ex As Exception
                    ' Close may fail here, for example when the reader was never created, so its
                    ' error is ignored and only the original error is shown.
                    Try
                        stmFile.Close()
                        stmFile = Nothing
                    Catch
                    End Try
                    MsgBox("メールファイルを開くのに失敗しました。" & vbCrLf & ex.Message)
                End Try
            Catch ex As Exception
                MsgBox("メールファイルを開くのに失敗しました。" & vbCrLf & ex.Message)
            End Try

        End If
    End Sub

    Private Sub tsbCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbCancel.Click
        ' When no cancel is pending, a running receive (1) is cancelled, an error stop (2) is only
        ' reset, and the queue in RECEIVINGARR is emptied. If a cancel is already pending,
        ' pressing again only clears the flag.
        If CANCELED = False Then
            If RECEIVINGSTATUS <> 0 Then
                If RECEIVINGSTATUS = 1 Then CANCELED = True
                RECEIVINGSTATUS = 0
                If PvTimerInterval > 0 Then
                    tbsUnder1.Text = "自動受信待機中..."
                Else
                    tbsUnder1.Text = "自動受信OFF"
                End If
                SERVERSHOWING = False
                RECEIVINGARR.Clear()
            End If
        Else
            CANCELED = False
        End If
    End Sub

    Private Sub バージョン情報VToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles バージョン情報VToolStripMenuItem.Click
        Dim verForm As New frmVersion
        verForm.Show()
    End Sub

    Private Sub 印刷PToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 印刷PToolStripMenuItem.Click
        PrintMail()
    End Sub

    Private Sub 印刷プレビューVToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 印刷プレビューVToolStripMenuItem.Click


        ' The shared page settings are applied before previewing, so the preview uses the layout
        ' chosen in page setup.
        PrintDocument1.DefaultPageSettings = PAGESETTING
        PrintDialog1.Document = PrintDocument1
        ' Mono's preview keeps a controller that a print left (so it would print) and leaves its
        ' own one behind; with none set it takes its own, as Windows' preview always does.
        PrintDocument1.PrintController = Nothing


        Dim m_prnStr As New System.Text.StringBuilder

        For Each row As DataGridViewRow In dgvMain.SelectedRows
            m_prnStr.Append("件 名： " & dgvMain("clmSubject", row.Index).Value.ToString & vbCrLf)
            m_prnStr.Append("差出人： " & dgvMain("clmSender", row.Index).Value.ToString & vbCrLf)
            m_prnStr.Append("日　時： " & dgvMain("clmReceiveDay", row.Index).Value.ToString & vbCrLf & vbCrLf)
            m_prnStr.Append(txtMain1.Text)
            ' Only the first selected row is printed. With no selected row the print text is
            ' empty.
            Exit For
        Next
        ' PvAllString is used up page by page in PrintPage, while PvAllString2 keeps the whole
        ' text to restore it. Both must be set together.
        PvAllString = m_prnStr.ToString
        PvAllString2 = m_prnStr.ToString
        m_prnStr = Nothing


        PrintPreviewDialog1.ShowDialog()
    End Sub

    ''' <summary>
    ''' Each call prints one page: it measures how much of PvAllString fits and draws that part. If
    ''' text is left over, it trims the printed part off PvAllString and asks for another page.
    ''' Example: with 5000 characters and 1800 fitting per page, page 1 prints characters 0 to 1799
    ''' and leaves 3200 for the next call.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim strPrint As String
        Dim prnFont() As String
        ' The setting is stored as "name,size". A value without a comma makes prnFont(1) fail.
        prnFont = ReadSettings(ENVFILE, "PrintFont,PrintFontSize").Split(","c)
        Dim font As New Font(prnFont(0), prnFont(1))

        Dim linesPerPage As Integer
        Dim charsFitted As Integer
        Dim format As New StringFormat()
        Dim rect As New RectangleF(e.MarginBounds.Left, e.MarginBounds.Top, e.MarginBounds.Width, e.MarginBounds.Height)
        ' The height is one font line shorter than the margin box, so MeasureString stops before a
        ' line that would be cut off at the bottom edge.
        Dim size As New SizeF(e.MarginBounds.Width, e.MarginBounds.Height - font.GetHeight(e.Graphics))
        SetPrintPoints(e.Graphics)
        e.Graphics.MeasureString(PvAllString, font, size, format, charsFitted, linesPerPage)
        strPrint = PvAllString.Substring(0, charsFitted)
        e.Graphics.DrawString(strPrint, font, Brushes.Black, rect, format)
        If (charsFitted < PvAllString.Length) Then
            PvAllString = PvAllString.Substring(charsFitted)
            e.HasMorePages = True
        Else
            e.HasMorePages = False
            ' After the last page, the full text is restored from PvAllString2, so the next
            ' preview or print starts again from the first page.
            PvAllString = PvAllString2
        End If
    End Sub

    Private Sub ページ設定SToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ページ設定SToolStripMenuItem.Click
        PageSetupDialog1.PageSettings = PAGESETTING
        PageSetupDialog1.ShowDialog()
    End Sub

    Private Sub 検索FToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 検索FToolStripMenuItem1.Click
        SearchMail()
    End Sub

    Private Sub tsbSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSearch.Click
        SearchMail()
    End Sub

    Private Sub 検索SToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 検索SToolStripMenuItem.Click
        SearchMail()
    End Sub

    Private Sub SearchMail()
        If treFolders.SelectedNode Is Nothing Then
            Exit Sub
        End If
        Dim search As New frmSearch(PvCURRENTACCOUNT, treFolders.SelectedNode.FullPath, treFolders)
        search.ShowDialog()
        search.Dispose()
        ' The selected folder's list is reloaded after the search window closes.
        ReadIndex(treFolders.SelectedNode, -1)
    End Sub

    Private Sub エンコードを指定して開くEToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles エンコードを指定して開くEToolStripMenuItem1.Click
        OpenEncode()
    End Sub

    Private Sub OpenEncode()
        Dim form As New frmEncoding
        form.ShowDialog()
        If form.Code_Header <> "9999" Then
            Call ShowMail3(0, dgvMain, PvCURRENTACCOUNT, "", HTML, form.Code_Header, form.Code_Body, "", form.MIME_Header, form.MIME_Body, "", False)
        End If
        form.Dispose()
    End Sub

    Private Sub エンコードを指定して開くEToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles エンコードを指定して開くEToolStripMenuItem2.Click
        Dim form As New frmEncodingA
        form.ShowDialog()
        If form.Code_Attach <> "9999" AndAlso dgvMain.SelectedRows.Count > 0 Then
            Call AttachFileOpen(lvwAttach, ROOTPATH & treFolders.SelectedNode.FullPath & "\" & dgvMain("clmFileName", dgvMain.SelectedRows(0).Index).Value, "", form.MIME_Attach, form.Code_Attach)
        End If
        form.Dispose()
    End Sub

    Private Sub dgvMain_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgvMain.ColumnHeaderMouseClick
        ' PvSort holds the column index plus the first letter of the sort order. Example: column 2
        ' ascending gives "2A", descending gives "2D".
        PvSort = dgvMain.SortedColumn.Index.ToString & Me.dgvMain.SortOrder.ToString.Substring(0, 1)
    End Sub

    Private Sub txtMain1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMain1.KeyDown
        If e.KeyCode = Keys.F Then
            If e.Control Then
                ShowFind()
            End If
        ElseIf e.KeyCode = Keys.A Then
            If e.Control Then
                txtMain1.SelectAll()
            End If
        End If
    End Sub

    Private Sub 検索SToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 検索SToolStripMenuItem1.Click
        ShowFind()
    End Sub

    Private Sub ShowFind()
        Dim form2 As New frmFind2
        ' Setting Owner keeps the finder above this form. Each call opens another non-modal
        ' finder.
        form2.Owner = Me
        form2.Location = New Point(txtMain1.Location.X + 280, txtMain1.Location.Y - 50)
        form2.Activate()
        form2.Show()
    End Sub


    Private Sub コピーCToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles コピーCToolStripMenuItem.Click
        If txtMain1.SelectionLength > 0 Then
            txtMain1.Copy()
        End If
    End Sub

    Private Sub 切り取りTToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 切り取りTToolStripMenuItem.Click
        If txtMain1.SelectionLength > 0 Then
            txtMain1.Cut()
        End If
    End Sub

    Private Sub 貼り付けPToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 貼り付けPToolStripMenuItem.Click
        txtMain1.Paste()
    End Sub

    Private Sub 削除DToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 削除DToolStripMenuItem2.Click
        ' With no selection, this changes nothing.
        txtMain1.SelectedText = ""
    End Sub

    Private Sub 文字列検索FToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 文字列検索FToolStripMenuItem.Click
        ShowFind()
    End Sub

    Private Sub アカウント編集EToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles アカウント編集EToolStripMenuItem.Click
        EditAccount()
    End Sub

    Private Sub アカウント削除DToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles アカウント削除DToolStripMenuItem.Click
        DeleteAccount()
    End Sub

    Private Sub DeleteAccount()
        If PvCURRENTACCOUNT = "" Then
            MsgBox("アカウントが選択されていません。")
            Exit Sub
        End If

        ' Both confirmations default to No (Button2), so pressing Enter twice does not delete.
        If System.Windows.Forms.MessageBox.Show("アカウント「" & PvCURRENTACCOUNT & "」を削除しますか？" & vbCrLf & "*注意　メールはごみ箱に入らずに完全に削除されます。", "アカウント削除の確認", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
            If System.Windows.Forms.MessageBox.Show("********  警　告  ********" & vbCrLf & vbCrLf & "本　当　に　アカウント「" & PvCURRENTACCOUNT & "」を削除しますか？", "削除の確認", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                Dim strTarget As String = ROOTPATH & "\" & PvCURRENTACCOUNT

                Try
                    If System.IO.Directory.Exists(strTarget) Then
                        ' The account folder is deleted recursively, not moved to the trash. If a
                        ' later step fails, this deletion has already happened.
                        System.IO.Directory.Delete(strTarget, True)
                    End If
                    Dim strAccount As String
                    Dim vntAccount() As String
                    strAccount = Trim(ReadSetting(ENVFILE, "AutoReceiveAccounts"))
                    If strAccount <> "" Then
                        Dim newAccount As String = ""
                        ' AutoReceiveAccounts is a "/"-separated list. It is rebuilt without the
                        ' deleted account, matched case-insensitively, and empty entries are
                        ' dropped. Example: "a/B/c" with account "b" becomes "a/c/", keeping the
                        ' trailing slash.
                        vntAccount = strAccount.Split("/"c)

                        For Each account As String In vntAccount
                            If account.ToLower <> PvCURRENTACCOUNT.ToLower Then
                                If account <> "" Then
                                    newAccount = newAccount & account & "/"
                                End If
                            End If
                        Next


                        WriteSettings(ENVFILE, "AutoReceiveAccounts", newAccount)
                        PvAutoReceives = newAccount.Split("/"c)
                    End If

                    treFolders.Nodes(0).Nodes.Cast(Of TreeNode).First(Function(n) n.Text = PvCURRENTACCOUNT).Remove()

                    ' The folder file is saved after the node is removed, so it no longer lists
                    ' the deleted account.
                    SaveFolderFile(False)
                Catch ex As Exception
                    MsgBox("アカウントの削除に失敗しました。" & vbCrLf & ex.Message)
                End Try
            End If
        End If
    End Sub


    Private Sub treFolders_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles treFolders.KeyDown
        Select Case e.KeyCode
            Case Keys.Delete
                DeleteFolder()
            Case Keys.F2
                If PvCURRENTACCOUNT = "" Then
                    MsgBox("このフォルダーの名前は変更できません。")
                    Exit Sub
                End If
                ' Option Compare Text makes these path comparisons case-insensitive. FullPath is
                ' compared in the "\account\folder" form, which is the same form appended to
                ' ROOTPATH for disk paths.
                If (treFolders.SelectedNode.FullPath = "\" & PvCURRENTACCOUNT & "\" & FOLDERRECEIVE) OrElse (treFolders.SelectedNode.FullPath = "\" & PvCURRENTACCOUNT & "\" & FOLDERSEND) _
                    OrElse (treFolders.SelectedNode.FullPath = "\" & PvCURRENTACCOUNT & "\" & FOLDERSAVE) OrElse (treFolders.SelectedNode.FullPath = "\" & PvCURRENTACCOUNT & "\" & FOLDERTRASH) Then
                    MsgBox("このフォルダーの名前は変更できません。" & vbCrLf & "画面設定から変更してください。")
                Else
                    treFolders.SelectedNode.BeginEdit()
                End If
            Case Keys.F5
                If PvCURRENTACCOUNT = "" Then
                    Exit Sub
                End If
                tbsUnder1.Text = "未読メールの更新中..."
                ' The status text is painted before the recursive scan, which runs on the UI
                ' thread and blocks repainting.
                Me.Refresh()
                CheckNewMailFolder(treFolders.SelectedNode, True)
                If PvTimerInterval > 0 Then
                    tbsUnder1.Text = "自動受信待機中..."
                Else
                    tbsUnder1.Text = "自動受信OFF"
                End If
            Case Keys.Up
                If e.Control Then
                    FolderUp()
                End If
            Case Keys.Down
                If e.Control Then
                    FolderDown()
                End If
        End Select

        ' Ctrl+F is checked outside the Select because F has no case there.
        If e.KeyCode = Keys.F Then
            If e.Control Then
                SearchMail()
            End If
        Else

        End If
    End Sub

    ''' <summary>
    ''' Windows does not select on Ctrl+Up/Down in the tree. Mono's TreeView moves the selection
    ''' before KeyDown runs, so FolderUp and FolderDown would move the neighbouring folder; that
    ''' selection is refused here. Setting the node the tree already has clears Mono's keyboard
    ''' mark, which a refused selection keeps, so the folder's own selection that follows passes.
    ''' </summary>
    Private Sub treFolders_BeforeSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles treFolders.BeforeSelect
        If e.Action = TreeViewAction.ByKeyboard AndAlso (Control.ModifierKeys And Keys.Control) = Keys.Control Then
            e.Cancel = True
            treFolders.SelectedNode = treFolders.SelectedNode
        End If
    End Sub

    Private Sub メールファイルを開くWToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles メールファイルを開くWToolStripMenuItem.Click
        If dgvMain.SelectedRows.Count > 0 Then
            Dim intRow As Integer = dgvMain.SelectedRows(0).Index
            Dim strPath As String = ROOTPATH & treFolders.SelectedNode.FullPath & "\" & dgvMain("clmFileName", intRow).Value
            Try
                ShellProcess.Start(strPath)
            Catch ex As Exception
                MsgBox("メールファイルを開く際にエラーが発生しました。" & vbCrLf & ex.Message)
            End Try
        Else
            MsgBox("メールが選択されていません。")
        End If
    End Sub

    ''' <summary>
    ''' A folder turns red only when its own index.txt has an unread line. Subfolders are marked by
    ''' their own files through the recursion. A missing index.txt leaves the folder black.
    ''' </summary>
    Private Sub CheckNewMailFolder(ByVal nodParent As TreeNode, ByVal booSubFolder As Boolean)
        Dim strLine As String
        Dim vntLine As String()
        Dim booNew As Boolean = False

        If IO.File.Exists(ROOTPATH & nodParent.FullPath & "\index.txt") Then
            Dim stmIndex As New IO.StreamReader(ROOTPATH & nodParent.FullPath & "\index.txt", System.Text.Encoding.GetEncoding("UTF-8"))
            Try
                Do While stmIndex.Peek() >= 0
                    strLine = stmIndex.ReadLine()
                    If Trim(strLine) <> "" Then
                        vntLine = Trim(strLine).Split(","c)
                        ' The tenth comma-separated field being "0" marks an unread mail. The scan
                        ' stops at the first one found.
                        If vntLine(9) = "0" Then
                            booNew = True
                            Exit Do
                        End If
                    End If
                Loop
                stmIndex.Close()
                stmIndex = Nothing
            Catch ex As Exception
                Try
                    stmIndex.Close()
                    stmIndex = Nothing
                Catch
                    ' This message appears only when closing the reader also fails. Otherwise a
                    ' read error just leaves booNew False.
                    MsgBox("インデックスファイル(index.txt)の更新に失敗しました" & vbCrLf & ex.Message)
                End Try
            End Try
        End If

        Try
            If booNew Then
                nodParent.ForeColor = Color.Red
            Else
                nodParent.ForeColor = Color.Black
            End If
            If booSubFolder Then
                For Each nodFolder As TreeNode In nodParent.Nodes
                    CheckNewMailFolder(nodFolder, True)
                Next
            End If
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & "CheckNewMailFolder")
        End Try
    End Sub

    Private Sub 未読の更新NToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 未読の更新NToolStripMenuItem.Click
        If treFolders.SelectedNode Is Nothing Then Exit Sub
        If PvCURRENTACCOUNT = "" Then
            Exit Sub
        End If
        tbsUnder1.Text = "未読メールの更新中..."
        Me.Refresh()
        CheckNewMailFolder(treFolders.SelectedNode, True)
        If PvTimerInterval > 0 Then
            tbsUnder1.Text = "自動受信待機中..."
        Else
            tbsUnder1.Text = "自動受信OFF"
        End If
    End Sub


    Public Function ReadIndexAndPreview(ByVal i As Integer, Optional ByVal booLast As Boolean = False, Optional ByVal booCheckNew As Boolean = False) As Boolean
        ' Only the currently selected folder is reloaded. With booCheckNew set, the whole tree is
        ' rescanned from the first root node.
        ReadIndex(treFolders.SelectedNode, -1)

        If booCheckNew Then
            CheckNewMailFolder(treFolders.Nodes(0), True)
        End If
        Return True
    End Function

    Private Sub treFolders_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles treFolders.Click
        dgvMain.Focus()
    End Sub

    Private Sub ヘルプの表示VToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ヘルプの表示VToolStripMenuItem.Click
        Try
            ShellProcess.Start(ROOTPATH & "\help.chm")
        Catch ex As Exception
            MsgBox("ヘルプを開く際にエラーが発生しました。" & vbCrLf & ex.Message)
        End Try
    End Sub

    Private Sub 印刷フォント設定FToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 印刷フォント設定FToolStripMenuItem.Click
        Dim prnFont() As String
        prnFont = ReadSettings(ENVFILE, "PrintFont,PrintFontSize").Split(","c)
        Dim form As New frmSettingFont2(prnFont(0), prnFont(1))
        form.ShowDialog()
        If form.fontname <> "" Then
            ' Nothing is written when the dialog returns an empty font name.
            WriteSettings(ENVFILE, "PrintFont,PrintFontSize", form.fontname & "," & form.fontsize)
        End If
        form.Dispose()
    End Sub


    Private Sub txtMain1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtMain1.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then

            Dim intIndex As Integer = txtMain1.GetCharIndexFromPosition(New Point(e.X, e.Y))
            ' Read before Focus: Mono selects the whole text when the box takes the focus.
            Dim intSelLength As Integer = txtMain1.SelectionLength
            txtMain1.Focus()
            ' The caret moves to the click point only when nothing is selected, so an existing
            ' selection survives a right-click.
            If intSelLength <= 0 Then
                txtMain1.Select(intIndex, 0)
            End If


            Dim strTarget As String
            Dim intSelStart As Integer
            Dim intStart As Integer
            Dim intEnd As Integer


            strTarget = txtMain1.Text
            intSelStart = txtMain1.SelectionStart
            If intSelStart < 0 Then
                tsmURL.Visible = False
                tsmMail.Visible = False
                Exit Sub
            End If


            intStart = strTarget.LastIndexOf(" ", intSelStart) + 1
            If intStart < strTarget.LastIndexOf(vbCrLf, intSelStart) + 1 Then
                intStart = strTarget.LastIndexOf(vbCrLf, intSelStart) + 1
            End If
            intEnd = strTarget.IndexOf(vbCrLf, intSelStart)


            If intEnd <= strTarget.IndexOf(vbCrLf, intSelStart) Then
                intEnd = strTarget.IndexOf(vbCrLf, intSelStart)
                If intEnd = -1 Then
                    intEnd = strTarget.Length
                End If
            End If
            Dim strLine As String = strTarget.Substring(intStart, intEnd - intStart)

            ' A segment that contains "http" shows the URL item and returns before the address
            ' scan below, so tsmMail and tsmAddress keep their previous visibility.
            If strLine <> "" Then
                If strLine.IndexOf("http") > -1 Then
                    tsmURL.Visible = True
                    Exit Sub
                Else
                    tsmURL.Visible = False
                End If
            End If


            Dim strPrevious As String = ""
            Dim strNext As String = ""
            Dim intChar As Integer = 0
            Dim booPrevious As Boolean = False
            Dim booNext As Boolean = False
            Dim strNear As String = ""

            Do Until booPrevious = True And booNext = True
                If booPrevious = False AndAlso intSelStart - intChar < 0 Then
                    intStart = 0
                    booPrevious = True
                End If
                If booNext = False AndAlso intSelStart + intChar >= strTarget.Length Then
                    intEnd = strTarget.Length
                    booNext = True
                End If

                If booPrevious = False Then
                    Try
                        strPrevious = strTarget.Substring(intSelStart - intChar, 1)
                        If System.Text.RegularExpressions.Regex.IsMatch(strPrevious, "[-_.a-zA-Z0-9@]") = False Then
                            intStart = intSelStart - intChar + 1
                            booPrevious = True
                        End If
                    Catch ex As Exception
                        Exit Sub
                    End Try
                End If
                If booNext = False Then
                    Try
                        strNext = strTarget.Substring(intSelStart + intChar, 1)
                        If System.Text.RegularExpressions.Regex.IsMatch(strNext, "[-_.a-zA-Z0-9@]") = False Then
                            intEnd = intSelStart + intChar
                            booNext = True
                        End If
                    Catch ex As Exception
                        Exit Sub
                    End Try
                End If
                intChar += 1
            Loop
            ' If the caret character is itself outside the allowed set, intStart ends one past
            ' intEnd. Substring then throws, strNear stays empty and the address items are hidden.
            Try
                strNear = strTarget.Substring(intStart, intEnd - intStart)
            Catch ex As Exception
            End Try
            If strNear <> "" And strNear.IndexOf("@") > -1 Then
                tsmMail.Visible = True
                tsmAddress.Visible = True
            Else
                tsmMail.Visible = False
                tsmAddress.Visible = False
            End If
        End If
    End Sub

    Private Sub ブラウザで開くBToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmURL.Click
        Dim strURL As String = ""
        Dim strTarget As String = txtMain1.Text
        Dim intStart As Integer
        Dim intEnd As Integer
        intStart = txtMain1.SelectionStart
        If intStart < 0 Then
            Exit Sub
        End If
        Dim strTop As String = strTarget.Substring(0, Math.Min(intStart + 5, strTarget.Length))
        Dim intURLStart As Integer = strTop.LastIndexOf("http://")
        Dim intsURLStart As Integer = strTop.LastIndexOf("https://")
        Dim intURL As Integer = 0
        ' The nearer of the two schemes before the caret starts the URL. With neither found,
        ' intURL is -1. Substring below then throws, and the catch clears the URL.
        If intURLStart > intsURLStart Then
            intURL = intURLStart
        Else
            intURL = intsURLStart
        End If

        ' The URL ends at the nearer of the next line break and the next space after the caret. It
        ' falls back to the space, then to the end of the text.
        intEnd = strTarget.IndexOf(vbCrLf, intStart)
        If strTarget.IndexOf(" "c, intStart) > -1 AndAlso intEnd > strTarget.IndexOf(" "c, intStart) Then
            intEnd = strTarget.IndexOf(" "c, intStart)
        End If
        If intEnd = -1 Then
            intEnd = strTarget.IndexOf(" "c, intStart)
        End If
        If intEnd = -1 Then
            intEnd = strTarget.Length
        End If

        Try
            strURL = strTarget.Substring(intURL, intEnd - intURL)
            Dim strEnd As String = ""
            Do Until strURL.Length <= 0
                strEnd = strURL.Substring(strURL.Length - 1, 1)
                If System.Text.RegularExpressions.Regex.IsMatch(strEnd, "[-_.!~*'()a-zA-Z0-9;/?:@&=+$,%#]") Then
                    Exit Do
                Else
                    strURL = strURL.Substring(0, strURL.Length - 1)
                End If
            Loop

        Catch ex As Exception
            MsgBox("ブラウザでURLを開けませんでした。" & vbCrLf & ex.Message)
            strURL = ""
        End Try

        If ALERTBROWSER = True Then
            Dim formAlert As New frmAlertB(strURL)
            formAlert.ShowDialog()
            If formAlert.YesNo = False Then
                Exit Sub
            End If
            If formAlert.NeverShow Then
                ALERTBROWSER = False
                WriteSettings(ENVFILE, "AlertBrowser", "0")
            End If
            ' The alert dialog may change the address, so its ModifiedURL is what gets opened.
            strURL = formAlert.ModifiedURL
            formAlert.Dispose()
        End If

        If strURL <> "" Then
            Try
                ShellProcess.Start(strURL)
            Catch ex As Exception
                MsgBox("ブラウザを開くのに失敗しました。アドレスが正しくない可能性があります。" & vbCrLf & "アドレスを手動で修正してください。" & vbCrLf & ex.Message)
            End Try
        End If
    End Sub

    Private Sub 文字コードを指定して受信CToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 文字コードを指定して受信CToolStripMenuItem.Click
        If PvCURRENTACCOUNT = "" Then
            MsgBox("アカウントが選択されていません。")
            Exit Sub
        End If
        ReceiveCode()
    End Sub

    Private Sub Receive()
        If PvCURRENTACCOUNT <> "" Then
            ' RECEIVINGSTATUS 1 means a receive is already running, so a second thread is not
            ' started.
            If RECEIVINGSTATUS <> 1 Then
                RECEIVINGSTATUS = 1
                RECEIVINGARR.Add(PvCURRENTACCOUNT)
                Dim account As ReceiveParm
                account.Account = PvCURRENTACCOUNT
                account.LastAccount = True
                Dim threadReceive As New System.Threading.Thread( _
                New System.Threading.ParameterizedThreadStart(AddressOf MailReceiveSub))
                ' As a background thread it does not keep the process alive when the main window
                ' closes.
                threadReceive.IsBackground = True
                threadReceive.Start(account)
            End If
            ' This runs right after the thread starts, without waiting for it, so the marks
            ' reflect the folders as they were before this receive.
            CheckNewMailFolder(treFolders.Nodes(0), True)
        End If
    End Sub
End Class
