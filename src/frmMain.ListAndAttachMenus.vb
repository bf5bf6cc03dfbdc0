Option Compare Text
Option Explicit On
Imports System.IO
Imports System.Text
Imports Microsoft.Web.WebView2.WinForms

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    '直前のフォルダーを持つ変数
    '   振り分け・移動・削除の更新をさせ、また受信時に同じフォルダー名があっても選択を保つ

    Private Sub ビュー選択VToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ビュー選択VToolStripMenuItem.Click
        Dim stvAccount As New frmSettingView()
        stvAccount.ShowDialog()
        ' SetView is true only when the settings button was pressed. Otherwise nothing changes,
        ' and the dialog is just disposed.
        If stvAccount.SetView Then  '設定ボタンが押されたとき
            'プレビューオンオフ/HTML・プレーンテキスト表示変更
            If stvAccount.preview Then  'プレビュー表示時（HTML/text)
                PREVIEW = True
                ' "0" means the attachment list and its picture are hidden in the preview.
                If stvAccount.attach = "0" Then
                    'プレビューの添付ファイル一覧表示を指定されていない場合消す
                    lvwAttach.Visible = False
                    picAttach.Visible = False
                Else
                    lvwAttach.Visible = True
                    picAttach.Visible = True
                End If
                If HTML Then
                    txtMain1.Visible = False
                    webMain1.Visible = True
                Else
                    txtMain1.Visible = True
                    webMain1.Visible = False
                End If
                ' Redraws the preview for the first selected row, so the pane just chosen, HTML or
                ' text, shows content at once.
                If dgvMain.SelectedRows.Count > 0 And PREVIEW Then
                    Dim DGV As DataGridView = Nothing
                    Dim lvwA As ListView = Nothing
                    Dim txtM As TextBox = Nothing
                    Dim webM As WebView2 = Nothing
                    PreviewMail(DGV, lvwA, txtM, webM, HTML, "", dgvMain.SelectedRows(0).Index, False)
                End If
            Else    'プレビュー非表示時
                PREVIEW = False
                txtMain1.Visible = False
                webMain1.Visible = False
                lvwAttach.Visible = False
                picAttach.Visible = False
            End If
            'ツールバー表示変更
            If stvAccount.quick Then
                ToolStrip1.Visible = True
            Else
                ToolStrip1.Visible = False
            End If
            'ステータスバー表示変更
            If stvAccount.status Then
                tbsUnder1.Visible = True
            Else
                tbsUnder1.Visible = False
            End If
            'List表示変更
            If stvAccount.ListFile Then         'リストにファイル名が表示されているとき
                dgvMain.Columns("clmFileName").Visible = True
            Else                                'リストにファイル名が表示されていないとき
                dgvMain.Columns("clmFileName").Visible = False
            End If
            If stvAccount.ListMID Then         'リストにメッセージID表示されているとき
                dgvMain.Columns("clmMessageID").Visible = True
            Else                                'リストにメッセージID表示されていないとき
                dgvMain.Columns("clmMessageID").Visible = False
            End If
            If stvAccount.ListUID Then         'リストにUID表示されているとき
                dgvMain.Columns("clmUID").Visible = True
            Else                                'リストにUID表示されていないとき
                dgvMain.Columns("clmUID").Visible = False
            End If
            If stvAccount.ListAttach Then         'リストに添付ファイルプレゼンスが表示されているとき
                dgvMain.Columns("clmAttach").Visible = True
            Else                                'リストに添付ファイルプレゼンスが表示されていないとき
                dgvMain.Columns("clmAttach").Visible = False
            End If
            If stvAccount.Minimize Then         '受信時に最小化する
                MINIMIZE = True
            Else
                MINIMIZE = False
            End If
            If stvAccount.Balloon Then          '受信時に通知バルーンを表示する場合
                PvBalloon = True
            Else
                PvBalloon = False
            End If
            ' Folders and sort.txt are touched only when at least one of the four special folder
            ' names changed.
            If FOLDERRECEIVE <> stvAccount.NewFolderReceive Or FOLDERSEND <> stvAccount.NewFolderSend _
                        Or FOLDERSAVE <> stvAccount.NewFolderSave Or FOLDERTRASH <> stvAccount.NewFolderTrash Then
                'フォルダー名変更
                Dim preFolderReceive As String = FOLDERRECEIVE
                Dim preFolderSend As String = FOLDERSEND
                Dim preFolderSave As String = FOLDERSAVE
                Dim preFolderTrash As String = FOLDERTRASH
                ' Only the direct children of each account node are matched, so a nested folder
                ' with a special name keeps its name.
                For Each trnA As TreeNode In treFolders.Nodes(0).Nodes
                    ' The Try is per account. A failed move, such as Directory.Move throwing
                    ' because the target name already exists, reports the error and skips the rest
                    ' of that account's folders. Earlier moves stay done, and sort.txt below is
                    ' still rewritten.
                    Try
                        For Each trnF As TreeNode In trnA.Nodes
                            'ディレクトリー階層にあった場合だけ処理
                            Select Case trnF.Text
                                ' Option Compare Text makes these Case matches ignore letter case.
                                Case preFolderReceive
                                    If preFolderReceive <> stvAccount.NewFolderReceive Then
                                        Directory.Move(ROOTPATH & trnF.FullPath, ROOTPATH & trnA.FullPath & "\" & stvAccount.NewFolderReceive)
                                        ' The node text changes only after Directory.Move
                                        ' succeeded, so the tree keeps matching the disk for this
                                        ' folder.
                                        trnF.Text = stvAccount.NewFolderReceive
                                    End If
                                Case preFolderSend
                                    If preFolderSend <> stvAccount.NewFolderSend Then
                                        Directory.Move(ROOTPATH & trnF.FullPath, ROOTPATH & trnA.FullPath & "\" & stvAccount.NewFolderSend)
                                        trnF.Text = stvAccount.NewFolderSend
                                    End If
                                Case preFolderSave
                                    If preFolderSave <> stvAccount.NewFolderSave Then
                                        Directory.Move(ROOTPATH & trnF.FullPath, ROOTPATH & trnA.FullPath & "\" & stvAccount.NewFolderSave)
                                        trnF.Text = stvAccount.NewFolderSave
                                    End If
                                Case preFolderTrash
                                    If preFolderTrash <> stvAccount.NewFolderTrash Then
                                        Directory.Move(ROOTPATH & trnF.FullPath, ROOTPATH & trnA.FullPath & "\" & stvAccount.NewFolderTrash)
                                        trnF.Text = stvAccount.NewFolderTrash
                                    End If
                            End Select
                        Next
                    Catch ex As Exception
                        MsgBox("フォルダー名を変更中にエラーが発生しました。" & vbNewLine & ex.Message)
                    End Try
                    'フォルダー名変更後、ソートファイルを置換する
                    If File.Exists(ROOTPATH & trnA.FullPath & "\" & "sort.txt") Then
                        Dim sr As StreamReader = New StreamReader(ROOTPATH & trnA.FullPath & "\" & "sort.txt", Encoding.GetEncoding("Shift-jis"))
                        Dim sb As New System.Text.StringBuilder
                        Try
                            Dim str1 As String = ""
                            ' The names are wrapped in backslashes so only whole path segments
                            ' change. With old 受信 and new Inbox, "\acc\受信\x" becomes
                            ' "\acc\Inbox\x", while "\acc\受信箱\x" stays as it is.
                            Dim preF1 As String = "\" & preFolderReceive & "\"
                            Dim newF1 As String = "\" & stvAccount.NewFolderReceive & "\"
                            Dim preF2 As String = "\" & preFolderSend & "\"
                            Dim newF2 As String = "\" & stvAccount.NewFolderSend & "\"
                            Dim preF3 As String = "\" & preFolderSave & "\"
                            Dim newF3 As String = "\" & stvAccount.NewFolderSave & "\"
                            Dim preF4 As String = "\" & preFolderTrash & "\"
                            Dim newF4 As String = "\" & stvAccount.NewFolderTrash & "\"
                            ' IndexOf and Replace here compare with letter case, unlike the Option
                            ' Compare Text checks that chose which folders to move.
                            Do While sr.Peek >= 0
                                ' Lines are trimmed, and blank lines are dropped from the
                                ' rewritten file.
                                ' A rule's target ends in ">", read here as "\>" so a rule moving into the
                                ' special folder itself ("...\acc\ごみ箱>") follows the rename too.
                                str1 = Trim(sr.ReadLine()).Replace(">", "\>")
                                If str1 <> "" Then
                                    If preFolderReceive <> stvAccount.NewFolderReceive Then
                                        If str1.IndexOf(preF1) > -1 Then
                                            str1 = str1.Replace(preF1, newF1)
                                        End If
                                    End If
                                    If preFolderSend <> stvAccount.NewFolderSend Then
                                        If str1.IndexOf(preF2) > -1 Then
                                            str1 = str1.Replace(preF2, newF2)
                                        End If
                                    End If
                                    If preFolderSave <> stvAccount.NewFolderSave Then
                                        If str1.IndexOf(preF3) > -1 Then
                                            str1 = str1.Replace(preF3, newF3)
                                        End If
                                    End If
                                    If preFolderTrash <> stvAccount.NewFolderTrash Then
                                        If str1.IndexOf("\" & preFolderTrash & "\") > -1 Then
                                            str1 = str1.Replace(preF4, newF4)
                                        End If
                                    End If
                                    sb.Append(str1.Replace("\>", ">") & vbNewLine)
                                End If
                            Loop
                            ' The reader must be closed before FileOpen reopens the same file for
                            ' output.
                            sr.Close()
                            sr = Nothing
                            Dim fn As Integer = FreeFile()
                            FileOpen(fn, ROOTPATH & trnA.FullPath & "\" & "sort.txt", OpenMode.Output)
                            Print(fn, sb.ToString)
                            ' FileClose with no arguments closes every file opened with FileOpen,
                            ' not only fn.
                            FileClose()
                            sb = Nothing
                        Catch ex As Exception
                            MsgBox("振り替えファイルを更新中にエラーが発生しました。" & vbNewLine & ex.Message)
                            ' sr may already be Nothing here if the write failed; the inner Try
                            ' swallows the exception from Close.
                            Try
                                sr.Close()
                                sr = Nothing
                                sb = Nothing
                            Catch
                            End Try
                        End Try
                    End If
                Next
                'フォルダー名変数に新しい名前を記録
                FOLDERRECEIVE = stvAccount.NewFolderReceive
                FOLDERSEND = stvAccount.NewFolderSend
                FOLDERSAVE = stvAccount.NewFolderSave
                FOLDERTRASH = stvAccount.NewFolderTrash
                SaveFolderFile(False)
            End If
        End If
        stvAccount.Dispose()
    End Sub

    Private Sub アカウント設定AToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles アカウント設定AToolStripMenuItem1.Click
        EditAccount()
    End Sub

    Private Sub EditAccount()
        '既存アカウントの編集を行う
        'アカウントが選択されていないとき
        If PvCURRENTACCOUNT = "" Then MsgBox("アカウントが選択されていません。") : Exit Sub
        Dim editAccount As String = PvCURRENTACCOUNT

        ' A node is selected whenever an account is current (a new account selects its own).
        PvLastFolder = treFolders.SelectedNode.FullPath
        Dim newAcc As New frmAccountEdit(PvCURRENTACCOUNT)
        newAcc.ShowDialog()
        If newAcc.NewAccount Then 'アカウント情報が変更されて、OKボタンが押されたとき

            ' Under Option Compare Text, a name that differs only in letter case counts as
            ' unchanged, so folders.txt and the tree are left alone.
            If editAccount <> newAcc.NewAccountName Then '2022/05/06
                PvCURRENTACCOUNT = newAcc.NewAccountName
                Me.Text = "PuffMailer -" & PvCURRENTACCOUNT & "-"
                PvLastFolder = "\" & PvCURRENTACCOUNT
                '1/8 ここで根本のフォルダー及びその配下をすべて更新しなければならない。
                '     例/PC1/aaa@bbb.ccc+fff 全部読み直し。
                treFolders.Nodes.Clear()
                'フォルダーtreeへの反映はアカウント名のみでよい 2022/08/21
                Dim str1 As String = "", sr As StreamReader = Nothing
                Dim sb As New StringBuilder()
                Dim fn As Integer
                Dim w As Integer = 0
                Try
                    sr = New StreamReader(ROOTPATH & "\folders.txt", Encoding.GetEncoding("Shift-jis"))
                    Do While sr.Peek >= 0
                        str1 = sr.ReadLine()
                        If str1.StartsWith("\" & editAccount & "\") Then 'アカウント名に続く"\"のものは、\editAccount\から始まる場合のみ置換
                            w = editAccount.Length + 2  '\abc@def.com\
                            str1 = str1.Substring(w, str1.Length - w)
                            str1 = "\" & newAcc.NewAccountName & "\" & str1
                        Else
                            ' The account's own line matches when the text before its first comma
                            ' is exactly "\old". A line with no comma makes Substring throw and
                            ' sends control to the Catch, which rebuilds the tree from disk.
                            If str1.Substring(0, str1.IndexOf(",")) = "\" & editAccount Then
                                ' Replace changes every occurrence of the old name in this line,
                                ' including any after the comma.
                                str1 = str1.Replace(editAccount, newAcc.NewAccountName)
                            End If
                        End If
                        sb.Append(str1 & vbNewLine)
                    Loop
                    sr.Close() : sr = Nothing
                    fn = FreeFile()
                    FileOpen(fn, ROOTPATH & "\folders.txt", OpenMode.Output)
                    Print(fn, sb.ToString)
                    FileClose()
                    CreateFolderTree()
                    dgvMain.Focus() '2019/07/17
                Catch ex As Exception
                    Try
                        sr.Close() : sr = Nothing
                    Catch
                    End Try
                    MsgBox("フォルダーファイル(files.txt)の更新エラー" & vbNewLine & ex.Message)
                    ' Children of a root node with empty text get a FullPath starting with "\",
                    ' matching the "\" & account form used for PvLastFolder.
                    Dim trnParent As New TreeNode
                    trnParent.Text = ""
                    treFolders.Nodes.Add(trnParent) '根本ディレクトリー 要らない気もする 2021/08/02
                    GetSubfolders(trnParent) 'そのサブフォルダー
                    SaveFolderFile(False)       'サブフォルダー数を記録するファイルに出力
                    dgvMain.Focus()
                End Try
                sb = Nothing
            End If
        End If
        newAcc.Dispose()
        'ウインドウタイトルをReady... にするため
        RECEIVINGSTATUS = 0
        If PvTimerInterval > 0 Then
            tbsUnder1.Text = "自動受信待機中..."
        Else
            tbsUnder1.Text = "自動受信OFF"
        End If
    End Sub

    Private Sub tsbHTML_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbHTML.Click
        ShowHTML()
    End Sub

    Private Sub 削除DToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 削除DToolStripMenuItem.Click
        DeleteMail()
    End Sub

    Private Sub 完全に削除CToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 完全に削除CToolStripMenuItem.Click
        If dgvMain.SelectedRows.Count <= 0 Then Exit Sub
        DeleteComplete()
    End Sub

    ''' <summary>操作>削除: what the Delete key does in the list.</summary>
    Private Sub 削除DToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 削除DToolStripMenuItem1.Click
        If Me.treFolders.SelectedNode.FullPath = "\" + Me.PvCURRENTACCOUNT + "\" + FOLDERTRASH Then
            If Me.dgvMain.SelectedRows.Count > 0 Then DeleteComplete()
        Else
            DeleteMail()
        End If
    End Sub

    Private Sub DeleteComplete()
        'アカウントが選択されていないとき
        If PvCURRENTACCOUNT = "" Then MsgBox("アカウントが選択されていません。") : Exit Sub
        ' Button2 makes No the default, so pressing Enter does not delete.
        Dim dr As DialogResult = MessageBox.Show("メールを完全に削除しますか？", "削除の確認", _
            MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2)
        If dr <> DialogResult.Yes Then
            Exit Sub
        End If
        Dim sIndex As Integer = dgvMain.SelectedRows(0).Index
        Dim sCount As Integer = dgvMain.SelectedRows.Count
        Dim sIndex2 As Integer = 0

        Dim pathF As String = ROOTPATH & treFolders.SelectedNode.FullPath
        ' Permanent deletion happens only in the current account's trash folder, compared without
        ' letter case. Anywhere else the method returns with no message, after the user has
        ' already confirmed.
        If pathF.ToLower <> ROOTPATH.ToLower & "\" & PvCURRENTACCOUNT.ToLower & "\" & FOLDERTRASH.ToLower Then
            Exit Sub
        End If
        Dim s As String = ""        '削除後書き換えるインデックス
        For Each DGR As DataGridViewRow In dgvMain.Rows
            Dim delF As String = CType(dgvMain.Rows(DGR.Index).Cells("clmFileName").Value, String)  '2020/01/02
            Try
                If DGR.Selected Then
                    '選択されている行なら、メールファイルを削除する
                    'DGVに表示されている最上行のindexを記録
                    If sIndex2 = 0 Then sIndex2 = (DGR.Index - 1)
                    'メールファイル削除
                    If File.Exists(pathF & "\" & delF) Then '2020/01/02
                        File.Delete(pathF & "\" & delF)
                    End If

                Else
                    '選択されていない行なら、続けてインデックスを書く
                    Dim rowLine As String = ""
                    ' Each cell is followed by a comma, so every line ends with one. Commas inside
                    ' the first three cells become "<COMMA>", so "a,b" is written "a<COMMA>b,". If
                    ' one of those cells is Nothing, ToString throws; the row is then left out of
                    ' the index and its file is kept.
                    For i As Integer = 0 To dgvMain.ColumnCount - 1             '2023/2/21 i=1 ファイル名は必要
                        If i = 0 Or i = 1 Or i = 2 Then
                            rowLine &= dgvMain.Rows(DGR.Index).Cells(i).Value.ToString.Replace(",", "<COMMA>") & ","
                        Else
                            rowLine &= dgvMain.Rows(DGR.Index).Cells(i).Value & ","
                        End If
                    Next
                    s &= rowLine & vbNewLine
                End If
            Catch ex As Exception
                MsgBox("ファイルの削除に失敗しました。" & vbNewLine & ex.Message)
            End Try
        Next
        ' index.txt is written in UTF-8, while sort.txt and folders.txt are read as Shift-JIS. The
        ' index is rewritten even when some file deletions failed.
        Dim sw As New StreamWriter(pathF & "\" & "index.txt", False, System.Text.Encoding.GetEncoding("UTF-8"))
        Try
            sw.Write(s)
            sw.Flush()
            sw.Close() : sw = Nothing
        Catch ex As Exception
            Try
                sw.Close() : sw = Nothing
            Catch
            End Try
            MsgBox("インデックスファイル(index.txt)の更新に失敗しました" & vbNewLine & ex.Message)
        End Try
        Dim selectRow As Integer = 0
        ' The grid still holds the deleted rows here, so rowCount counts them too. With sIndex 5
        ' and 3 rows selected, selectRow is 3. With sIndex 0, the top row, selectRow is 0.
        Dim rowCount As Integer = dgvMain.Rows.Count - 1
        If sIndex = 0 Then          '最上行を触っての更新なら 2022/08/21
            If sIndex < rowCount Then
                selectRow = sIndex
            Else
                selectRow = rowCount
            End If
        Else
            selectRow = sIndex - sCount + 1
            If selectRow > rowCount Then        '2022/08/21
                selectRow = rowCount
            End If
        End If
        lvwAttach.Clear()
        If selectRow > -1 Then
            dgvMain.ClearSelection()     '2020/01/02 1/8/21
            dgvMain.Rows(selectRow).Selected = True
            dgvMain.CurrentCell = dgvMain.SelectedRows(0).Cells(0)
            If ReadIndex(treFolders.SelectedNode, selectRow) Then         'メール読み込み更新後、前後行のMOTOSELECTROWに再フォーカス
                If PREVIEW Then
                    Dim DGV As DataGridView = Nothing
                    Dim lvwA As ListView = Nothing
                    Dim txtM As TextBox = Nothing
                    Dim webM As WebView2 = Nothing
                    PreviewMail(DGV, lvwA, txtM, webM, HTML, "", selectRow, False)   'HTML/textによるプレビュー
                End If
            End If
        Else
            txtMain1.Text = ""
            ' Points the browser at BLANKPATH so no earlier mail stays visible.
            webMain1.Source = New Uri(BLANKPATH)
        End If
    End Sub

    ''' <summary>
    ''' GetNodeAt returns Nothing over empty space, and the current selection is then kept; the handlers
    ''' below read SelectedNode.FullPath and need a node. With two or more grid rows selected, the
    ''' tree selection stays as it is.
    ''' </summary>
    Private Sub treFolders_MouseDown(sender As Object, e As MouseEventArgs) Handles treFolders.MouseDown
        If dgvMain.SelectedRows.Count < 2 Then
            Dim trnHit As TreeNode = treFolders.GetNodeAt(e.X, e.Y) '2019/01/26 MouseEventArgsは左上隅座標値なので 20170803
            If trnHit IsNot Nothing Then treFolders.SelectedNode = trnHit
        End If
    End Sub

    ''' <summary>
    ''' The mail path joins the selected folder with the file name of the first selected row. With
    ''' no row selected nothing opens.
    ''' </summary>
    Private Sub 開くOToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 開くOToolStripMenuItem.Click
        'ファイルを関連付けによって開く
        If dgvMain.SelectedRows.Count > 0 Then AttachFileOpen(lvwAttach, ROOTPATH & treFolders.SelectedNode.FullPath & "\" & dgvMain("clmFileName", dgvMain.SelectedRows(0).Index).Value, "", "", "")
    End Sub

    Private Sub プログラムをから開くQToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles プログラムをから開くQToolStripMenuItem.Click
        'プログラムを選択して開く
        Dim dr As DialogResult = OpenFileDialog1.ShowDialog
        ' Only Cancel stops here; any other result opens the attachment with the chosen program.
        If dr <> DialogResult.Cancel AndAlso dgvMain.SelectedRows.Count > 0 Then
            Dim proP As String = OpenFileDialog1.FileName
            AttachFileOpen(lvwAttach, ROOTPATH & treFolders.SelectedNode.FullPath & "\" & dgvMain("clmFileName", dgvMain.SelectedRows(0).Index).Value, proP, "", "")
        End If
    End Sub

    Private Sub 保存SToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 保存SToolStripMenuItem.Click
        If dgvMain.SelectedRows.Count > 0 Then SaveAttach(lvwAttach, ROOTPATH & treFolders.SelectedNode.FullPath & "\" & dgvMain("clmFileName", dgvMain.SelectedRows(0).Index).Value, SaveFileDialogAttach)
    End Sub

    Private Sub txtMain1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMain1.Click
        '2020/07/28
        lvwAttach.SelectedItems.Clear()
    End Sub

    Private Sub lvwAttach_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvwAttach.DoubleClick
        AttachFileOpen(lvwAttach, ROOTPATH & treFolders.SelectedNode.FullPath & "\" & dgvMain("clmFileName", dgvMain.SelectedRows(0).Index).Value, "", "", "")
    End Sub

    Private Sub tsbServer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbServer.Click, 受信サーバー内を操作OToolStripMenuItem.Click
        'アカウントが選択されていないとき
        If PvCURRENTACCOUNT = "" Then MsgBox("アカウントが選択されていません。") : Exit Sub
        OpenServer()
    End Sub

    Private Sub 色の変更CToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 文字色の変更CToolStripMenuItem.Click
        'メールに色を付ける
        Dim cd As New ColorDialog
        If cd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Colours are stored as "R-G-B", so pure red is "255-0-0". 既読にする parses this same
            ' form.
            Dim colorstring As String = CStr(cd.Color.R) & "-" & CStr(cd.Color.G) & "-" & CStr(cd.Color.B)
            Dim changefile As String = ""           'インデックスの変更を書き込む文字列
            For Each D As DataGridViewRow In Me.dgvMain.SelectedRows
                dgvMain("clmForeColor", D.Index).Value = colorstring            'DGVマークの変更
                For Each DC As DataGridViewCell In D.Cells                      'DGVフォント色の変更
                    DC.Style.ForeColor = cd.Color
                Next
                ' changefile lists file names, each followed by a comma, as in "f1,f2,". If it
                ' stays empty, no row was selected and the index is not touched.
                changefile += dgvMain("clmFileName", D.Index).Value & ","
            Next
            If changefile <> "" Then
                ' 7 is passed for the text colour, 8 for the background and 9 for the read mark.
                OverwriteIndex(treFolders.SelectedNode, changefile, 7, colorstring, PvCURRENTACCOUNT)
            End If
        End If
        cd = Nothing
    End Sub

    Private Sub 背景色の変更BToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 背景色の変更BToolStripMenuItem.Click
        'メールに色を付ける
        Dim cd As New ColorDialog
        If cd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim colorstring As String = CStr(cd.Color.R) & "-" & CStr(cd.Color.G) & "-" & CStr(cd.Color.B)
            Dim changefile As String = ""           'インデックスの変更を書き込む文字列
            For Each D As DataGridViewRow In Me.dgvMain.SelectedRows
                dgvMain("clmBackColor", D.Index).Value = colorstring
                For Each DC As DataGridViewCell In D.Cells
                    DC.Style.BackColor = cd.Color
                Next
                changefile += dgvMain("clmFileName", D.Index).Value & ","
            Next
            If changefile <> "" Then
                OverwriteIndex(treFolders.SelectedNode, changefile, 8, colorstring, PvCURRENTACCOUNT)
            End If
        End If
        cd = Nothing
    End Sub

    Private Sub 受信設定RToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 受信設定RToolStripMenuItem.Click
        'アカウントが選択されていないとき
        If PvCURRENTACCOUNT = "" Then MsgBox("アカウントが選択されていません。") : Exit Sub
        Dim frmR As New frmSettingReceive(PvCURRENTACCOUNT)
        frmR.ShowDialog()
        frmR.Dispose()
    End Sub

    Private Sub 既読にするOToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 既読にするOToolStripMenuItem.Click
        Dim hColor As String = ReadSetting(ROOTPATH & "\" & PvCURRENTACCOUNT & "\receive.txt", "OldMailColor")
        Dim preHColor As String = hColor
        Dim changefile As String = ""
        Dim frontfont As Font
        Dim cr() As String
        For Each D As DataGridViewRow In Me.dgvMain.SelectedRows
            ' Only rows whose mark is still "0" are changed and listed, so rows already read are
            ' not written again.
            If dgvMain("clmNew", D.Index).Value = "0" Then
                dgvMain("clmNew", D.Index).Value = "1"
                ' New Font(name, size) has the regular style and replaces the cell's previous
                ' font.
                frontfont = New Font(dgvMain.Font.Name, dgvMain.Font.Size)
                ' A Nothing value also equals "" here, so such rows take the account's
                ' OldMailColor.
                If dgvMain("clmForeColor", D.Index).Value <> "" Then
                    hColor = CStr(dgvMain("clmForeColor", D.Index).Value)
                Else
                    hColor = preHColor
                End If
                ' Both the row value and the setting must be "R-G-B"; any other form makes cr(1),
                ' cr(2) or CInt throw.
                cr = hColor.Split(CChar("-"))
                For Each DC As DataGridViewCell In D.Cells
                    DC.Style.ForeColor = System.Drawing.Color.FromArgb(CInt(cr(0)), CInt(cr(1)), CInt(cr(2)))
                    DC.Style.Font = frontfont
                Next
                changefile = changefile & dgvMain("clmFileName", D.Index).Value & ","
            End If
        Next
        If changefile <> "" Then
            OverwriteIndex(treFolders.SelectedNode, changefile, 9, "1", PvCURRENTACCOUNT)      '既読マークの設定をインデックスに書き込み
        End If
    End Sub

    ''' <summary>
    ''' The inverse of 既読にする: read rows get "0", bold and the account's NewMailColor, as
    ''' ReadIndex shows unread rows.
    ''' </summary>
    Private Sub 未読にするNToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 未読にするNToolStripMenuItem.Click
        Dim cr() As String = ReadSetting(ROOTPATH & "\" & PvCURRENTACCOUNT & "\receive.txt", "NewMailColor").Split(CChar("-"))
        Dim changefile As String = ""
        Dim frontfont As New Font(dgvMain.Font.Name, dgvMain.Font.Size, FontStyle.Bold)
        For Each D As DataGridViewRow In Me.dgvMain.SelectedRows
            If dgvMain("clmNew", D.Index).Value <> "0" Then
                dgvMain("clmNew", D.Index).Value = "0"
                For Each DC As DataGridViewCell In D.Cells
                    DC.Style.ForeColor = System.Drawing.Color.FromArgb(CInt(cr(0)), CInt(cr(1)), CInt(cr(2)))
                    DC.Style.Font = frontfont
                Next
                changefile = changefile & dgvMain("clmFileName", D.Index).Value & ","
            End If
        Next
        If changefile <> "" Then
            OverwriteIndex(treFolders.SelectedNode, changefile, 9, "0", PvCURRENTACCOUNT)      '未読マークの設定をインデックスに書き込み
        End If
    End Sub

    ''' <summary>
    ''' PreviewMail starts this with Tag = the previewed unread mail's file name. After OpenMailSec
    ''' seconds that mail, if still listed and unread, is marked read as 既読にする does.
    ''' </summary>
    Private Sub tmrOpen_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrOpen.Tick
        tmrOpen.Enabled = False
        For Each D As DataGridViewRow In Me.dgvMain.Rows
            If dgvMain("clmFileName", D.Index).Value = tmrOpen.Tag AndAlso dgvMain("clmNew", D.Index).Value = "0" Then
                dgvMain("clmNew", D.Index).Value = "1"
                Dim hColor As String = CStr(dgvMain("clmForeColor", D.Index).Value)
                If hColor = "" Then hColor = ReadSetting(ROOTPATH & "\" & PvCURRENTACCOUNT & "\receive.txt", "OldMailColor")
                Dim cr() As String = hColor.Split(CChar("-"))
                For Each DC As DataGridViewCell In D.Cells
                    DC.Style.ForeColor = System.Drawing.Color.FromArgb(CInt(cr(0)), CInt(cr(1)), CInt(cr(2)))
                    DC.Style.Font = New Font(dgvMain.Font.Name, dgvMain.Font.Size)
                Next
                OverwriteIndex(treFolders.SelectedNode, tmrOpen.Tag & ",", 9, "1", PvCURRENTACCOUNT)
            End If
        Next
    End Sub


End Class
