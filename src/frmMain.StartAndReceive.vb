' Starts the mail window and runs POP3 receiving for it. Load kills any other process with the
' same name, asks for a password when env.txt has an LP value, reads settings and builds the
' folder tree from folders.txt. Shown then receives either the last account, synchronously, or
' each auto-receive account on its own background thread. MailReceiveSub serialises receives with
' SyncLock Me, marshals list refreshes and the new-mail popup to the UI thread with Invoke, and
' reports its outcome through tbsUnder1 and RECEIVINGSTATUS. FormClosing saves folder and window
' state and optionally clears temp files, and NotifyBack rebuilds the tree when the window returns
' to the taskbar.
Option Compare Text

Imports System.IO
Imports System.Text
Imports System.Web.HttpUtility
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports Microsoft.Web.WebView2

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Passed to GetMail on every receive; the auto-receive loop resets it to "" before starting
    ''' each thread.
    ''' </summary>
    Private PvReceiveCode As String = ""
    ''' <summary>
    ''' Written just before ShowNewMail is invoked and read by it for the popup caption; Invoke
    ''' blocks and the caller holds the receive lock, so another receive cannot overwrite it in
    ''' between.
    ''' </summary>
    Private PvNewMailAccount As String = ""
    ''' <summary>
    ''' Account used by the receive buttons and by the startup "1" receive mode; NotifyBack
    ''' refreshes it from GetAccountName.
    ''' </summary>
    Private PvCURRENTACCOUNT As String = ""

    Public Sub New()
        InitializeComponent()
        ' Mono's TextBox has a menu of its own, which it shows ahead of cmnText; Windows' has none.
        txtMain1.ContextMenu = Nothing
    End Sub

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim myProcess As Process
        Dim arYProcess() As Process
        Dim fmPass As frmPass

        ' Mono raises Load again when NotifyBack's ShowInTaskbar recreates the window; Windows
        ' raises it once.
        If RecreatingHandle Then Exit Sub
        ' Raised for the duration of startup; the early Exit Sub paths below return before it is
        ' cleared.
        PvLoading = True
        ROOTPATH = My.Application.Info.DirectoryPath
        BLANKPATH = ROOTPATH & "\blank.html"
        myProcess = Process.GetCurrentProcess
        ' GetProcessesByName includes this process, so more than one entry means another instance
        ' is running. Every other process with the same name is brought forward and then killed,
        ' and PvReload tells Shown to skip its startup receive.
        arYProcess = Process.GetProcessesByName(myProcess.ProcessName)
        If arYProcess.Length > 1 Then
            For Each p As System.Diagnostics.Process In arYProcess
                If p.Id <> myProcess.Id Then
                    If IsIconic(p.MainWindowHandle) Then
                        ShowWindowAsync(p.MainWindowHandle, 9)
                    End If
                    SetForegroundWindow(p.MainWindowHandle)
                    p.Kill()
                    PvReload = True
                End If
            Next
        End If
        ' A non-blank LP value turns on the password prompt; a failed prompt sets PvUnload, which
        ' makes Shown close the form and FormClosing skip all saving.
        If Trim(ReadSetting(ROOTPATH & "\env.txt", "LP")) <> "" Then
            fmPass = New frmPass
            fmPass.ShowDialog()
            If fmPass.PassResult = False Then
                PvUnload = True
                fmPass.Dispose()
                Exit Sub
            End If
            fmPass.Dispose()
        End If
        ' Per-user scratch folder under the system temp path; FormClosing empties it when
        ' CLEARTEMP is "1".
        If Directory.Exists(Path.GetTempPath & "PuffMailer" & "\") = False Then
            Directory.CreateDirectory(Path.GetTempPath & "PuffMailer" & "\")
        End If
        DEFAULTFILE = ROOTPATH & "\default.txt"  'カレントディレクトリ取得

        WindowSettingRead()
        ENVFILE = ROOTPATH & "\env.txt"  'カレントディレクトリ取得
        EnvSettingRead()

        ' The tree build selects the node matching PvLastFolder and loads PvLastRow, so it must
        ' run after the settings reads above.
        CreateFolderTree()
        dgvMain.Focus()

        ' The sending form is created once, hidden, and kept for the life of the window;
        ' FormClosing disposes it.
        fmS = New frmSending
        fmS.Visible = False
        PvTimer = 0
        PvLoading = False
    End Sub

    ''' <summary>
    ''' Unlike the loop in Load, there is no Id check here, so the current process is in the list
    ''' too and is killed along with every other process of the same name; the array order decides
    ''' which goes first.
    ''' </summary>
    Private Sub KillAllProcess()
        Dim myProcess As Process
        Dim arYProcess() As Process

        myProcess = Process.GetCurrentProcess
        arYProcess = Process.GetProcessesByName(myProcess.ProcessName)
        If arYProcess.Length > 0 Then
            For Each p As System.Diagnostics.Process In arYProcess
                If IsIconic(p.MainWindowHandle) Then
                    ShowWindowAsync(p.MainWindowHandle, 9)
                End If
                SetForegroundWindow(p.MainWindowHandle)
                p.Kill()
            Next
        End If
    End Sub

    ''' <summary>
    ''' Each non-blank line of folders.txt, read as Shift-JIS, is "path,flag", where the path is a
    ''' node FullPath and a flag of "1" marks the node as expanded. A missing file is first created
    ''' empty, which yields a tree with only the blank root.
    ''' </summary>
    Private Sub CreateFolderTree()
        Dim srFolder As System.IO.StreamReader
        Dim fn As Integer
        Dim nodRoot As New TreeNode
        Dim arYExpands As New ArrayList
        Dim strFolder As String = ""

        If File.Exists(ROOTPATH & "\folders.txt") = False Then
            fn = FreeFile()
            FileOpen(fn, ROOTPATH & "\folders.txt", OpenMode.Output)
            Print(fn, "")
            FileClose()
        End If
        srFolder = New System.IO.StreamReader(ROOTPATH & "\folders.txt", System.Text.Encoding.GetEncoding("Shift-jis"))   'フォルダー構成を読み込み
        Try
            ' The root has empty text, so its children's FullPath starts with the separator, for
            ' example "\Account\Inbox"; the saved paths take this same form.
            nodRoot.Text = ""
            treFolders.Nodes.Add(nodRoot)
            Do While srFolder.Peek >= 0     'Peekは次の文字がないときに-1を返す
                Dim aryStr() As String
                strFolder = Trim(srFolder.ReadLine)
                If strFolder <> "" Then
                    ' A line without a comma makes aryStr(1) throw; the outer Catch then reports
                    ' the error, and only the nodes added before that line are kept.
                    aryStr = strFolder.Split(",")   '２個あるはず
                    ' Example: "\Account\Inbox,1" adds or reuses the Account node under the root,
                    ' then Inbox under it, and queues "\Account\Inbox" for expansion.
                    CreateNewNode(aryStr(0), nodRoot)
                    Dim s As String = aryStr(0)
                    Dim t As String = aryStr(1)
                    If aryStr(1) = "1" Then      '展開格納
                        arYExpands.Add(aryStr(0))
                    End If
                End If
            Loop
            nodRoot.Expand()
            ExpandNodes(treFolders.Nodes.Item(0), arYExpands)     'ノード展開    Expandsの文字列はNode.FullPath
            CheckNewMailFolder(treFolders.Nodes.Item(0), True)   'rootはチェックしない
            ' SelectedNode is Nothing when no node matched PvLastFolder, and the empty Catch
            ' absorbs the resulting exception.
            Try
                treFolders.SelectedNode.EnsureVisible()
            Catch ex As Exception
            End Try
            srFolder.Close()
            srFolder = Nothing
        Catch ex As Exception
            Try
                srFolder.Close()
                srFolder = Nothing
            Catch ex2 As Exception
            End Try
            MsgBox("フォルダー構成ファイル(folders.txt)の読み込みに失敗しました。" + vbCrLf + ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Works one path segment per call. It takes the text before the first backslash, reuses a
    ''' child with that text or creates one, and then recurses with the rest of the path into that
    ''' child.
    ''' </summary>
    Private Sub CreateNewNode(ByVal strPath As String, ByVal nodParent As TreeNode)
        Dim strSub As String = ""
        Dim strTop As String = ""
        Dim nodNew As TreeNode

        If strPath.IndexOf("\"c) > -1 Then
            strTop = strPath.Substring(0, strPath.IndexOf("\"))
        Else
            strTop = strPath
        End If
        ' A leading backslash gives an empty first segment; it is stripped and the same parent is
        ' kept, so "\A\B" is built like "A\B".
        If strTop = "" Then
            strSub = strPath.Substring(1, strPath.Length - 1)
            CreateNewNode(strSub, nodParent)
            Exit Sub
        End If
        For Each nodNow As TreeNode In nodParent.Nodes
            ' Under Option Compare Text this match ignores case, so "inbox" and "Inbox" lines end
            ' up in one node.
            If nodNow.Text = strTop Then
                If strPath.Length > strTop.Length Then
                    ' The remainder skips the segment and its separator: for "Account\Inbox",
                    ' strTop has 7 characters, so Substring(8, 5) gives "Inbox".
                    strSub = strPath.Substring(strTop.Length + 1, strPath.Length - (strTop.Length + 1))
                    CreateNewNode(strSub, nodNow)
                Else
                    Exit Sub
                End If
                Exit Sub
            End If
        Next
        nodNew = New TreeNode
        nodNew.Text = strTop
        nodParent.Nodes.Add(nodNew)
        If strPath.Length > strTop.Length Then
            strSub = strPath.Substring(strTop.Length + 1, strPath.Length - (strTop.Length + 1))
            CreateNewNode(strSub, nodNew)
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Walks the tree depth-first, expanding listed nodes and restoring the last-used folder and
    ''' row as it passes them.
    ''' </summary>
    Private Sub ExpandNodes(ByVal nodParent As TreeNode, ByRef arrExpands As ArrayList)
        Dim nodNow As TreeNode

        Try
            For Each nodNow In nodParent.Nodes
                ' ArrayList.IndexOf compares strings with Equals, so this match is case-sensitive,
                ' unlike the lowercased PvLastFolder test below.
                If arrExpands.IndexOf(nodNow.FullPath) > -1 Then
                    nodNow.Expand()
                End If
                If nodNow.FullPath.ToLower = PvLastFolder.ToLower Then
                    ' PvLoading is held up only while the selection is assigned in code and is
                    ' dropped before the list is read.
                    PvLoading = True
                    treFolders.SelectedNode = nodNow
                    PvLoading = False
                    dgvMain.EndEdit()
                    If ReadIndex(nodNow, PvLastRow) Then
                        ' -1 means "last row": with 25 rows, PvLastRow becomes 24. NotifyBack sets
                        ' -1 when SELECTTOPROW is 1.
                        If PvLastRow = -1 Then PvLastRow = dgvMain.RowCount - 1
                        If PvLastRow > -1 And PREVIEW Then
                            PreviewMail(Nothing, Nothing, Nothing, Nothing, HTML, "", PvLastRow, False)
                        End If
                    End If
                End If
                ' Recursion follows the checks for this node, so a node is expanded before its
                ' children are visited.
                ExpandNodes(nodNow, arrExpands)
            Next
        Catch ex As Exception
            MsgBox(ex.Message + vbCrLf + "ExpandNodes")
        End Try
    End Sub

    Private Sub frmMain_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Dim strLastAutoReceive As String = ""

        ' PvUnload is set when the password prompt failed in Load.
        If PvUnload Then
            Me.Close()
        End If
        ' PvReload is true when Load killed an earlier instance; the startup receive is skipped
        ' then, and the flag is cleared below either way.
        If PvReload = False Then   '2回目の起動でない
            Select Case PvReceiveLoad
                Case "1"    '前回受信したアカウント
                    ' Mode "1" receives on the UI thread and blocks it until MailReceiveSub
                    ' returns.
                    If PvCURRENTACCOUNT <> "" Then
                        Dim rp As ReceiveParm
                        rp.Account = PvCURRENTACCOUNT
                        rp.LastAccount = True
                        MailReceiveSub(rp)
                    End If

                Case "2"    '自動受信するアカウント
                    If IsNothing(PvAutoReceives) = False Then
                        ' This first pass finds the last non-empty entry, so only that thread gets
                        ' LastAccount True. A
                        ' duplicate of that name also gets True.
                        For Each arrAutoReceive In PvAutoReceives
                            If arrAutoReceive <> "" Then strLastAutoReceive = arrAutoReceive
                        Next
                        For Each arrAutoReceive In PvAutoReceives
                            If arrAutoReceive <> "" Then

                                ' Marks receiving as in progress before each thread starts;
                                ' MailReceiveSub later sets 2 on error or 0 when it finishes
                                ' cleanly.
                                RECEIVINGSTATUS = 1
                                PvReceiveCode = ""
                                Dim rp As ReceiveParm
                                rp.Account = arrAutoReceive
                                If arrAutoReceive = strLastAutoReceive Then
                                    rp.LastAccount = True
                                Else
                                    rp.LastAccount = False
                                End If
                                ' Every thread locks the same form in MailReceiveSub, so the
                                ' accounts are received one at a time, in whatever order the
                                ' threads win the lock. Background threads do not keep the process
                                ' alive after the window closes.
                                Dim th As New Threading.Thread(AddressOf MailReceiveSub)
                                th.IsBackground = True
                                th.Start(rp)
                                If PvTimerInterval > 0 Then
                                    ' Set as soon as the thread starts, so the receiving thread's
                                    ' own status text can replace it at any moment.
                                    tbsUnder1.Text = "自動受信待機中..."
                                Else
                                    tbsUnder1.Text = "自動受信OFF"
                                End If
                            End If
                        Next
                    End If
            End Select
        End If
        PvReload = False
    End Sub

    Private Sub frmMain_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim strTempFolder As String
        Dim arstrDir() As String
        Dim arstrFile() As String
        Dim strDir As String
        Dim strFile As String

        ' After a failed password nothing was loaded, so nothing is saved.
        If PvUnload Then Exit Sub
        ' DEFAULTFILE is set only once Load has got past the password prompt.
        If DEFAULTFILE <> "" Then
            If WindowState <> FormWindowState.Minimized Then    '最小化終了の無い最初の終了は上に行く
                SaveFolderFile(True)
                WindowSettingWrite()
            Else    'ターミネート
                ' When the window closes minimized, only WindowState is written, taken from
                ' WINDOW_MAX; folders.txt and the other window settings keep their old values.
                If WINDOW_MAX Then
                    WriteSettings(DEFAULTFILE, "WindowState", "1")
                Else
                    WriteSettings(DEFAULTFILE, "WindowState", "0")
                End If
            End If
        End If
        If CLEARTEMP = "1" Then

            strTempFolder = Path.GetTempPath & "PuffMailer" & "\"

            Try
                ' Subfolders are deleted recursively first, then loose files; the first failure
                ' stops the cleanup, reports it, and leaves the remaining items in place.
                If Directory.Exists(strTempFolder) Then
                    arstrDir = Directory.GetDirectories(strTempFolder)
                    For Each strDir In arstrDir
                        If Directory.Exists(strDir) Then
                            Directory.Delete(strDir, True)
                        End If
                    Next
                    arstrFile = Directory.GetFiles(strTempFolder)
                    For Each strFile In arstrFile
                        IO.File.Delete(strFile)
                    Next
                End If
            Catch ex As Exception
                MsgBox("TEMPファイル削除エラー" + vbCrLf + ex.Message)
            End Try
        End If
        If CLEARDUST = "1" Then EmptyDust(False)
        ' The tray icon is disposed so that it does not stay in the notification area after exit.
        If IsNothing(PvNotifyIcon) = False Then PvNotifyIcon.Dispose()
        Try
            fmS.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Builds child nodes from the directories that actually exist on disk rather than from
    ''' folders.txt. The root's empty FullPath maps to ROOTPATH, and a child such as "\Inbox" maps
    ''' to ROOTPATH\Inbox.
    ''' </summary>
    Private Sub GetSubfolders(ByVal nodParent As TreeNode)
        Dim arrFolders() As String
        Dim strFolder As String
        Dim nodFolder As TreeNode

        arrFolders = Directory.GetDirectories(ROOTPATH & nodParent.FullPath, "*", IO.SearchOption.TopDirectoryOnly)
        ' The parent is checked before its children are added under it.
        CheckNewMailFolder(nodParent, False)

        For Each strFolder In arrFolders
            nodFolder = New TreeNode
            nodFolder.Text = Path.GetFileName(strFolder)
            nodParent.Nodes.Add(nodFolder)
            ' This folder is selected and its list loaded here, but unlike ExpandNodes a PvLastRow
            ' of -1 is not turned into the last row.
            If nodFolder.FullPath.ToLower = PvLastFolder.ToLower Then
                treFolders.SelectedNode = nodFolder
                If ReadIndex(nodFolder, PvLastRow) Then
                    If PvLastRow > -1 And PREVIEW Then
                        PreviewMail(Nothing, Nothing, Nothing, Nothing, HTML, "", PvLastRow, False)
                    End If
                End If
            End If
            ' Recurses into each new node, so the whole directory tree under ROOTPATH is mirrored.
            GetSubfolders(nodFolder)
        Next
    End Sub

    Private Sub tsbReceive_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbReceive.Click
        If PvCURRENTACCOUNT = "" Then
            MsgBox("アカウントが選択されていません。")
        Else
            Receive()
        End If
    End Sub

    Private Sub tsbReceive2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbReceive2.Click
        If PvCURRENTACCOUNT = "" Then
            MsgBox("アカウントが選択されていません。")
        Else
            ReceiveCode()
        End If
    End Sub

    ''' <summary>
    ''' Runs either on the UI thread (startup mode "1") or on a worker thread (auto-receive). It
    ''' reads the account and receive settings, connects, logs in and fetches mail into the
    ''' account's receive folder. It finally sets RECEIVINGSTATUS to 0 or 2 and removes the account
    ''' from RECEIVINGARR.
    ''' </summary>
    Private Sub MailReceiveSub(ByVal rp As ReceiveParm)
        Dim strAccount As String = rp.Account
        ' Only one receive runs at a time; the other threads wait here.
        SyncLock Me
            Dim strError As String = ""
            Dim fmRecv As frmReceiving
            Dim strAccountFile As String
            Dim strReceiveFile As String
            Dim strPop3Server As String
            Dim strPop3Port As String
            Dim strPop3UserID As String
            Dim strPop3Password As String
            Dim intPop3SSL As Integer
            Dim blnDelAfterPOP3 As String
            Dim blnNotReceiveAgain As String
            Dim blnUIDorMID As String
            Dim blnReceiving As String
            Dim blnNewMailPop As String
            Dim intTimeOut As Long
            Dim strSettings() As String
            Dim strSort As String
            Dim objPop As ReceiveMail

            fmRecv = New frmReceiving
            fmRecv.Visible = False
            strAccountFile = ROOTPATH & "\" & strAccount & "\account.txt"
            strReceiveFile = ROOTPATH & "\" & strAccount & "\receive.txt"
            PvTimer = 0
            ' ReadSettings returns the requested values joined by commas in key order, so the
            ' indexes below follow the key list.
            strSettings = ReadSettings(strAccountFile, "POP3Server,POP3Port,POP3User,POP3Pass,POP3SSL").Split(",")
            strPop3Server = strSettings(0)
            strPop3Port = strSettings(1)
            strPop3UserID = strSettings(2)
            strPop3Password = strSettings(3)
            intPop3SSL = Val(strSettings(4))
            ' The stored password is decoded as Base64 and then as UTF-8. Text that is not valid
            ' Base64 falls back to its ASCII bytes, so a plain ASCII password comes through
            ' unchanged, but plain text that happens to be valid Base64 gets decoded.
            If strPop3Password <> "" Then
                Dim arrBase64() As Char = strPop3Password.ToCharArray()
                Dim arrUTF8() As Byte
                Try
                    arrUTF8 = Convert.FromBase64CharArray(arrBase64, 0, arrBase64.Length)
                Catch ex As Exception
                    arrUTF8 = System.Text.Encoding.ASCII.GetBytes(strPop3Password)
                End Try
                strPop3Password = System.Text.Encoding.GetEncoding("UTF-8").GetString(arrUTF8)
            End If
            strSettings = ReadSettings(strReceiveFile, "DelAfterPOP,NotReceiveAgain,UIDorMID,Receiving,NewMailPop,Sort,Timeout").Split(",")
            blnDelAfterPOP3 = strSettings(0)
            blnNotReceiveAgain = strSettings(1)
            blnUIDorMID = strSettings(2)
            blnReceiving = strSettings(3)
            blnNewMailPop = strSettings(4)
            strSort = strSettings(5)
            ' The setting is in seconds: "30" gives 30000 ms, and a blank or non-numeric value
            ' gives 0.
            intTimeOut = Val(strSettings(6)) * 1000
            ' When repeat receiving is allowed, GetMail gets an empty UIDorMID value.
            If blnNotReceiveAgain = "0" Then
                blnUIDorMID = ""
            End If
            ' The progress window is shown only when the Receiving setting is "1"; otherwise it
            ' stays hidden and is still passed to ReceiveMail.
            If blnReceiving = "1" Then
                If IsNothing(fmRecv) = False Then
                    fmRecv.Text = "メール受信中 " & strAccount
                    If Me.WindowState <> FormWindowState.Minimized Then
                        Try
                            tbsUnder1.Text = "受信中…"
                        Catch ex As Exception
                        End Try
                    End If
                    fmRecv.Visible = True
                    fmRecv.Activate()
                End If
            End If
            If Me.WindowState <> FormWindowState.Minimized Then
                ' Status updates are skipped while minimized, and each one is wrapped in Try so
                ' that a failure to set tbsUnder1 from a worker thread does not end the receive.
                Try
                    tbsUnder1.Text = "サーバーに接続中…"
                Catch ex As Exception
                End Try
            End If
            objPop = New ReceiveMail(strPop3Server, strPop3Port, fmRecv, intTimeOut, intPop3SSL)
            ' strError is set only on the connection and authentication failures; other errors
            ' leave it empty.
            If objPop.ConstOK = False Then
                If IsNothing(fmRecv) = False Then
                    fmRecv.Close()
                    fmRecv.Dispose()
                    strError = "受信サーバー接続エラー"
                End If
                RECEIVINGSTATUS = 2
            Else
                If Me.WindowState <> FormWindowState.Minimized Then
                    Try
                        tbsUnder1.Text = "ユーザー認証中…"
                    Catch ex As Exception
                    End Try
                End If
                If objPop.Login(strPop3UserID, strPop3Password) = False Then
                    fmRecv.Close()
                    fmRecv.Dispose()
                    ' While minimized the authentication message is left empty, because the error
                    ' report below runs only when the window is not minimized.
                    If Me.WindowState <> FormWindowState.Minimized Then strError = "受信サーバー認証エラー"
                    RECEIVINGSTATUS = 2
                Else
                    If Me.WindowState <> FormWindowState.Minimized Then
                        Try
                            tbsUnder1.Text = "受信中…"
                        Catch ex As Exception
                        End Try
                    End If

                    ' GetMail returns "" on success; any other text is treated as an error
                    ' message, shown in the status bar, and marks the receive as failed.
                    Dim strNewMailPop As String = objPop.GetMail(ROOTPATH & "\" & strAccount & "\" & FOLDERRECEIVE, strAccount, blnDelAfterPOP3, blnUIDorMID, strSort, PvReceiveCode)

                    If strNewMailPop = "" Then
                        Try
                            ' Invoke moves the list refresh to the UI thread. It runs for each
                            ' account only when mail arrived.
                            If objPop.NewMailNum > 0 Then
                                If Me.WindowState <> FormWindowState.Minimized Then
                                    Me.Invoke(New UpdateListDelegate(AddressOf UpdateList))
                                End If
                            End If
                        Catch
                        End Try
                        If blnNewMailPop = "1" AndAlso objPop.NewMailNum > 0 Then
                            Try
                                PvNewMailAccount = strAccount
                                ' Invoke runs ShowNewMail on the UI thread and waits for it. An
                                ' InvalidOperationException, which Invoke can throw when the
                                ' form's handle is unavailable, is ignored; other errors are
                                ' reported.
                                Me.Invoke(New ShowNewMailDelegate(AddressOf ShowNewMail), objPop.NewMails)
                            Catch ive As InvalidOperationException
                            Catch ex As Exception
                                MsgBox("新着画面表示エラー" + vbCrLf + ex.Message)
                            End Try
                        End If
                    Else
                        RECEIVINGSTATUS = 2
                        Try
                            tbsUnder1.Text = strNewMailPop
                        Catch ex As Exception
                        End Try
                    End If
                End If
            End If
            ' Outcome when not minimized: with auto-receive on, an error keeps status 2 and shows
            ' a message box, while success resets it to 0. With auto-receive off, the status is
            ' reset to 0 even after an error.
            If Me.WindowState <> FormWindowState.Minimized Then
                If PvTimerInterval > 0 Then
                    If RECEIVINGSTATUS = 2 Then
                        Try
                            tbsUnder1.Text = "自動受信エラー停止中..." & strError
                        Catch ex As Exception
                        End Try
                        If strError = "受信サーバー接続エラー" Then
                            strError = strError + vbCrLf + vbCrLf + "しばらく待ってからリトライするか、アカウント設定の受信サーバー名、ポート番号等を見直してください。"
                        End If
                        If strError = "受信サーバー認証エラー" Then
                            strError = strError + vbCrLf + vbCrLf + "アカウント設定の受信ユーザー名、受信パスワード等を見直してください。"
                        End If
                        MsgBox(strError)
                    Else
                        Try
                            tbsUnder1.Text = "自動受信待機中..." & objPop.ErrorMSG
                        Catch ex As Exception
                        End Try
                        RECEIVINGSTATUS = 0
                    End If
                Else
                    Try
                        tbsUnder1.Text = "自動受信OFF  " + objPop.ErrorMSG
                    Catch ex As Exception
                    End Try
                    RECEIVINGSTATUS = 0
                End If
            Else
                ' While minimized an error keeps status 2 and is reported only through the tray
                ' icon's text, and only when PvBalloon is set.
                If RECEIVINGSTATUS <> 2 Then
                    RECEIVINGSTATUS = 0
                Else
                    If IsNothing(PvNotifyIcon) = False And PvBalloon Then PvNotifyIcon.Text = "PuffMailer エラー停止中"
                End If
            End If
            fmRecv.Close()
            fmRecv.Dispose()
        End SyncLock
        ' Runs after the lock is released; NotifyBack does nothing while this list still holds an
        ' account.
        RECEIVINGARR.Remove(strAccount)
    End Sub

    ''' <summary>
    ''' Reloads the selected folder's list and keeps the selected row. When no row is selected, it
    ''' reloads with -1 and previews the last row. Afterwards the new-mail marks are refreshed over
    ''' the whole tree.
    ''' </summary>
    Private Sub UpdateList()
        If dgvMain.SelectedRows.Count > 0 Then
            ReadIndex(treFolders.SelectedNode, dgvMain.SelectedRows.Item(0).Index)
        Else
            If ReadIndex(treFolders.SelectedNode, -1) And PREVIEW Then
                PreviewMail(Nothing, Nothing, Nothing, Nothing, HTML, "", dgvMain.RowCount - 1, True)
            End If
        End If
        CheckNewMailFolder(treFolders.Nodes(0), True)
    End Sub

    ''' <summary>
    ''' Each entry is a comma-separated row; only as many fields as the grid has columns are used,
    ''' and blank entries are skipped.
    ''' </summary>
    Private Sub ShowNewMail(ByVal arrNew As ArrayList)
        Dim fmNewMessage As frmNewMessage

        fmNewMessage = New frmNewMessage
        For Each s As String In arrNew
            If s <> "" Then
                fmNewMessage.dgvNew.Rows.Add(s.Split(",").Take(fmNewMessage.dgvNew.ColumnCount).ToArray())
                ' Commas inside subjects and senders are held as "<COMMA>" so they survive the
                ' split: a stored subject "Hi<COMMA> all" is shown as "Hi, all".
                If fmNewMessage.dgvNew.Rows(fmNewMessage.dgvNew.RowCount - 1).Cells("clmSubject").Value.ToString.IndexOf("<COMMA>") > -1 Then
                    fmNewMessage.dgvNew.Rows(fmNewMessage.dgvNew.RowCount - 1).Cells("clmSubject").Value = fmNewMessage.dgvNew.Rows(fmNewMessage.dgvNew.RowCount - 1).Cells("clmSubject").Value.ToString.Replace("<COMMA>", ",")
                End If
                If fmNewMessage.dgvNew.Rows(fmNewMessage.dgvNew.RowCount - 1).Cells("clmSender").Value.ToString.IndexOf("<COMMA>") > -1 Then
                    fmNewMessage.dgvNew.Rows(fmNewMessage.dgvNew.RowCount - 1).Cells("clmSender").Value = fmNewMessage.dgvNew.Rows(fmNewMessage.dgvNew.RowCount - 1).Cells("clmSender").Value.ToString.Replace("<COMMA>", ",")
                End If
            End If
        Next
        fmNewMessage.Text = "新着メール有り " & PvNewMailAccount
        fmNewMessage.Location = New Point(POPUPX, POPUPY)
        fmNewMessage.Activate()
        fmNewMessage.Show()
        If IsNothing(PvNotifyIcon) = False Then
            Try
                PvNotifyIcon.Icon = My.Resources.puff5
            Catch ex As Exception
                ' If the icon cannot be changed, the tray icon is disposed rather than left in a
                ' half-updated state.
                PvNotifyIcon.Dispose()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Brings the window back to the taskbar and rebuilds its view. When Module1 names both an
    ''' account and a folder, that folder becomes the one to reselect.
    ''' </summary>
    Public Sub NotifyBack()
        Dim strAccount As String = Module1.gNOTIFYACCOUNT    'ノーティファイ場合
        Dim strFolder As String = Module1.gNOTIFYPATH

        ' Does nothing while any receive is still pending in RECEIVINGARR.
        If RECEIVINGARR.Count <> 0 Then Exit Sub
        Try
            If strFolder <> "" And strAccount <> "" Then
                PvLastFolder = strFolder
            End If
            ' Setting ShowInTaskbar recreates the window handle; PvLoading is raised across that
            ' change, and Load ignores the Load raised by the recreation.
            PvLoading = True
            ShowInTaskbar = True    '2012/10/14
            PvLoading = False
            ' Mono stacks the controls of the window that ShowInTaskbar recreates in the reverse order
            ' of Controls, which leaves StatusStrip1 under SplitContainer1.
            RestackInControlsOrder(Me)
            If strFolder <> "" And strAccount <> "" Then
                ' Row choice for the reopened folder: 0 selects the first row, 1 gives -1, which
                ' ExpandNodes turns into the last row, and 2 keeps the current PvLastRow.
                Select Case SELECTTOPROW
                    Case 0  '最初に選択
                        PvLastRow = 0
                    Case 1  '直前に選択
                        PvLastRow = -1
                    Case 2  '直近の位置を選択
                End Select
            End If
            ' The tree is cleared before the rebuild; CreateFolderTree always adds a new root, so
            ' without this step the nodes would be doubled.
            treFolders.Nodes.Clear()
            CreateFolderTree()
            webMain1.Refresh()
            If RECEIVINGSTATUS = 2 Then
                tbsUnder1.Text = "自動受信エラー停止中"
            Else
                If PvTimerInterval > 0 Then
                    tbsUnder1.Text = "自動受信待機中..."
                Else
                    tbsUnder1.Text = "自動受信OFF"
                End If
            End If
            PvCURRENTACCOUNT = GetAccountName()
            Me.Text = "PuffMailer -" + PvCURRENTACCOUNT + "-"
            Me.Activate()
            ' The tray icon is no longer needed once the window is back in the taskbar.
            If IsNothing(PvNotifyIcon) = False Then PvNotifyIcon.Dispose()
        Catch ex As Exception
            MsgBox("画面表示エラー" & ex.Message)
        End Try
    End Sub
End Class
