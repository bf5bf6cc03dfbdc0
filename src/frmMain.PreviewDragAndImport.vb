Option Compare Text

Imports System.ComponentModel

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナーで必要です。

    Private Sub treFolders_DragDrop(sender As Object, e As DragEventArgs) Handles treFolders.DragDrop

        'メールを移動

        Dim tre1 As TreeView = CType(sender, TreeView)
        ' The drop point in e.X and e.Y is in screen coordinates, so it is converted to tree
        ' client coordinates before looking up the target node.
        Dim selectNode As TreeNode = tre1.GetNodeAt(tre1.PointToClient(New System.Drawing.Point(e.X, e.Y)))
        If selectNode Is Nothing Then Exit Sub
        ' A String payload is a mail dragged from dgvMain, and a TreeNode payload is a folder
        ' started by treFolders_ItemDrag. DragOver allows only these two.
        If e.Data.GetDataPresent(GetType(String)) = True Then

            'メール→フォルダー

            If selectNode.FullPath = "" OrElse selectNode.Parent.FullPath = "" Then
                ' This rejects the node with an empty path and its direct children, the account
                ' nodes. Mail can only go into folders below an account.
                MsgBox("このフォルダーにはメールを移動できません。")
                Exit Sub
            End If
            ' SelectedNode is the folder whose mails are listed, so dropping onto that same folder
            ' does nothing.
            If tre1.SelectedNode.FullPath = selectNode.FullPath Then Exit Sub

            MoveMail(tre1.SelectedNode, selectNode, False)

            'dgvMainから選択されたメールを削除

            dgvMain.CommitEdit(CInt(Me.Validate()))

            ' selected1 ends as the smallest index among the removed rows. Example: removing rows
            ' 3 and 5 of 10 leaves selected1 = 3, which then shows the row that was 4.
            Dim selected1 As Integer = -1
            For Each r1 As DataGridViewRow In dgvMain.SelectedRows()

                If selected1 = -1 Or r1.Index < selected1 Then selected1 = r1.Index
                dgvMain.Rows.Remove(r1)

            Next

            ' This clamps the index when the removed rows were at the end. Example: removing rows
            ' 3 and 4 of 5 leaves 3 rows, so selected1 drops from 3 to 2. With no rows left it
            ' becomes -1.
            If selected1 > dgvMain.Rows.Count - 1 Then selected1 = dgvMain.Rows.Count - 1

            If selected1 > -1 Then

                If dgvMain.Rows.Count > 0 Then

                    ' The remaining row at selected1 is previewed and reselected.
                    PvLastRow = selected1
                    If PREVIEW Then PreviewMail(Nothing, Nothing, Nothing, Nothing, HTML, "", selected1)
                    dgvMain.ClearSelection()
                    dgvMain.Rows(selected1).Selected = True
                    ' PvAfterSelect makes dgvMain_RowValidating cancel the next row validation
                    ' once, so the row chosen here stays selected.
                    PvAfterSelect = True

                End If

            Else

                ' This branch runs when no row is left or none was selected. The preview is
                ' cleared instead.
                lvwAttach.Clear()
                txtMain1.Text = ""
                webMain1.Source = New Uri(BLANKPATH)

            End If

        ElseIf e.Data.GetDataPresent(GetType(TreeNode)) = True Then

            'フォルダー→フォルダー

            If tre1.SelectedNode.FullPath = "\" & PvCURRENTACCOUNT & "\" & FOLDERRECEIVE _
            Or tre1.SelectedNode.FullPath = "\" & PvCURRENTACCOUNT & "\" & FOLDERSEND _
            Or tre1.SelectedNode.FullPath = "\" & PvCURRENTACCOUNT & "\" & FOLDERSAVE _
            Or tre1.SelectedNode.FullPath = "\" & PvCURRENTACCOUNT & "\" & FOLDERTRASH _
            Or tre1.SelectedNode.Parent.FullPath = "" Then
                ' The four fixed folders of the current account and the account nodes themselves
                ' cannot be dragged.
                MsgBox("このフォルダーはドラッグ＆ドロップで移動できません。")
                Exit Sub
            End If

            ' Disk paths are ROOTPATH plus the tree's "\account\folder" path. Example: dragging
            ' "\acc\A\B" onto "\acc\C" moves ROOTPATH\acc\A\B to ROOTPATH\acc\C\B.
            Dim selectedFrom As String = ROOTPATH & tre1.SelectedNode.FullPath
            Dim selectedFromParent As String = ROOTPATH & tre1.SelectedNode.Parent.FullPath
            Dim selectedTo As String = ROOTPATH & selectNode.FullPath
            Dim selectedMove As String = ROOTPATH & selectNode.FullPath & "\" & tre1.SelectedNode.Text

            ' Dropping a folder onto its current parent would move it to where it already is, so
            ' nothing is done.
            If selectedFromParent = selectedTo Then Exit Sub

            Try
                ' The directory is moved on disk before the tree changes, so a failed move leaves
                ' the tree untouched.
                System.IO.Directory.Move(selectedFrom, selectedMove)
            Catch ex As Exception
                MsgBox("フォルダーの移動中にエラーが発生しました。" & vbCrLf & ex.Message)
                Exit Sub
            End Try
            ' A new empty node is appended under the target instead of moving the old node. Its
            ' children come from GetSubfolders after the old node is removed.
            Dim newNode As TreeNode = New TreeNode
            newNode.Text = tre1.SelectedNode.Text
            selectNode.Nodes.Insert(selectNode.Nodes.Count, newNode)
            ' The old node's Text was copied above. Removing it also drops its subtree, and the
            ' new node becomes the selection.
            tre1.SelectedNode.Remove()
            tre1.SelectedNode = newNode
            GetSubfolders(newNode)
            ' The folder file is saved only after the tree reflects the move.
            SaveFolderFile(False)

        End If

    End Sub

    Private Sub treFolders_DragOver(sender As Object, e As DragEventArgs) Handles treFolders.DragOver

        'メール(dgvMain の "string")とフォルダー(TreeNode)だけ移動できる。SelectedNode は移動元なので変えない

        If e.Data.GetDataPresent(GetType(String)) OrElse e.Data.GetDataPresent(GetType(TreeNode)) Then
            ' Move is the only effect offered, so a drop never copies.
            e.Effect = DragDropEffects.Move
        Else
            e.Effect = DragDropEffects.None
        End If

    End Sub

    Private Sub treFolders_ItemDrag(sender As Object, e As ItemDragEventArgs) Handles treFolders.ItemDrag

        'フォルダーのドラッグ開始。treFolders_DragDrop は SelectedNode を移動元にする

        treFolders.SelectedNode = CType(e.Item, TreeNode)
        ' The TreeNode itself is the drag data, which makes treFolders_DragDrop take its
        ' folder-to-folder branch.
        treFolders.DoDragDrop(e.Item, DragDropEffects.Move)

    End Sub

    Private Sub dgvMain_RowValidating(sender As Object, e As DataGridViewCellCancelEventArgs) Handles dgvMain.RowValidating

        ' This is a one-shot flag: it cancels a single validation, then clears itself so later row
        ' changes validate normally.
        If PvAfterSelect = True Then
            PvAfterSelect = False
            e.Cancel = True
            dgvMain.Focus()

        End If

    End Sub

    Private Sub インポートIToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles インポートIToolStripMenuItem.Click

        If OpenFileDialog1.ShowDialog = DialogResult.OK Then

            Dim objCSV As System.IO.StreamReader = Nothing
            Try

                ' Imported mails go into the folder selected in the tree at the time of import.
                Dim strPath As String = ROOTPATH & treFolders.SelectedNode.FullPath & "\"
                ' The import file is read as Shift-JIS.
                objCSV = New System.IO.StreamReader(OpenFileDialog1.FileName, System.Text.Encoding.GetEncoding(Trim("Shift-JIS")))
                Dim sb1 As New System.Text.StringBuilder
                Dim strData As String = ""
                Dim buff As String = ""
                Dim rnum As Integer
                Dim Cntr As Integer = 1
                Dim r1 As New Random

                Do While objCSV.Peek() >= 0

                    ' Cntr is the number of the mail being read. The form is refreshed each line
                    ' because the loop runs on the UI thread.
                    tbsUnder1.Text = Cntr & "件取り込み中..."
                    Me.Refresh()

                    strData = objCSV.ReadLine()

                    sb1.Append(strData & vbCrLf)
                    ' A line holding only "." ends one mail. That line is appended before this
                    ' check, so it stays in the mail's file.
                    If strData = "." Then

                        buff = Format(Now, "yyyyMMddHHmmss") & r1.Next(9999).ToString & ".txt"
                        rnum = FreeFile()
                        FileOpen(rnum, strPath & buff & ".txt", OpenMode.Output)
                        Print(rnum, sb1.ToString & vbCrLf)
                        ' FileClose with no argument closes every file opened with FileOpen.
                        FileClose()
                        sb1.Clear()
                        Cntr += 1

                    End If

                Loop

                objCSV.Close()
                objCSV = Nothing

                ' Text after the last "." line is left in sb1 and is written beside the source
                ' file, under its name plus "2". If the file ended on ".", that file holds only
                ' line breaks.
                rnum = FreeFile()
                FileOpen(rnum, OpenFileDialog1.FileName & "2", OpenMode.Output)
                Print(rnum, sb1.ToString & vbCrLf)
                FileClose()

                sb1 = Nothing
                tbsUnder1.Text = "インデックスの再作成中..."
                Me.Refresh()
                ' The folder list is reloaded only when CreateIndex reports success.
                If CreateIndex(treFolders.SelectedNode.FullPath) = True Then ReadIndex(treFolders.SelectedNode, -2)

                If PvTimerInterval > 0 Then
                    tbsUnder1.Text = "自動受信待機中..."
                Else
                    tbsUnder1.Text = "自動受信OFF"
                End If
                MsgBox("完了")

            Catch ex As Exception
                ' Mail files written before the error stay in the folder.
                If objCSV IsNot Nothing Then objCSV.Close()
                MsgBox("インポートエラー" & vbCrLf & ex.Message)
                Exit Sub
            End Try

        End If

    End Sub

    Private Function ModifyAddress(strAddress As String) As String

        ' A value that is blank once double quotes are removed gives an empty result.
        If Trim(strAddress.Replace(Chr(34), "")) = "" Then Return ""

        Dim returnAddress As String = ""
        Dim aName() As String = strAddress.Replace(Chr(34), "").Split(",")
        Dim sb1 As New System.Text.StringBuilder
        Dim aName2() As String
        Dim buff As String = ""

        For Each value As String In aName

            ' Empty entries, such as the one after a trailing comma, are dropped.
            If Trim(value) = "" Then Continue For

            If Trim(value).IndexOf(" ") > -1 Then

                aName2 = Trim(value).Split(" ")
                For Each value2 As String In aName2
                    ' Words without "@" are kept as parts of the display name.
                    If value2.IndexOf("@"c) = -1 Then
                        buff = buff & " " & value2
                    Else
                        If value2.StartsWith("<") And value2.EndsWith(">") Then
                            buff = buff & " " & value2
                        Else
                            Dim startPos As Integer = value2.IndexOf("<"c)
                            Dim endPos As Integer = value2.IndexOf(">"c)
                            ' A word gets brackets when it lacks "<" or ">" or they are in the
                            ' wrong order. A word such as "Name<a@b>" is kept as it is.
                            If startPos = -1 Or endPos = -1 Or startPos > endPos Then
                                buff = buff & " <" & value2 & ">"
                            Else
                                buff = buff & " " & value2
                            End If
                        End If
                    End If
                Next
                ' Every rebuilt entry ends with a comma, so the result keeps a trailing comma.
                sb1.Append(buff & ",")
                buff = ""
            Else
                ' An entry without a space is appended untrimmed. An entry with no "@" ends with
                ' the Japanese comma "、" instead of ",".
                If value.IndexOf("@") > -1 Then
                    sb1.Append(value & ",")
                Else
                    sb1.Append(value & "、")
                End If
            End If

        Next

        returnAddress = sb1.ToString
        sb1 = Nothing
        Return returnAddress

    End Function

    Public Sub PreviewMail(ByRef dMain As DataGridView, ByRef lAttach As ListView, ByRef tMain1 As TextBox,
                           ByRef wMain1 As Microsoft.Web.WebView2.WinForms.WebView2, bHTML As Boolean, strFilePath As String, i As Integer, Optional booLast As Boolean = False)

        'メールを読み込み

        Dim timframemain As Boolean = False
        ' Nothing passed for the grid means the main form's own controls are used. Only in that
        ' case is tmrOpen started at the end.
        If IsNothing(dMain) Then timframemain = True

        If IsNothing(dMain) Then dMain = dgvMain
        If IsNothing(lAttach) Then lAttach = lvwAttach
        If IsNothing(tMain1) Then tMain1 = txtMain1
        If IsNothing(wMain1) Then wMain1 = webMain1

        Dim objFile As System.IO.StreamReader = Nothing
        Dim strMail As String = ""

        '-1はチェックシートなど

        If i < 0 Then Exit Sub
        ' booLast is applied after the negative check, so a negative i still exits even when the
        ' last row is asked for.
        If booLast = True Then i = dMain.Rows.Count - 1
        If dMain.Rows.Count > i And dMain.Rows.Count > 0 Then

            ' An empty path is built from the selected folder and the row's clmFileName cell.
            If strFilePath = "" Then strFilePath = ROOTPATH & treFolders.SelectedNode.FullPath & "\" & dMain.Item("clmFileName", i).Value

            Dim aName1() As String
            Dim aName2() As String
            Dim hasHTML As Boolean = False
            Dim aID() As String

            Dim attachnamestr2 As String = ""
            '文字コードを取得　※↓
            Dim charcode As String = "ISO-2022-JP"

            ' The attachment list is cleared before the file is read, so a failed read leaves it
            ' empty.
            lAttach.Items.Clear()
            aID = Nothing

            Try

                If System.IO.File.Exists(strFilePath) = True Then

                    'メール本文読み込み

                    objFile = New System.IO.StreamReader(strFilePath, System.Text.Encoding.GetEncoding(DEFAULTRECEIVECODE))
                    ' ReadToEnd consumes the whole file, so this loop runs at most once.
                    Do While objFile.Peek() >= 0
                        strMail = objFile.ReadToEnd
                    Loop
                    objFile.Close()
                    objFile = Nothing

                    Dim mailo As New MailOpen(strMail, "", "")
                    Dim mm As New DecodeMail2(mailo, "")

                    'メール本文

                    tMain1.Text = mm.MailBody

                    '添付あり?

                    If IsNothing(dMain.Item("clmAttach", i).Value) = False Then

                        ' The three space-separated lists are read as parallel: the same index
                        ' gives the display name, the stored name and the content ID of one part.
                        aName1 = mm.AttachNamesJ.ToString.Split(" ")
                        aName2 = mm.AttachNames.ToString.Split(" ")
                        aID = mm.ContentIDS.ToString.Split(" ")

                        'リストビューに添付ファイル名表示

                        For cnt As Integer = 0 To aName1.Count - 1

                            If aName1(cnt) = "" Then Continue For

                            Dim lvi As New ListViewItem(aName1(cnt))
                            Try
                                ' If aID has fewer entries, the error is shown, and the item is
                                ' still added with no Tag.
                                lvi.Tag = aID(cnt)
                            Catch ex As Exception
                                MsgBox(ex.Message)
                            End Try
                            lAttach.Items.Add(lvi)

                            ' A part stored as "temp.html" marks the mail as HTML and is the first
                            ' entry passed to DecodeMail3.
                            If aName2(cnt) = "temp.html" Then
                                hasHTML = True
                                attachnamestr2 = attachnamestr2 & aName2(cnt) & ","
                            End If

                            'ContentIDの画像(HTMLメールで本文に添付画像を貼り付け)

                            If hasHTML = True And (aName2(cnt).ToLower.EndsWith(".gif") Or aName2(cnt).ToLower.EndsWith(".jpg") _
                                Or aName2(cnt).ToLower.EndsWith(".jpeg") Or aName2(cnt).ToLower.EndsWith(".png") Or aName2(cnt).ToLower.EndsWith(".bmp")) _
                                Or hasHTML = True And aID(cnt) <> "X" And aID(cnt) <> "" Then
                                ' This runs only after temp.html has been seen. Image parts, and
                                ' parts with a content ID other than "X" or empty, are then added
                                ' to the list. Parts listed before temp.html are never added.
                                attachnamestr2 = attachnamestr2 & aName2(cnt) & ","
                            End If

                        Next

                    Else

                        ' Without attachments aName2 is one empty element and aID stays Nothing.
                        ReDim aName2(0)

                    End If

                    ' The view is blanked first, so it stays blank when no HTML file is produced.
                    wMain1.Source = New Uri(BLANKPATH)
                    If bHTML = True Then

                        If hasHTML = True Then

                            Dim dechtml As New DecodeMail3(mailo,
                                                            attachnamestr2, "", "", "", "")

                            ' An empty return means no HTML file was written, and the view stays
                            ' blank.
                            Dim returnfp As String = dechtml.OpenAttach("temp.html", "", System.IO.Path.GetFileName(strFilePath), -1, 0)

                            If returnfp <> "" Then

                                'charset

                                Dim stfmt As System.IO.StreamWriter
                                ' Without a charset the default receive encoding is used. An
                                ' unknown charset name makes GetEncoding throw; the default is
                                ' used then, and charcode is cleared.
                                If dechtml.HTML_Charset = "" Then
                                    objFile = New System.IO.StreamReader(returnfp, System.Text.Encoding.GetEncoding(DEFAULTRECEIVECODE))
                                    charcode = DEFAULTRECEIVECODE
                                Else
                                    Try
                                        objFile = New System.IO.StreamReader(returnfp, System.Text.Encoding.GetEncoding(dechtml.HTML_Charset))
                                        charcode = dechtml.HTML_Charset
                                    Catch ex As Exception
                                        objFile = New System.IO.StreamReader(returnfp, System.Text.Encoding.GetEncoding(DEFAULTRECEIVECODE))
                                        charcode = ""
                                    End Try
                                End If

                                Do While objFile.Peek() >= 0
                                    strMail = objFile.ReadToEnd
                                Loop
                                objFile.Close()
                                objFile = Nothing

                                'cid:の変換
                                '一時ファイル名

                                Try
                                    ' Each "cid:" or "CID:" reference is replaced by the stored
                                    ' name at the same index. Any error stops the replacing
                                    ' silently, for example when aID is Nothing.
                                    For cnt As Integer = 0 To aID.Count - 1
                                        If aID(cnt).ToString <> "X" Then
                                            strMail = strMail.Replace("cid:" & aID(cnt).ToString, aName2(cnt))
                                            strMail = strMail.Replace("CID:" & aID(cnt).ToString, aName2(cnt))
                                        End If
                                    Next
                                Catch ex As Exception
                                End Try

                                '文字コードはそのまま保存
                                If PvHTMLENCODESWITCH = True AndAlso charcode <> "" Then
                                    ' When the switch is on and a charset is known, the file is
                                    ' rewritten in that charset. Otherwise the StreamWriter
                                    ' default, UTF-8, is used.
                                    stfmt = New System.IO.StreamWriter(returnfp, False, System.Text.Encoding.GetEncoding(charcode))
                                Else
                                    stfmt = New System.IO.StreamWriter(returnfp)
                                End If
                                stfmt.Write(strMail)
                                stfmt.Close()
                                stfmt = Nothing

                                wMain1.Source = New Uri(returnfp)

                                dechtml = Nothing

                            End If

                        Else

                            ' Mails without an HTML part are shown as HTML-encoded text. The mail
                            ' file name minus ".txt" names a separate temp folder.
                            Dim strfn4 As String = System.IO.Path.GetFileName(strFilePath)
                            strfn4 = strfn4.Replace(".txt", "")

                            'メールのファイル名を名前に使用

                            'フォルダー作成

                            Dim strtempfp As String = System.IO.Path.GetTempPath & "PuffMailer\" & strfn4 & "\"

                            If System.IO.Directory.Exists(strtempfp) = False Then
                                Try
                                    System.IO.Directory.CreateDirectory(strtempfp)
                                Catch ex As Exception
                                    MsgBox("一時フォルダー作成エラー" & vbCrLf & ex.Message)
                                End Try
                            End If

                            'HTML

                            Dim ff7 As Integer = FreeFile()
                            FileOpen(ff7, strtempfp & "temp.html", OpenMode.Output, OpenAccess.Default, OpenShare.Default, -1)
                            ' The body is HTML-encoded before CRLF becomes "<br>", so the tags
                            ' added here are not escaped. The page declares shift_jis.
                            Print(ff7, "<head><meta http-equiv=""Content-Type"" content=""text/html; charset=shift_jis""></head>" & System.Net.WebUtility.HtmlEncode(mm.MailBody).Replace(vbCrLf, "<br>"))
                            FileClose()
                            wMain1.Source = New Uri(strtempfp & "temp.html")

                        End If

                    End If

                    mailo.Dispose()
                    mm.Dispose()
                    mailo = Nothing
                    mm = Nothing
                    ' The decoders are disposed and a collection is forced after each preview.
                    GC.Collect()

                Else
                    tMain1.Text = ""
                    wMain1.Source = New Uri(BLANKPATH)
                End If

                If timframemain = True Then
                    ' For a row whose clmNew is "0", tmrOpen gets the file name in Tag. Disabling
                    ' and re-enabling restarts its countdown, so moving on quickly replaces the
                    ' pending file.
                    If dMain.Item("clmNew", i).Value = "0" AndAlso tmrOpen.Interval < 999999 Then
                        tmrOpen.Tag = dMain.Item("clmFileName", i).Value
                        tmrOpen.Enabled = False
                        tmrOpen.Enabled = True
                    End If
                End If

            Catch ex As Exception

                ' objFile may be Nothing here, and the error from Close is ignored.
                Try
                    objFile.Close()
                    objFile = Nothing
                Catch
                End Try
                MsgBox(ex.Message)

            End Try

        Else

            ' An index past the last row clears the preview.
            tMain1.Text = ""
            wMain1.Source = New Uri(BLANKPATH)

        End If

    End Sub

    Private Sub 関連メール表示SToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 関連メール表示SToolStripMenuItem.Click
        ShowReferences()

    End Sub

    Private Sub tsmReferences_Click(sender As Object, e As EventArgs) Handles tsmReferences.Click
        ShowReferences()
    End Sub

    Private Sub ShowReferences()
        ' Only the first selected row is used. Its message ID and references go to the
        ' related-mail window.
        If dgvMain.SelectedRows.Count > 0 Then

            Dim r1 As DataGridViewRow = dgvMain.SelectedRows(0)
            Dim f1 As New frmReferences(PvCURRENTACCOUNT, dgvMain.Item("clmMessageID", r1.Index).Value, dgvMain.Item("clmReferences", r1.Index).Value)
            ' With preview off, the window's preview controls are hidden, but fonts are still
            ' copied.
            If PREVIEW = False Then
                f1.txtMain1.Visible = False
                f1.webMain1.Visible = False
                f1.lvwAttach.Visible = False
                f1.picAttach.Visible = False
            End If

            f1.txtMain1.Font = txtMain1.Font
            f1.lvwAttach.Font = lvwAttach.Font
            f1.Show()
        End If

    End Sub

    Private Sub treFolders_LostFocus(sender As Object, e As EventArgs) Handles treFolders.LostFocus

        ' The folder file is saved once when the tree loses focus after a name edit, and the flag
        ' is cleared so later focus changes do not save again.
        If PvAfterFolderNameEdit = True Then

            SaveFolderFile(False)
            PvAfterFolderNameEdit = False

        End If

    End Sub

    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        Timer1.Enabled = False
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick

        If IsNothing(PvAutoReceives) = False Then

            Dim strLastAccount As String = ""
            ' The first pass finds the last non-empty account. Example: "a/b/" splits into a, b
            ' and an empty entry, so "b" is last.
            For Each value As String In PvAutoReceives

                If value = "" Then Continue For
                strLastAccount = value

            Next

            For Each value As String In PvAutoReceives

                If value = "" Then Continue For

                Dim r As ReceiveParm
                r.Account = value
                ' Accounts are compared by value, so an account listed twice is marked LastAccount
                ' at both places.
                If value = strLastAccount Then
                    r.LastAccount = True
                Else
                    r.LastAccount = False
                End If
                ' The status and queue are set before each thread starts. Each account gets its
                ' own background thread, started without waiting.
                RECEIVINGSTATUS = 1
                RECEIVINGARR.Add(value)
                Dim receiveth As New Threading.Thread(AddressOf MailReceiveSub)
                receiveth.IsBackground = True

                receiveth.Start(r)

            Next

        End If

        PvTimer = 0

        tbsUnder1.Text = "自動受信待機中..."

        ' The balloon shows only when a notify icon exists and PvBalloon is set, for 3000 ms.
        If IsNothing(PvNotifyIcon) = False And PvBalloon = True Then
            PvNotifyIcon.BalloonTipTitle = "PuffMailer"
            PvNotifyIcon.BalloonTipText = "自動受信待機中"
            PvNotifyIcon.ShowBalloonTip(3000)
        End If
        Me.Refresh()

    End Sub

    Private Sub tsbHTMLReload_Click(sender As Object, e As EventArgs) Handles tsbHTMLReload.Click

        '再表示

        If dgvMain.SelectedRows.Count > 0 Then

            Dim ii As Integer = dgvMain.SelectedRows(0).Index

            ' The switch is toggled only when preview is on, so with preview off the button
            ' changes nothing.
            If PREVIEW = True Then
                If PvHTMLENCODESWITCH = True Then
                    PvHTMLENCODESWITCH = False
                Else
                    PvHTMLENCODESWITCH = True
                End If
                ' An empty path makes PreviewMail rebuild the file path from the row. The HTML
                ' file is then rewritten with the new encoding choice.
                PreviewMail(Nothing, Nothing, Nothing, Nothing, HTML, "", ii)
            End If

        End If

    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Designer components are disposed only on an explicit Dispose, and the base form is
            ' disposed even if that fails.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
