' Runs the main window's timed automatic receive, its mail menu commands and its minimize-to-tray
' behaviour. tmrReceive_Tick counts time in PvTimer and, once it passes PvTimerInterval, starts
' one background MailReceiveSub thread per listed account. RECEIVINGSTATUS is 1 while receiving
' and 2 for an error stop. That status, RECEIVINGARR and SERVERSHOWING decide what the tick,
' OpenServer and Resize may do. Minimizing swaps the taskbar button for a NotifyIcon, and
' restoring goes back through Resize, which calls NotifyBack. Option Compare Text makes every =
' and <> between strings here, including the FullPath tests, ignore case.
Option Compare Text
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each tick adds 1000 to PvTimer, so the countdown marks below assume the timer fires once a
    ''' second; the tick does nothing while RECEIVINGSTATUS is 1.
    ''' </summary>
    Private Sub tmrReceive_Tick(sender As Object, e As EventArgs) Handles tmrReceive.Tick
        If RECEIVINGSTATUS = 0 Then
            Dim dblAfter As Double
            ' A zero or negative interval turns automatic receive off. The test is strict, so with
            ' an interval of 300000 the receive starts on the tick where PvTimer has already
            ' reached 301000.
            If PvTimerInterval < PvTimer AndAlso PvTimerInterval > 0 Then
                ' Leaving before PvTimer is reset or raised keeps the receive due, so it starts on
                ' the first tick after SERVERSHOWING clears.
                If SERVERSHOWING Then
                    tbsUnder1.Text = "サーバー操作中のため受信待機中..."
                    Exit Sub
                End If

                ' The first pass finds the last non-empty account so that only its thread gets
                ' LastAccount True. Empty entries are skipped in both passes. An account listed
                ' twice gets LastAccount True for both copies, because the match is by value.
                If Not IsNothing(PvAutoReceives) Then
                    Dim strLastAccount As String = ""
                    For Each s As String In PvAutoReceives
                        If s <> "" Then
                            strLastAccount = s
                        End If
                    Next
                    For Each s As String In PvAutoReceives
                        If s <> "" Then
                            Dim RP As ReceiveParm
                            RP.Account = s
                            If s = strLastAccount Then
                                RP.LastAccount = True
                            Else
                                RP.LastAccount = False
                            End If
                            ' Status and RECEIVINGARR are set before each thread starts, so
                            ' OpenServer and the tray logic in Resize already see a receive in
                            ' progress. All threads start in this same tick and run side by side.
                            RECEIVINGSTATUS = 1
                            RECEIVINGARR.Add(s)
                            Dim thdMail As Threading.Thread = New Threading.Thread(AddressOf MailReceiveSub)
                            thdMail.IsBackground = True
                            Call thdMail.Start(RP)
                        End If
                    Next
                End If
                ' The counter restarts even when PvAutoReceives is Nothing or holds only empty
                ' entries, so the next try comes one full interval later.
                PvTimer = 0
                tbsUnder1.Text = "自動受信待機中..."
                If Not IsNothing(PvNotifyIcon) And PvBalloon Then
                    PvNotifyIcon.BalloonTipTitle = "PuffMailer"
                    PvNotifyIcon.BalloonTipText = "自動受信待機中"
                    PvNotifyIcon.ShowBalloonTip(3000)
                End If
                Me.Refresh()
            End If
            ' This is the time left before the next receive. The Case values match exactly, so
            ' each notice appears on a single tick. With an interval of 300000, PvTimer 240000
            ' gives 60000 and the one-minute notice. An interval that is not a whole multiple of
            ' 1000 never hits these marks, and between the marks the status text is left as it
            ' was.
            dblAfter = PvTimerInterval - PvTimer
            ' This is checked again because the block above may just have set status 1, and no
            ' countdown is shown on that tick. PvTimer still advances afterwards.
            If RECEIVINGSTATUS = 0 Then
                Select Case dblAfter
                    Case Is > 60000
                        tbsUnder1.Text = "自動受信待機中..."
                    Case 60000
                        tbsUnder1.Text = "次の受信まで1分。"
                        If Not IsNothing(PvNotifyIcon) And PvBalloon Then
                            PvNotifyIcon.BalloonTipTitle = "PuffMailer"
                            PvNotifyIcon.BalloonTipText = "自動受信　1分前"
                            PvNotifyIcon.ShowBalloonTip(3000)
                        End If
                        Me.Refresh()
                    Case 30000
                        tbsUnder1.Text = "次の受信まで30秒。"
                        If Not IsNothing(PvNotifyIcon) And PvBalloon Then
                            PvNotifyIcon.BalloonTipTitle = "PuffMailer"
                            PvNotifyIcon.BalloonTipText = "自動受信　30秒前"
                            PvNotifyIcon.ShowBalloonTip(3000)
                        End If
                        Me.Refresh()
                    Case 20000
                        tbsUnder1.Text = "次の受信まで20秒。"
                        If Not IsNothing(PvNotifyIcon) And PvBalloon Then
                            PvNotifyIcon.BalloonTipTitle = "PuffMailer"
                            PvNotifyIcon.BalloonTipText = "自動受信　20秒前"
                            PvNotifyIcon.ShowBalloonTip(3000)
                        End If
                        Me.Refresh()
                    Case 10000
                        tbsUnder1.Text = "次の受信まで10秒。"
                        If Not IsNothing(PvNotifyIcon) And PvBalloon Then
                            PvNotifyIcon.BalloonTipTitle = "PuffMailer"
                            PvNotifyIcon.BalloonTipText = "自動受信　10秒前"
                            PvNotifyIcon.ShowBalloonTip(3000)
                        End If
                        Me.Refresh()
                End Select
            End If
            PvTimer += 1000
        ElseIf RECEIVINGSTATUS = 2 Then
            If Me.WindowState = FormWindowState.Minimized Then
                If PvTimerInterval < PvTimer AndAlso PvTimerInterval > 0 Then
                    If Not IsNothing(PvNotifyIcon) And PvBalloon Then
                        PvNotifyIcon.BalloonTipTitle = "PuffMailer"
                        PvNotifyIcon.BalloonTipText = "自動受信エラー停止中"
                        PvNotifyIcon.ShowBalloonTip(3000)
                        PvNotifyIcon.Text = "PuffMailer エラー停止中"
                    End If
                    tbsUnder1.Text = "自動受信エラー停止中"
                    PvTimer = 0
                Else
                    PvTimer += 1000
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The receive command needs a selected account and stops with a message when none is selected.
    ''' </summary>
    Private Sub 受信AToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 受信AToolStripMenuItem.Click
        If PvCURRENTACCOUNT = "" Then
            MsgBox("アカウントが選択されていません。")
            Exit Sub
        End If
        Receive()
    End Sub
    ''' <summary>
    ''' The menu item and the toolbar button share this handler, and both open a blank address
    ''' field.
    ''' </summary>
    Private Sub 新規メール作成NToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 新規メール作成NToolStripMenuItem.Click, tsbNew.Click
        CreateNewMail("")
    End Sub

    Private Sub 返信RToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles 返信RToolStripMenuItem1.Click
        ' Reply and reply-to-all pass the same arguments except the last Boolean, which is True
        ' only for reply-to-all. The current HTML view setting is passed on.
        ShowMail3(ShowMailType.Reply, dgvMain, PvCURRENTACCOUNT, "", HTML, "", "", "", "", "", "", False)
    End Sub
    Private Sub 全員に返信UToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 全員に返信UToolStripMenuItem.Click
        ShowMail3(ShowMailType.Reply, dgvMain, PvCURRENTACCOUNT, "", HTML, "", "", "", "", "", "", True)
    End Sub

    Private Sub 転送FToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles 転送FToolStripMenuItem1.Click
        ShowMail3(ShowMailType.Forward, dgvMain, PvCURRENTACCOUNT, "", HTML, "", "", "", "", "", "", False)
    End Sub

    Private Sub HTML表示HToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HTML表示HToolStripMenuItem.Click
        ShowHTML()
    End Sub
    Private Sub アドレス帳AToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles アドレス帳AToolStripMenuItem.Click
        Dim frm As New frmAddress(PvCURRENTACCOUNT)
        frm.Show()
    End Sub
    ''' <summary>
    ''' This is refused while a receive runs. Setting SERVERSHOWING makes tmrReceive_Tick hold
    ''' automatic receiving, and the flag also blocks a second server window for as long as it stays
    ''' True.
    ''' </summary>
    Private Sub OpenServer()
        If RECEIVINGSTATUS = 1 Then
            MsgBox("現在メールを受信中です。しばらくお待ちください。")
            Exit Sub
        End If
        If PvCURRENTACCOUNT <> "" And Not SERVERSHOWING Then
            SERVERSHOWING = True
            Dim frm As New frmServer(PvCURRENTACCOUNT)
            ' Val turns the stored size text into a number. Text that is not numeric gives 0
            ' before CInt.
            frm.Width = CInt(Val(SERVERWIDTH))
            frm.Height = CInt(Val(SERVERHEIGHT))
            frm.Show()
            ' The status text depends on whether auto receive is on (interval above 0) and whether
            ' it is in the error-stop state. The error message box appears only in the error case.
            If PvTimerInterval > 0 Then
                If RECEIVINGSTATUS = 2 Then
                    tbsUnder1.Text = "自動受信エラー停止中..."
                    MsgBox("受信サーバーへの接続・認証に失敗しました。" & vbCrLf & _
                           "しばらく待ってからリトライするか、アカウント設置を見直してください")
                Else
                    tbsUnder1.Text = "自動受信待機中..."
                End If
            Else
                tbsUnder1.Text = "自動受信OFF"
            End If
        End If
    End Sub
    ''' <summary>
    ''' Nothing is opened without an account. The new-mail window takes its fonts from this window's
    ''' body and attachment list.
    ''' </summary>
    Public Sub CreateNewMail(Optional strAddress As String = "")
        If PvCURRENTACCOUNT = "" Then
            MsgBox("メールを作成するアカウントが選択されていません。")
            Exit Sub
        End If
        Dim frm As New frmNewMail("", Nothing, PvCURRENTACCOUNT)
        frm.txtMain.Font = Me.txtMain1.Font
        frm.lvwAttach.Font = Me.lvwAttach.Font
        frm.txtMain.BringToFront()
        ' ReadSettings is expected to return the two values joined by a comma. A first value of
        ' "-1" is treated as missing settings, and the From labels are then left as they are.
        Dim strMy() As String = ReadSettings(ROOTPATH & "\" & PvCURRENTACCOUNT & "\account.txt", "SenderName,ReplyTo").Split(","c)
        If strMy(0) <> "-1" Then
            frm.lblFrom1.Text = strMy(0)
            frm.lblFrom2.Text = strMy(1)
        End If

        Dim stw As IO.StreamReader = Nothing
        Dim strLine As String = ""
        ' The signature is read as Shift-JIS and placed after two blank lines, so the body starts
        ' empty above it. ReadToEnd empties the stream, so the loop body runs once. An empty or
        ' missing file leaves the body unchanged.
        Dim strFilePath As String = ROOTPATH & "\" & PvCURRENTACCOUNT & "\signature.txt"
        Try
            If IO.File.Exists(strFilePath) Then
                stw = New IO.StreamReader(strFilePath, System.Text.Encoding.GetEncoding("Shift-jis"))
                Do While stw.Peek >= 0
                    strLine = stw.ReadToEnd()
                Loop
                If strLine <> "" Then frm.txtMain.Text = vbCrLf & vbCrLf & strLine
            End If
            stw.Close()
            stw = Nothing
        Catch ex As Exception
            Try
                stw.Close()
                stw = Nothing
            Catch
            End Try
        End Try
        ' SENDHTML picks the starting compose mode. The type button then offers a switch to the
        ' other mode, so its text and icon are the opposite of the mode shown in tslSending.
        If SENDHTML Then
            frm.txtMain.BorderStyle = BorderStyle.Fixed3D
            frm.tsbHTML.Checked = True
            frm.tsbType.Text = "TEXTメール作成に切り替え"
            frm.tsbType.Image = My.Resources.text
            frm.tslSending.Text = "現在の作成モード:HTML"
        Else
            frm.txtMain.BorderStyle = BorderStyle.FixedSingle
            frm.tsbHTML.Checked = False
            frm.tsbType.Text = "HTMLメール作成に切り替え"
            frm.tsbType.Image = My.Resources.html
            frm.tslSending.Text = "現在の作成モード:TEXT"
        End If
        frm.txtAddress.Text = strAddress
        frm.lblDatetime.Text = ""
        frm.Show()
    End Sub
    ''' <summary>
    ''' This flips HTML viewing. Turning it on may first ask for confirmation through frmAlertHTML,
    ''' and a No answer leaves every setting unchanged. NeverShow writes "0" to ENVFILE so the
    ''' question is not asked again.
    ''' </summary>
    Private Sub ShowHTML()
        If HTML Then
            HTML = False
            tsbHTML.Checked = False
            tsbHTML.Text = "テキストメール表示"
            tsbHTMLReload.Visible = False
        Else
            If ALERTOPENHTML Then
                Dim frm As New frmAlertHTML
                frm.ShowDialog()
                If Not frm.YesNo Then
                    frm.Dispose()
                    Exit Sub
                End If
                If frm.NeverShow Then
                    ALERTOPENHTML = False
                    WriteSettings(ENVFILE, "AlertOpenHTML", "0")
                End If
                frm.Dispose()
            End If
            tsbHTML.Checked = True
            tsbHTML.Text = "HTMLメール表示"
            tsbHTMLReload.Visible = True
            HTML = True
        End If
        ViewSetting()
        ' After the view change, the selected row is previewed again in the new mode, but only
        ' when the preview pane is on.
        If dgvMain.SelectedRows.Count > 0 Then
            Dim d As Integer = dgvMain.SelectedRows(0).Index
            If d > -1 And PREVIEW Then
                PreviewMail(Nothing, Nothing, Nothing, Nothing, HTML, "", CInt(d), False)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Selected mails are moved to the account's trash node and then removed from the grid. The
    ''' FullPath tests expect account nodes to read "\" plus the account name, which means the root
    ''' node's text is empty and the path separator is a backslash.
    ''' </summary>
    Private Sub DeleteMail()
        If PvCURRENTACCOUNT = "" Then
            MsgBox("アカウントが選択されていません。")
            Exit Sub
        End If
        If dgvMain.SelectedRows.Count > 0 Then
            Dim strFolder As String = ROOTPATH & "\" & PvCURRENTACCOUNT & "\" & FOLDERTRASH
            'メールをゴミ箱へ移動
            Try
                For Each n As TreeNode In treFolders.Nodes(0).Nodes
                    If n.FullPath = "\" & PvCURRENTACCOUNT Then
                        For Each a As TreeNode In n.Nodes
                            If a.FullPath = "\" & PvCURRENTACCOUNT & "\" & FOLDERTRASH Then
                                ' MoveMail gets the currently selected folder node as the source
                                ' and the trash node as the target. A missing trash node means
                                ' nothing is moved, but the rows are still removed below.
                                MoveMail(treFolders.SelectedNode, a, False)
                                Exit For
                            End If
                        Next
                        Exit For
                    End If
                Next
            Catch ex As Exception
                MsgBox("フォルダーの読み込みエラー" & vbCrLf & ex.Message)
            End Try

            dgvMain.CommitEdit(Me.Validate())
            ' intMin keeps the smallest removed index. With 10 rows and rows 3 and 5 removed, it
            ' stays 3, and the row that was 4 gets selected. If rows 8 and 9 are removed, 8 is
            ' clamped to 7, the new last row. If every row is removed, it becomes -1 and the
            ' preview is cleared.
            Dim intMin As Integer = -1
            For Each r As DataGridViewRow In dgvMain.SelectedRows
                If intMin = -1 Or r.Index < intMin Then intMin = r.Index
                dgvMain.Rows.Remove(r)
            Next
            If intMin > dgvMain.Rows.Count - 1 Then intMin = dgvMain.Rows.Count - 1
            If intMin > -1 Then
                If dgvMain.Rows.Count > 0 Then
                    PvLastRow = intMin
                    If PREVIEW Then
                        PreviewMail(Nothing, Nothing, Nothing, Nothing, HTML, "", intMin, False)
                    End If
                    'この位置でないと非選択になる 12/03
                    dgvMain.ClearSelection()
                    dgvMain.Rows(intMin).Selected = True
                    Try
                        dgvMain.CurrentCell = dgvMain(0, intMin)
                    Catch ex As Exception
                        MsgBox("カレントセル選択エラー" & vbCrLf & ex.Message)
                    End Try
                    PvAfterSelect = True
                End If
            Else
                lvwAttach.Clear()
                txtMain1.Text = ""
                webMain1.Source = New Uri(BLANKPATH)
            End If

        End If
    End Sub
    ''' <summary>
    ''' All files in the account's trash directory are deleted, and index.txt is rewritten empty.
    ''' With booMessage False the confirmation is skipped. If the trash directory does not exist,
    ''' the method returns without a message.
    ''' </summary>
    Private Sub EmptyDust(Optional booMessage As Boolean = True)
        If treFolders.SelectedNode Is Nothing Then Exit Sub
        If PvCURRENTACCOUNT = "" Then
            MsgBox("アカウントが選択されていません。")
            Exit Sub
        End If
        Dim strPath As String = "\" & PvCURRENTACCOUNT & "\" & FOLDERTRASH
        Dim intFile As DialogResult
        If Not IO.Directory.Exists(ROOTPATH & strPath) Then Exit Sub
        If booMessage Then
            ' The default button is No, so pressing Enter by accident keeps the mail.
            intFile = MessageBox.Show("メールを完全に削除しますか？",
                "削除の確認",
                MessageBoxButtons.YesNo,
                MessageBoxIcon.Exclamation,
                MessageBoxDefaultButton.Button2)
        Else
            intFile = DialogResult.Yes
        End If
        If intFile = DialogResult.Yes Then
            Try
                ' A failing delete stops the loop after the message. Files not yet reached stay on
                ' disk, yet index.txt is still rewritten below.
                For Each s As String In IO.Directory.GetFiles(ROOTPATH & strPath)
                    If IO.File.Exists(s) Then IO.File.Delete(s)
                Next
            Catch ex As Exception
                MsgBox("ごみ箱を空にできませんでした。" & vbCrLf & ex.Message)
            End Try

            Dim intOpen As Integer = FreeFile()
            FileOpen(intOpen, ROOTPATH & strPath & "\index.txt", OpenMode.Output)
            Print(intOpen, "")
            ' FileClose with no arguments closes every file opened with FileOpen, not just
            ' intOpen.
            FileClose()

            ' The list and preview are only cleared and reloaded when the trash folder is the one
            ' on display. tmrOpen is stopped so no pending open fires on the emptied list.
            If treFolders.SelectedNode.FullPath = strPath Then
                Me.txtMain1.Text = ""
                webMain1.Source = New Uri(BLANKPATH)
                lvwAttach.Clear()
                tmrOpen.Enabled = False
                ReadIndex(treFolders.SelectedNode, 0)
            End If
            ' The account node and its trash node both go back to black text once the trash is
            ' empty.
            For Each n As TreeNode In treFolders.Nodes(0).Nodes
                If n.FullPath = "\" & PvCURRENTACCOUNT Then
                    n.ForeColor = Color.Black
                    For Each a As TreeNode In n.Nodes
                        If a.FullPath = "\" & PvCURRENTACCOUNT & "\" & FOLDERTRASH Then
                            a.ForeColor = Color.Black
                            Exit For
                        End If
                    Next
                    Exit For
                End If
            Next
        End If
    End Sub
    Private Sub ごみ箱を空にEToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ごみ箱を空にEToolStripMenuItem.Click
        EmptyDust(True)
    End Sub

    ''' <summary>
    ''' A new account gets a tree node with four child folders, and the folder layout is saved with
    ''' SaveFolderFile. Nothing changes if the dialog reports no new account.
    ''' </summary>
    Private Sub 新規アカウント作成AToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 新規アカウント作成AToolStripMenuItem.Click
        Dim frm As New frmAccountNew()
        frm.ShowDialog()
        If frm.NewAccount Then
            PvCURRENTACCOUNT = frm.NewAccountName
            Me.Text = "PuffMailer -" & PvCURRENTACCOUNT & "-"
            PvLastFolder = "\" & PvCURRENTACCOUNT
            Dim n As TreeNode = Me.treFolders.Nodes(0)
            Dim nn As TreeNode = New TreeNode(PvCURRENTACCOUNT)
            n.Nodes.Add(nn)
            nn.Nodes.Add(New TreeNode(FOLDERRECEIVE))
            nn.Nodes.Add(New TreeNode(FOLDERSEND))
            nn.Nodes.Add(New TreeNode(FOLDERSAVE))
            nn.Nodes.Add(New TreeNode(FOLDERTRASH))
            ' The new account's node is selected, as PvLastFolder says (Mono's tree selects none by itself).
            Me.treFolders.SelectedNode = nn

            SaveFolderFile(False)
            Me.dgvMain.Focus()
        End If
        frm.Dispose()
    End Sub

    Private Sub frmMain_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' The selected folder path is saved on every resize, minimizing included, so PvLastFolder
        ' stays current while the window is hidden.
        If Not IsNothing(treFolders.SelectedNode) Then PvLastFolder = treFolders.SelectedNode.FullPath
        If Me.WindowState = FormWindowState.Minimized Then  '最小化ならば
            ' ShowInTaskbar is False while the window sits in the tray, so the Resize raised by
            ' minimizing it again (below) does not make a second tray icon.
            If Not MINIMIZE And ShowInTaskbar Then
                ' Tray mode is entered only when no receive is running. Otherwise the window just
                ' minimizes to the taskbar. The grid rows are dropped while hidden, after the
                ' folder file is saved.
                If RECEIVINGARR.Count = 0 Then
                    SaveFolderFile(False)
                    Try
                        dgvMain.CommitEdit(Me.Validate())
                        dgvMain.Rows.Clear()
                    Catch ex As Exception
                    End Try
                    ' A new NotifyIcon is made on each minimize and owned by the form's
                    ' components. Its tooltip shows whether auto receive is in the error-stop
                    ' state.
                    PvNotifyIcon = New NotifyIcon(Me.components)
                    PvNotifyIcon.Icon = My.Resources.puff3
                    If RECEIVINGSTATUS = 2 Then
                        PvNotifyIcon.Text = "PuffMailer エラー停止中"
                    Else
                        PvNotifyIcon.Text = "PuffMailer"
                    End If
                    PvNotifyIcon.ContextMenuStrip = menuNotify
                    PvNotifyIcon.BalloonTipIcon = ToolTipIcon.Info
                    AddHandler PvNotifyIcon.DoubleClick, AddressOf PvNotifyIcon_DoubleClick
                    AddHandler PvNotifyIcon.MouseDown, AddressOf PvNotifyIcon_MouseDown
                    PvNotifyIcon.Visible = True
                    ' Changing ShowInTaskbar recreates the window and can raise Resize. PvLoading
                    ' makes that nested Resize skip NotifyBack below.
                    PvLoading = True
                    Me.ShowInTaskbar = False
                    PvLoading = False
                    Me.Activate()
                    ' Mono maps the recreated window in Normal state (Windows keeps it minimized),
                    ' so it is minimized again once the new handle is up. Restoring it then raises
                    ' Resize from Minimized, which calls NotifyBack.
                    Me.BeginInvoke(Sub() Me.WindowState = FormWindowState.Minimized)
                End If
            End If
        Else
            ' Resize is raised before SizeChanged, so PvSizeChanged still holds the previous
            ' state. Normal to Normal and Maximized to Normal only clear WINDOW_MAX. Every other
            ' change, such as a restore from Minimized or Normal to Maximized, reaches NotifyBack
            ' when no receive runs and ROOTPATH is set.
            If PvSizeChanged = FormWindowState.Normal And Me.WindowState = FormWindowState.Normal Then
                WINDOW_MAX = False
            ElseIf PvSizeChanged = FormWindowState.Maximized And Me.WindowState = FormWindowState.Normal Then
                WINDOW_MAX = False
            Else
                If RECEIVINGARR.Count = 0 Then
                    If Not PvLoading And Not IsNothing(ROOTPATH) Then NotifyBack()
                End If
                If Me.WindowState = FormWindowState.Maximized Then WINDOW_MAX = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' This records the state for the next Resize to compare against.
    ''' </summary>
    Private Sub frmMain_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        PvSizeChanged = Me.WindowState
    End Sub

    ''' <summary>
    ''' The window is restored to maximized or normal, whichever it was before it went to the tray,
    ''' and the restore then passes through Resize. gNOTIFYACCOUNT and gNOTIFYPATH are cleared
    ''' first.
    ''' </summary>
    Private Sub PvNotifyIcon_DoubleClick(sender As Object, e As EventArgs)
        gNOTIFYACCOUNT = ""
        gNOTIFYPATH = ""
        If WINDOW_MAX Then
            Me.WindowState = FormWindowState.Maximized
        Else
            Me.WindowState = FormWindowState.Normal
        End If
        ' Under Mono, Resize follows a restore set here only if the state is read back before the
        ' window manager restores the window (Windows raises it at once).
        Dim stateNow As FormWindowState = Me.WindowState
    End Sub
    ''' <summary>
    ''' Only the left button restores the window, so a right click still opens the tray's context
    ''' menu.
    ''' </summary>
    Private Sub PvNotifyIcon_MouseDown(sender As Object, e As MouseEventArgs)
        If e.Button = MouseButtons.Left Then
            gNOTIFYACCOUNT = ""
            gNOTIFYPATH = ""
            If WINDOW_MAX Then
                Me.WindowState = FormWindowState.Maximized
            Else
                Me.WindowState = FormWindowState.Normal
            End If
            Dim stateNow As FormWindowState = Me.WindowState   ' read back for Mono, as on a double-click
        End If
    End Sub
    ''' <summary>
    ''' The tray menu's open item restores the window the same way a double-click on the icon does.
    ''' </summary>
    Private Sub 開くOToolStripMenuItem3_Click(sender As Object, e As EventArgs) Handles 開くOToolStripMenuItem3.Click
        gNOTIFYACCOUNT = ""
        gNOTIFYPATH = ""
        If WINDOW_MAX Then
            Me.WindowState = FormWindowState.Maximized
        Else
            Me.WindowState = FormWindowState.Normal
        End If
        Dim stateNow As FormWindowState = Me.WindowState   ' read back for Mono, as on a double-click
    End Sub
    ''' <summary>
    ''' Both exit menu items close the main form.
    ''' </summary>
    Private Sub 終了ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 終了ToolStripMenuItem.Click, 終了XToolStripMenuItem.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The sort window gets the account, the selected folder's path and the folder tree itself.
    ''' </summary>
    Private Sub 振り分けHToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 振り分けHToolStripMenuItem.Click
        If PvCURRENTACCOUNT = "" Then
            MsgBox("アカウントが選択されていません。")
            Exit Sub
        End If
        Dim frm As New frmSort(PvCURRENTACCOUNT, treFolders.SelectedNode.FullPath, treFolders)
        frm.Show()
    End Sub
End Class
