Option Compare Text
Option Explicit On
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Asks for a receive encoding, then receives mail for the current account on a background
    ''' thread; returns at once when no account is chosen or a receive is already running
    ''' (RECEIVINGSTATUS = 1).
    ''' </summary>
    Private Sub ReceiveCode()

        '受信暗号化(PuffMailer独自仕様)
        If PvCURRENTACCOUNT = "" Then Return
        If RECEIVINGSTATUS = 1 Then Return
        Dim strEncoding As String = ""
        Dim frmRecv As New frmReceiveCode
        frmRecv.ShowDialog()
        strEncoding = frmRecv.Encoding
        frmRecv.Dispose()
        ' An empty Encoding from the dialog counts as a cancel, so no state changes and no thread
        ' starts.
        If strEncoding = "" Then Return
        PvReceiveCode = strEncoding

        ' The busy flag and the account list are set on the UI thread before the worker starts, so
        ' a second call made straight after is refused by the check above.
        RECEIVINGSTATUS = 1 '受信中にする
        RECEIVINGARR.Add(PvCURRENTACCOUNT)
        Dim MailParm As ReceiveParm
        MailParm.Account = PvCURRENTACCOUNT
        ' Only the current account is queued, and it is marked as the last one.
        MailParm.LastAccount = True
        Dim thrMailReceive As New System.Threading.Thread( _
             New System.Threading.ParameterizedThreadStart( _
             AddressOf MailReceiveSub))
        With thrMailReceive
            ' A background thread does not keep the process alive once the main window closes.
            .IsBackground = True
            .Start(MailParm)
        End With

    End Sub

    '1種のタグ
    Private Sub Tag8TToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tag8TToolStripMenuItem.Click

        ' Expects at least one selected attachment item and shows the Tag of the first one as
        ' text.
        MsgBox(lvwAttach.SelectedItems(0).Tag.ToString)

    End Sub

    'メールの印刷
    Private Sub tsbPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPrint.Click

        PrintMail()

    End Sub

    ''' <summary>
    ''' Prints the first selected mail: a header of subject, sender and date, followed by the body
    ''' text shown in txtMain1. An error from any step is reported in a message box and is not
    ''' rethrown.
    ''' </summary>
    Private Sub PrintMail()

        Try
            ' Page settings are read from PAGESETTING on each print, so changes made in page setup
            ' apply to the next print.
            PrintDocument1.DefaultPageSettings = PAGESETTING  'ページ設定
            PrintDialog1.Document = PrintDocument1
            ' The controller Windows prints with by default; Mono's preview leaves its own preview
            ' controller behind, which would take this print too.
            PrintDocument1.PrintController = New PrintControllerWithStatusDialog(New System.Drawing.Printing.StandardPrintController)
            If Me.PrintDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                Dim sbd As New StringBuilder
                ' Exit For stops after the first row, so only one header is printed even when
                ' several rows are selected. The body is the text currently in txtMain1, not read
                ' from each row's mail.
                For Each row As DataGridViewRow In dgvMain.SelectedRows
                    sbd.Append("件 名： " & dgvMain.Item("clmSubject", row.Index).Value.ToString & vbCrLf)
                    sbd.Append("差出人： " & dgvMain.Item("clmSender", row.Index).Value.ToString & vbCrLf)
                    sbd.Append("日　時： " & dgvMain.Item("clmReceiveDay", row.Index).Value.ToString & vbCrLf & vbCrLf)
                    sbd.Append(txtMain1.Text)
                    Exit For
                Next
                ' The page text reaches the printing code through PvAllString, so it must be set
                ' before Print starts raising page events.
                PvAllString = sbd.ToString
                sbd = Nothing
                Me.PrintDocument1.Print()
            End If
        Catch ex As Exception
            MsgBox("メールを印刷中にエラーが発生しました。" & vbCrLf & ex.Message)
        End Try

    End Sub

    '添付ファイルを開く(その他)
    Private Sub ファイルを開くOToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ファイルを開くOToolStripMenuItem.Click

        If dgvMain.SelectedRows.Count > 0 Then
            Dim intRow As Integer = dgvMain.SelectedRows(0).Index
            ' ROOTPATH plus the selected node's FullPath gives the folder on disk, and clmFileName
            ' names the mail file inside it.
            Dim strFileName As String = ROOTPATH & treFolders.SelectedNode.FullPath & "\" & dgvMain.Item("clmFileName", intRow).Value
            Try
                ShellProcess.Start(strFileName)  'ファイルを開く
            Catch ex As Exception
                MsgBox("ファイルを開けませんでした。" & vbCrLf & ex.Message)
            End Try
        Else
            MsgBox("メールが選択されていません。")
        End If

    End Sub

    'アドレスの登録
    Private Sub アドレス帳に追加AToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles アドレス帳に追加AToolStripMenuItem.Click

        AddAddress()

    End Sub

    ''' <summary>
    ''' A second menu entry for the same action; both entries call AddAddress.
    ''' </summary>
    Private Sub アドレス帳に追加BToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles アドレス帳に追加BToolStripMenuItem.Click

        AddAddress()

    End Sub

    ''' <summary>
    ''' Offers the sender of the first selected mail as a new address-book entry and appends the
    ''' accepted row to address.txt. Does nothing when no row is selected.
    ''' </summary>
    Private Sub AddAddress()

        If dgvMain.SelectedRows.Count > 0 Then
            Dim strAddress As String = dgvMain.Item("clmSender", dgvMain.SelectedRows(0).Index).Value & ","
            Dim strName As String = ""
            Dim strMailAddress As String = ""
            Dim intS As Integer = strAddress.LastIndexOf("<")
            Dim intE As Integer = strAddress.LastIndexOf(">")
            If intS > -1 And intE > -1 And intS < intE Then
                strName = strAddress.Substring(0, intS)
                strMailAddress = strAddress.Substring(intS + 1, intE - (intS + 1))
            End If
            Dim frmAdd As New frmAddressEdit(strName, strMailAddress, "", "全てのアドレス", False)
            frmAdd.Text = "新規アドレス作成"
            frmAdd.ShowDialog()
            ' An empty NewRow means the dialog closed without saving, so the file is not touched.
            If frmAdd.NewRow <> "" Then
                'アドレスファイルに書き込む
                Try
                    Dim intF As Integer = FreeFile()
                    ' Append mode writes at the end and creates the file if it is missing. Print
                    ' adds no line ending, hence the vbCrLf. FileClose with no argument closes
                    ' every file opened with FileOpen.
                    FileOpen(intF, ROOTPATH & "\address.txt", OpenMode.Append)
                    Print(intF, frmAdd.NewRow & vbCrLf)
                    FileClose()
                Catch ex As Exception
                    MsgBox("アドレスファイル(address.txt)の更新に失敗しました。" & vbCrLf & ex.Message)
                End Try
            End If
            frmAdd.Close()
        End If

    End Sub

    'フォルダー構成ファイルを出力
    Private Sub SaveFolderFile(Optional ByVal booCheck As Boolean = False)

        ' Writes every node below the root to folders.txt as one "FullPath,flag" line, with flag 1
        ' for an expanded node; OpenMode.Output replaces the old file. booCheck is handed to the
        ' first GetChildNode call.
        Dim sbdFolder = New StringBuilder
        Dim intFile As Integer = FreeFile()
        ' The text is built before the file is opened, so an exception while walking the tree
        ' leaves the old folders.txt as it was.
        GetChildNode(treFolders.Nodes(0), sbdFolder, booCheck)
        Try
            FileOpen(intFile, ROOTPATH & "\folders.txt", OpenMode.Output)
            Print(intFile, sbdFolder.ToString)
            FileClose()
        Catch ex As Exception
            MsgBox("フォルダー構成ファイル(folders.txt)の更新に失敗しました。" & vbCrLf & ex.Message)
        End Try
        sbdFolder = Nothing

    End Sub

    'ノードを再帰処理する
    Private Sub GetChildNode(ByVal nodeP As TreeNode, _
        ByRef sbdFolder As StringBuilder, Optional ByVal booCheck As Boolean = False)

        ' Walks the tree depth-first and writes each node before its children, so a parent's line
        ' always comes before its subfolders' lines. This matches the loader's rule of adding
        ' nodes one level at a time.
        For Each nodeC As TreeNode In nodeP.Nodes
            If booCheck = False OrElse _
                (booCheck = True And Directory.Exists(ROOTPATH & nodeC.FullPath) = True) Then
                '子フォルダーの有無を調べてから書き込む
                If nodeC.IsExpanded Then    '開いていればフラグを立てる
                    ' Example: an expanded node "\acct\in" is written as "\acct\in,1", and a
                    ' collapsed one as "\acct\in,0".
                    sbdFolder.Append(nodeC.FullPath & ",1" & vbCrLf)
                Else
                    sbdFolder.Append(nodeC.FullPath & ",0" & vbCrLf)
                End If
            End If
            GetChildNode(nodeC, sbdFolder)
        Next

    End Sub

    'フォルダーとメール一覧をスキャンする
    Private Sub フォルダーファイルの再構成QToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles フォルダーファイルの再構成QToolStripMenuItem.Click

        ' Rebuilds folders.txt from the folders that exist on disk, then reloads the tree from
        ' that file. Expanded states are lost, because every rescanned line gets flag 0.
        tbsUnder1.Text = "フォルダーインデックスの再構成中..."
        Dim sbdFolders As New StringBuilder
        CreateFolderFile(ROOTPATH, sbdFolders)
        Dim strFolders As String = sbdFolders.ToString
        Dim intFile As Integer = FreeFile()
        FileOpen(intFile, ROOTPATH & "\folders.txt", OpenMode.Output)
        Print(intFile, strFolders)
        FileClose()
        ' The tree is cleared only after the new file is written, and it is then rebuilt from the
        ' file, not straight from the scan.
        treFolders.Nodes.Clear()
        'フォルダー構成ファイルを読む
        Dim srd As New StreamReader(ROOTPATH & "\folders.txt", System.Text.Encoding.GetEncoding("Shift-jis"))
        Try
            ' A root node with empty text makes each child's FullPath begin with "\", matching the
            ' paths that CreateFolderFile writes.
            Dim tnoFolder As New TreeNode   'ルートノード
            tnoFolder.Text = ""
            treFolders.Nodes.Add(tnoFolder)
            Dim strBuffer As String = ""
            Dim strFlag() As String
            ' Peek returns -1 at the end of the stream. Blank lines are skipped, and only the path
            ' before the first comma is used; the flag is ignored here.
            Do Until srd.Peek < 0
                strBuffer = Trim(srd.ReadLine)
                If strBuffer <> "" Then
                    '行からフォルダー・フラグを取り出す
                    strFlag = strBuffer.Split(",")
                    '必ず１階層ごとに追加する
                    CreateNewNode(strFlag(0), tnoFolder)
                End If
            Loop
            'ルートノードを開く
            tnoFolder.Expand()
            '未読メール検査する
            CheckNewMailFolder(treFolders.Nodes(0), True)
            ' The reader is closed on both paths. The inner Try in the Catch keeps a second
            ' failure from hiding the first message.
            srd.Close()
            srd = Nothing
        Catch ex As Exception
            Try
                srd.Close()
                srd = Nothing
            Catch
            End Try
            MsgBox("フォルダー構成ファイル(folders.txt)の読み込みに失敗しました。" & vbCrLf & ex.Message)
        End Try
        ' The status bar returns to the auto-receive state, which depends on whether
        ' PvTimerInterval is above zero.
        If PvTimerInterval > 0 Then
            tbsUnder1.Text = "自動受信待機中..."
        Else
            tbsUnder1.Text = "自動受信OFF"
        End If

    End Sub

    'フォルダー構成ファイルを再構成する
    Private Sub CreateFolderFile(ByVal strParent As String, ByRef sbdFolders As StringBuilder)

        ' AllDirectories returns every folder at any depth below strParent, so nesting comes from
        ' the paths themselves and no recursion is needed here. Each folder that is kept gets flag
        ' 0.
        Dim strDirs() As String = Directory.GetDirectories _
                (strParent, "*", SearchOption.AllDirectories)
        For Each strDir As String In strDirs
            'システムフォルダーを除外
            If strDir.ToLower.StartsWith(ROOTPATH.ToLower & "\puffmailer.exe.webview2") = False And _
                strDir.ToLower.StartsWith(ROOTPATH.ToLower & "\runtimes") = False Then
                ' This leaves a path relative to the root that begins with "\". For example,
                ' ROOTPATH "C:\Mail" and "C:\Mail\acct\in" become "\acct\in,0". Replace removes
                ' every occurrence and is case-sensitive. Mono gives "/" between the folders,
                ' which become "\" as folders.txt and the tree hold them.
                strDir = strDir.Replace(ROOTPATH, "").Replace("/", "\")
                sbdFolders.Append(strDir & ",0" & vbCrLf)
            End If
        Next

    End Sub

    'インデックスを再作成する
    Private Sub インデックスの再作成ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles インデックスの再作成ToolStripMenuItem.Click, インデックスの再作成RToolStripMenuItem.Click

        ' Rebuilds the index of the selected folder and reloads the mail list. The preview, body
        ' text and attachment list are cleared first, so nothing from the old list stays on
        ' screen.
        If PvCURRENTACCOUNT = "" Then Return
        lvwAttach.Clear()   'クリア
        txtMain1.Text = ""
        webMain1.Source = New System.Uri(BLANKPATH)
        tbsUnder1.Text = "インデックスの再作成中..."
        ' Refresh paints the status text now, before the long CreateIndex call holds the UI
        ' thread.
        Me.Refresh()
        If CreateIndex(treFolders.SelectedNode.FullPath) Then
            ' ReadIndex runs only when CreateIndex returned True.
            ReadIndex(treFolders.SelectedNode, -2)  'メール一覧に表示
        End If
        If PvTimerInterval > 0 Then
            tbsUnder1.Text = "自動受信待機中..."
        Else
            tbsUnder1.Text = "自動受信OFF"
        End If

    End Sub

    '強制的に未読メール数を数える
    Private Sub 未読の更新NToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 未読の更新NToolStripMenuItem1.Click

        ' Recounts unread mail starting at the selected folder. The status bar shows progress,
        ' then returns to the auto-receive state.
        If PvCURRENTACCOUNT = "" Then
            MsgBox("アカウントが選択されていません。")
        Else
            tbsUnder1.Text = "未読メールの更新中..."
            Me.Refresh()
            CheckNewMailFolder(treFolders.SelectedNode, True)
            If PvTimerInterval > 0 Then
                tbsUnder1.Text = "自動受信待機中..."
            Else
                tbsUnder1.Text = "自動受信OFF"
            End If
        End If

    End Sub

    'フォルダーの順番を変える
    Private Sub 上へUToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 上へUToolStripMenuItem.Click

        FolderUp()

    End Sub

    Private Sub フォルダーを下へ移動LToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles フォルダーを下へ移動LToolStripMenuItem.Click

        FolderDown()

    End Sub

    ''' <summary>
    ''' Moves the selected folder one place up among its siblings. The node is not moved: a new node
    ''' with the same text is inserted and the old one removed. The copy starts with no children, so
    ''' GetSubfolders is called on it, and SaveFolderFile stores the new order. Only the tree and
    ''' folders.txt change; the folder on disk keeps its name and place.
    ''' </summary>
    Private Sub FolderUp()

        If treFolders.SelectedNode Is Nothing Then Return
        If PvCURRENTACCOUNT = "" Then Return
        Dim intIndex As Integer = treFolders.SelectedNode.Index
        If intIndex > 0 Then
            Dim nodFolder As New TreeNode
            nodFolder.Text = treFolders.SelectedNode.Text
            ' Example: siblings A, B, C with B selected (index 1). Inserting at 0 gives B', A, B,
            ' C, and removing B leaves B', A, C.
            treFolders.SelectedNode.Parent.Nodes.Insert(intIndex - 1, nodFolder)
            treFolders.SelectedNode.Remove()
            treFolders.SelectedNode = nodFolder
            GetSubfolders(nodFolder)
            SaveFolderFile()
        End If

    End Sub

    ''' <summary>
    ''' Works like FolderUp but moves one place down. A node without a Parent is refused, and the
    ''' last sibling cannot move further down.
    ''' </summary>
    Private Sub FolderDown()

        If treFolders.SelectedNode Is Nothing Then Return
        If PvCURRENTACCOUNT = "" Then Return
        Dim intIndex As Integer = treFolders.SelectedNode.Index
        If treFolders.SelectedNode.Parent Is Nothing Then Return
        If intIndex + 1 < treFolders.SelectedNode.Parent.Nodes.Count Then
            Dim nodFolder As New TreeNode
            nodFolder.Text = treFolders.SelectedNode.Text
            ' The index is +2 because the old node is still in the list. Example: A, B, C with A
            ' selected (index 0). Inserting at 2 gives A, B, A', C, and removing A leaves B, A',
            ' C.
            treFolders.SelectedNode.Parent.Nodes.Insert(intIndex + 2, nodFolder)
            treFolders.SelectedNode.Remove()
            treFolders.SelectedNode = nodFolder
            GetSubfolders(nodFolder)
            SaveFolderFile()
        End If

    End Sub

    'クイック取得
    Private Sub tsmMail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmMail.Click

        GetAddress(0)

    End Sub

    Private Sub tsmAddress_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmAddress.Click

        GetAddress(1)

    End Sub

    ''' <summary>
    ''' Takes the run of address characters (letters, digits, "-", "_", ".", "@") around the caret
    ''' in txtMain1. If the run contains "@", it opens a new mail to that address (intType 0) or the
    ''' address dialog (intType 1).
    ''' </summary>
    Private Sub GetAddress(ByVal intType As Integer)  '0:メール 1:アドレス

        Dim str As String = ""
        Dim strText As String = txtMain1.Text
        Dim intP As Integer = txtMain1.SelectionStart
        If intP < 0 Then
            Return
        End If
        Dim strPre As String = ""
        Dim strPost As String = ""
        Dim intPre As Integer
        Dim intPost As Integer
        Dim i As Integer = 0
        Dim boolEnd As Boolean = False
        Dim boolStart As Boolean = False
        Do Until boolEnd = True And boolStart = True
            ' Each edge is checked only while its own side is still scanning, so an address near
            ' the start or end of the text keeps the end already found on its other side.
            If boolEnd = False AndAlso intP - i < 0 Then
                intPre = 0
                boolEnd = True
            End If
            If boolStart = False AndAlso intP + i >= strText.Length Then
                intPost = strText.Length
                boolStart = True
            End If
            'カーソル位置より前
            If boolEnd = False Then
                strPre = strText.Substring(intP - i, 1)
                If Regex.IsMatch(strPre, "[-_.a-zA-Z0-9@]") = False Then
                    boolEnd = True
                End If
                ' This is set even when the character fails the match, which leaves intPre one
                ' past the non-address character.
                intPre = intP - i + 1
            End If
            'カーソル位置より後
            If boolStart = False Then
                strPost = strText.Substring(intP + i, 1)
                If Regex.IsMatch(strPost, "[-_.a-zA-Z0-9@]") = False Then
                    boolStart = True
                End If
                ' Likewise, intPost lands on the first non-address character, which is the
                ' exclusive end that Substring needs.
                intPost = intP + i
            End If
            i += 1
        Loop
        Try
            ' If the bounds do not form a valid range, the exception is swallowed and str stays
            ' "", so nothing opens.
            str = strText.Substring(intPre, intPost - intPre)
        Catch ex As Exception
        End Try
        ' The "@" test is the only check that the run is an address; a run such as "abc" under the
        ' caret is ignored.
        If str <> "" And str.IndexOf("@") > -1 Then
            If intType = 0 Then
                CreateNewMail(str)
            Else
                Dim frmAdd As New frmAddressEdit("", str, "", "全てのアドレス", False)
                frmAdd.Text = "新規アドレス作成"
                frmAdd.ShowDialog()
                ' The same append to address.txt as in AddAddress.
                If frmAdd.NewRow <> "" Then
                    'アドレスファイルに書き込む
                    Try
                        Dim intF As Integer = FreeFile()
                        FileOpen(intF, ROOTPATH & "\address.txt", OpenMode.Append)
                        Print(intF, frmAdd.NewRow & vbCrLf)
                        FileClose()
                    Catch ex As Exception
                        MsgBox("アドレスファイル(address.txt)の更新に失敗しました。" & vbCrLf & ex.Message)
                    End Try
                End If
                frmAdd.Close()
            End If
        End If

    End Sub

    'フォルダーを作成する
    Private Sub フォルダ作成CToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles フォルダ作成CToolStripMenuItem.Click

        ' The root node has an empty FullPath, so no folder can be made directly under ROOTPATH
        ' from here.
        If treFolders.SelectedNode Is Nothing OrElse treFolders.SelectedNode.FullPath = "" Then
            MsgBox("このフォルダーの下にはフォルダーを作成できません。")
            Return
        End If
        Dim strName As String = InputBox("フォルダー名を入力してください。", "フォルダー作成")
        If strName = "" Then Return     'キャンセル
        ' Checked as treFolders_AfterLabelEdit checks a new name; folders.txt lines are
        ' "path,flag", so a comma is refused too.
        If strName.IndexOfAny(Path.GetInvalidFileNameChars()) > -1 OrElse strName.IndexOf(","c) > -1 Then
            MsgBox("フォルダー名に使用できない文字が使われています。")
            Return
        ElseIf Trim(strName) = "" Then
            MsgBox("フォルダー名を入力してください。")
            Return
        End If
        ' Example: ROOTPATH "C:\Mail", node "\acct\in" and name "work" give
        ' "C:\Mail\acct\in\work".
        Dim strNewFolder As String = ROOTPATH & treFolders.SelectedNode.FullPath & "\" & strName
        If Directory.Exists(strNewFolder) Then
            MsgBox("すでに同名のフォルダーが存在します。")
            Return
        End If
        Try
            ' An empty index.txt is placed in the new folder at once: OpenMode.Output creates it,
            ' and FileClose closes it with nothing written.
            Directory.CreateDirectory(strNewFolder)
            Dim intFile As Integer = FreeFile()
            FileOpen(intFile, strNewFolder & "\index.txt", OpenMode.Output)
            FileClose()
        Catch ex As Exception
            MsgBox("フォルダーの作成に失敗しました。" & vbCrLf & ex.Message)
            Return
        End Try
        ' The node is added only after the folder exists on disk, so a failed create leaves the
        ' tree unchanged.
        treFolders.SelectedNode.Nodes.Add(strName)
        treFolders.SelectedNode.Expand()
        SaveFolderFile(False)   'ツリーは folders.txt から作られる

    End Sub

    'フォルダーを削除する
    Private Sub フォルダ削除FToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles フォルダ削除FToolStripMenuItem.Click
        DeleteFolder()
    End Sub

    'フォルダー名を変更する
    Private Sub フォルダー名の変更NToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles フォルダー名の変更NToolStripMenuItem.Click

        If treFolders.SelectedNode Is Nothing Then Return
        If PvCURRENTACCOUNT = "" Then
            MsgBox("このフォルダーの名前は変更できません。")
            Return
        End If
        ' The receive, send, save and trash folders directly under the current account are
        ' refused. Their names come from FOLDERRECEIVE, FOLDERSEND, FOLDERSAVE and FOLDERTRASH.
        If treFolders.SelectedNode.FullPath = "\" & PvCURRENTACCOUNT & "\" & FOLDERRECEIVE OrElse _
            treFolders.SelectedNode.FullPath = "\" & PvCURRENTACCOUNT & "\" & FOLDERSEND OrElse _
            treFolders.SelectedNode.FullPath = "\" & PvCURRENTACCOUNT & "\" & FOLDERSAVE OrElse _
            treFolders.SelectedNode.FullPath = "\" & PvCURRENTACCOUNT & "\" & FOLDERTRASH Then
            MsgBox("このフォルダーの名前は変更できません。" & vbCrLf & "画面設定から変更してください。")
            Return
        End If
        ' BeginEdit only starts label editing; the new name is checked and applied when the edit
        ' ends.
        treFolders.SelectedNode.BeginEdit()  '編集を開始する

    End Sub

    '------------------------------------------------------------------------------------------
    'テストボタン
    Private Sub tsbTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbTest.Click

        ' Shows the ToString text of the current cell, so a current cell must exist.
        MsgBox(dgvMain.CurrentCell.ToString)

    End Sub

    'ファイルの詳細
    Private Sub プロパティPToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles プロパティPToolStripMenuItem.Click

        ' Opens a non-modal property window for the first selected mail, passing its file path,
        ' its clmUID value and its row index.
        If dgvMain.SelectedRows.Count > 0 Then
            Dim intRow As Integer = dgvMain.SelectedRows(0).Index
            Dim strFileName As String = ROOTPATH & treFolders.SelectedNode.FullPath & _
                "\" & dgvMain.Item("clmFileName", intRow).Value
            Dim strJUID As String = dgvMain.Item("clmUID", intRow).Value
            Dim frmProp As New frmProperty(strFileName, strJUID, intRow)
            frmProp.Show()
        End If

    End Sub

    ''' <summary>
    ''' Handles clicks on the mail grid, ignoring column headers. A right click or a plain left
    ''' click selects the row under the pointer and previews it when PREVIEW is on. A left press
    ''' then starts a drag, and a left double click opens the mail through ShowMail3.
    ''' </summary>
    Private Sub dgvMain_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgvMain.MouseDown

        Dim dgv As DataGridView = CType(sender, DataGridView)
        Dim hti As DataGridView.HitTestInfo = dgv.HitTest(e.X, e.Y)

        If hti.Type <> DataGridViewHitTestType.ColumnHeader Then
            'シングルクリック
            If e.Clicks = 1 Then

                'マウス右ボタン
                If e.Button = MouseButtons.Right Then
                    If hti.RowIndex > -1 Then
                        ' The selection is cleared only when the clicked row is not already
                        ' selected, so right-clicking inside a multi-row selection keeps that
                        ' selection.
                        If dgvMain.Rows(hti.RowIndex).Selected = False Then
                            dgvMain.ClearSelection()
                        End If
                        Try
                            dgvMain.Rows(hti.RowIndex).Selected = True
                            ' PvLastRow records the row the mouse last acted on; the double-click
                            ' path sets it too.
                            PvLastRow = hti.RowIndex
                            Try
                                ' The current cell is moved only when at most one row is selected,
                                ' so a multi-row selection is left as it is.
                                If dgvMain.SelectedRows.Count <= 1 Then
                                    dgvMain.CurrentCell = dgvMain(0, hti.RowIndex)
                                End If
                            Catch ex As Exception
                            End Try
                            If PREVIEW = True Then PreviewMail(Nothing, Nothing, Nothing, Nothing, HTML, "", hti.RowIndex, False)
                        Catch ex As Exception
                        End Try
                    End If
                Else
                    'マウス右ボタン以外
                    'ドラッグ＆ドロップの処理
                    If e.Button = MouseButtons.Left Then
                        ' Shift and Ctrl clicks are left to the grid's own multi-select handling.
                        ' With several rows already selected, a plain click also keeps them, so
                        ' the whole set can be dragged.
                        If (Control.ModifierKeys And Keys.Shift) <> Keys.Shift And _
                                (Control.ModifierKeys And Keys.Control) <> Keys.Control Then
                            If dgvMain.SelectedRows.Count > 1 Then

                            Else
                                If hti.RowIndex > -1 Then
                                    If dgvMain.Rows(hti.RowIndex).Selected = False Then
                                        dgvMain.ClearSelection()
                                        Try
                                        Catch ex As Exception
                                        End Try
                                        dgvMain.Rows(hti.RowIndex).Selected = True
                                    End If
                                    Try
                                        PvLastRow = hti.RowIndex
                                        If PREVIEW = True Then PreviewMail(Nothing, Nothing, Nothing, Nothing, HTML, "", hti.RowIndex, False)
                                    Catch ex As Exception
                                        MsgBox("RowIndexエラー" & vbCrLf & ex.Message)
                                    End Try
                                End If
                            End If
                        End If
                        Dim rslt As DragDropEffects
                        ' DoDragDrop returns only when the drag ends. The data object carries only
                        ' the fixed text "string" and no row information.
                        rslt = dgv.DoDragDrop("string", DragDropEffects.Move)
                    End If
                End If
            Else

                'ダブルクリック
                If e.Clicks = 2 Then
                    If e.Button = MouseButtons.Left Then
                        ' PvLastRow is set before ShowMail3, so it matches the double-clicked row.
                        PvLastRow = hti.RowIndex
                        ShowMail3(0, dgvMain, PvCURRENTACCOUNT, "", HTML, "", "", "", "", "", "", False)
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Acts only on a release after a multi-click, with the left button and neither Shift nor Ctrl
    ''' held. If at most one row is selected and the row under the pointer is not selected, the
    ''' current cell moves to that row. Every other release does nothing.
    ''' </summary>
    Private Sub dgvMain_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgvMain.MouseUp

        Dim dgv As DataGridView = CType(sender, DataGridView)
        Dim hti As DataGridView.HitTestInfo = dgv.HitTest(e.X, e.Y)

        If hti.Type <> DataGridViewHitTestType.ColumnHeader Then

            'シングルクリック
            If e.Clicks = 1 Then

            Else

                If e.Button = MouseButtons.Left Then

                    'ドラッグ＆ドロップの処理
                    If (Control.ModifierKeys And Keys.Shift) <> Keys.Shift And _
                            (Control.ModifierKeys And Keys.Control) <> Keys.Control Then
                        If dgvMain.SelectedRows.Count > 1 Then

                        Else
                            If hti.RowIndex > -1 Then
                                If dgvMain.Rows(hti.RowIndex).Selected = False Then
                                    Try
                                        dgvMain.CurrentCell = dgvMain(0, hti.RowIndex)
                                    Catch ex As Exception
                                    End Try
                                End If
                            End If
                        End If
                    End If
                Else
                    'ダブルクリック
                    If e.Clicks = 2 Then

                    End If
                End If
            End If
        End If

    End Sub

End Class
