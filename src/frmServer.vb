' Lets the user see the messages on an account's POP3 server and mark them to be received or
' deleted. On load it reads the timeout and account settings, decodes the stored password,
' connects and logs in through ReceiveMail, and fills dgvServer from the account's server.txt
' listing. Toolbar buttons and keys set each selected row's clmMark symbol and clmReDel code ("1"
' receive, "4" delete, "0" reset). OK starts a background thread that collects the marked clmNo
' values, reconnects, passes them to GetandDelMail, refreshes the main list and shows new mail,
' then sets the status text and closes the form. RECEIVINGSTATUS and RECEIVINGARR mark the account
' as busy while this work runs.
Option Compare Text
Imports System.IO
Imports System.Text
Imports System.Threading

Public Class frmServer
    Public Delegate Sub UpdateListDelegate()
    Public Delegate Sub ShowNewMailDelegate(ByVal arrNew As ArrayList)
    ''' <summary>
    ''' Set in btnOK_Click from the encoding combo, then passed unchanged to GetandDelMail by the
    ''' worker thread.
    ''' </summary>
    Private PvReceiveCode As String = ""
    Private PvAccount As String
    Public Delegate Sub MeCloseDelegate()
    Public Delegate Sub UnderMessageDelegate(ByVal strText As String)
    ''' <summary>
    ''' The account name chosen here builds every settings and data path below, as
    ''' ROOTPATH\account\file.
    ''' </summary>
    Public Sub New(ByVal strAccount As String)
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        PvAccount = strAccount
        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Me.Text = "受信サーバー内を操作 " & PvAccount
    End Sub

    ''' <summary>
    ''' キャンセルボタン
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' クローズ時
    ''' </summary>
    Private Sub frmServer_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Records that the window is no longer shown and stores its current size as strings in
        ' SERVERWIDTH and SERVERHEIGHT.
        SERVERSHOWING = False
        SERVERWIDTH = CStr(Me.Width)
        SERVERHEIGHT = CStr(Me.Height)

    End Sub

    ''' <summary>
    ''' ロード時
    ''' </summary>
    Private Sub frmServer_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim strPNum As String
        Dim lngTimeout As Long
        Dim objReceiving As frmReceiving
        Dim strSettings As String
        Dim arrSettings() As String
        Dim strPOP3Server As String
        Dim strPOP3Port As String
        Dim strPOP3User As String
        Dim strPOP3Pass As String
        Dim strPOP3SSL As Integer
        Dim Base64CharArray() As Char
        Dim Base64Bytes() As Byte
        Dim objReceive As ReceiveMail
        Dim objsr As StreamReader = Nothing 'サーバー内のmailbox構成ファイルを開く
        Dim strmailboxLine As String = ""
        ' Marks the account busy, so btnOK_Click ignores clicks until loading reaches the end of
        ' this method.
        RECEIVINGSTATUS = 1 '受信中
        'サーバータイムアウト時間を取得
        strSettings = ReadSettings(ROOTPATH & "\" & PvAccount & "\receive.txt", "Receiving,Timeout")
        ' receive.txt yields "progress,timeout". The timeout is in seconds and becomes
        ' milliseconds, so "30" gives 30000. A value Val can't read gives 0.
        arrSettings = strSettings.Split(CChar(","))
        strPNum = arrSettings(0)
        lngTimeout = CLng(Val(arrSettings(1)) * 1000)

        objReceiving = New frmReceiving
        ' Starting at "自動" means OK sends an empty receive code unless the user picks another
        ' entry.
        cmbRCode.Text = "自動"
        objReceiving.Visible = False

        If strPNum = "1" Then '進捗を表示する
            objReceiving.Text = "受信サーバーに接続中 " & PvAccount
            objReceiving.Visible = True
            objReceiving.Activate()
        End If

        frmMain.tbsUnder1.Text = "受信サーバーに接続中…"
        frmMain.Refresh()

        'サーバー読み込み時 POP接続
        strSettings = ReadSettings(ROOTPATH & "\" & PvAccount & "\account.txt", "POP3Server,POP3Port,POP3User,POP3Pass,POP3SSL")
        arrSettings = strSettings.Split(CChar(","))
        strPOP3Server = arrSettings(0)
        strPOP3Port = arrSettings(1)
        strPOP3User = arrSettings(2)
        strPOP3Pass = arrSettings(3)
        strPOP3SSL = CInt(Val(arrSettings(4)))

        ' The password is stored as base64. If decoding throws, the raw text's ASCII bytes are
        ' used instead, so a password kept in plain form still reaches Login.
        If strPOP3Pass <> "" Then
            'base64文字列を文字列に変換
            Base64CharArray = strPOP3Pass.ToCharArray
            Try
                Base64Bytes = Convert.FromBase64CharArray(Base64CharArray, 0, Base64CharArray.Length)
            Catch ex As Exception
                Base64Bytes = System.Text.Encoding.ASCII.GetBytes(strPOP3Pass)
            End Try
            strPOP3Pass = System.Text.Encoding.GetEncoding("UTF-8").GetString(Base64Bytes)
        End If

        objReceive = New ReceiveMail(strPOP3Server, strPOP3Port, objReceiving, lngTimeout, strPOP3SSL)

        ' If the connection can't be made or the login fails, the progress window is disposed, the
        ' busy flag is cleared and this form closes without listing anything.
        If objReceive.ConstOK = False Then
            objReceiving.Close()
            objReceiving.Dispose()
            RECEIVINGSTATUS = 0 '終了
            Me.Close()
            Exit Sub
        End If

        If objReceive.Login(strPOP3User, strPOP3Pass) = False Then '認証
            objReceiving.Close()
            objReceiving.Dispose()
            RECEIVINGSTATUS = 0 '終了
            Me.Close()
            Exit Sub
        End If

        'メールがある場合
        If objReceive.SearchServerMail(PvAccount) = True Then
            '一覧に
            Dim strServerFile As String
            ' This runs only when SearchServerMail returns True. server.txt then holds one
            ' comma-separated line per server message, and each line becomes one grid row.
            strServerFile = ROOTPATH & "\" & PvAccount & "\server.txt"
            dgvServer.Rows.Clear()
            '読み込み RECEIVECODEは読み込み時にTrim済み
            Try
                ' The file is read in DEFAULTRECEIVECODE, so it must have been written in that
                ' encoding.
                objsr = New StreamReader(strServerFile, System.Text.Encoding.GetEncoding(DEFAULTRECEIVECODE))
                Do While (objsr.Peek() >= 0)
                    strmailboxLine = objsr.ReadLine
                    ' Take(ColumnCount) drops fields beyond the grid's columns, so extra trailing
                    ' fields don't prevent the row from being added.
                    dgvServer.Rows.Add(strmailboxLine.Split(CChar(",")).Take(dgvServer.ColumnCount).ToArray())
                    'カンマをもとに戻す
                    If dgvServer.Rows(dgvServer.RowCount - 1).Cells("clmSubject").Value.ToString.IndexOf("<COMMA>") > -1 Then
                        dgvServer.Rows(dgvServer.RowCount - 1).Cells("clmSubject").Value = _
                            dgvServer.Rows(dgvServer.RowCount - 1).Cells("clmSubject").Value.ToString.Replace("<COMMA>", ",")
                    End If
                    If dgvServer.Rows(dgvServer.RowCount - 1).Cells("clmSender").Value.ToString.IndexOf("<COMMA>") > -1 Then
                        dgvServer.Rows(dgvServer.RowCount - 1).Cells("clmSender").Value = _
                            dgvServer.Rows(dgvServer.RowCount - 1).Cells("clmSender").Value.ToString.Replace("<COMMA>", ",")
                    End If
                Loop
                objsr.Close()
                Try
                    dgvServer.ClearSelection()
                Catch ex As Exception
                End Try
            Catch ex As Exception
                ' On any failure while reading, the user sees the error and server.txt is
                ' overwritten with an empty file. FileClose with no arguments closes every file
                ' opened with FileOpen.
                If objsr IsNot Nothing Then objsr.Close()
                MsgBox("サーバーファイル(server.txt)の読み込みに失敗しました。" & vbCrLf & ex.Message)
                Dim flNum As Integer
                flNum = FreeFile()
                FileOpen(flNum, strServerFile, OpenMode.Output)
                Print(flNum, "")
                FileClose()
            End Try
            objsr = Nothing

            ' Clears the mark symbol on every row so the list starts unmarked. clmReDel is left as
            ' loaded.
            For i As Integer = 0 To dgvServer.Rows.Count - 1
                dgvServer.Item("clmMark", i).Value = ""
            Next
        End If
        objReceiving.Close()
        objReceiving.Dispose()
        tbsUnder1.Text = ""
        Me.Refresh()

        ' Clears both shared flags so OK can start the worker.
        RECEIVINGSTATUS = 0 '終了
        CANCELED = False

    End Sub

    ''' <summary>
    ''' 受信ボタン (この段階で「メール内におかしな行」がある場合は諦めてスルーしなければならない)
    ''' </summary>
    Private Sub tsbReceive_Click(sender As Object, e As EventArgs) Handles tsbReceive.Click
        ' "〇" is only the visible mark. The code "1" is what MailReceiveDelSub reads to put the
        ' row into its receive list.
        For Each r As DataGridViewRow In dgvServer.SelectedRows
            dgvServer.Item("clmMark", r.Index).Value = "〇"
            dgvServer.Item("clmReDel", r.Index).Value = "1"
        Next
    End Sub

    ''' <summary>
    ''' 削除ボタン
    ''' </summary>
    Private Sub tsbDelete_Click(sender As Object, e As EventArgs) Handles tsbDelete.Click
        ' Code "4" puts the row into the list of mail deleted only on the server.
        For Each r As DataGridViewRow In dgvServer.SelectedRows
            dgvServer.Item("clmMark", r.Index).Value = "×"
            dgvServer.Item("clmReDel", r.Index).Value = "4"
        Next

    End Sub

    ''' <summary>
    ''' リセットボタン
    ''' </summary>
    Private Sub tsbReset_Click(sender As Object, e As EventArgs) Handles tsbReset.Click
        ' Code "0" matches neither list, so the row is left alone on the server.
        For Each r As DataGridViewRow In dgvServer.SelectedRows
            dgvServer.Item("clmMark", r.Index).Value = ""
            dgvServer.Item("clmReDel", r.Index).Value = "0"
        Next
    End Sub

    ''' <summary>
    ''' フォームサイズ変更時
    ''' </summary>
    Private Sub frmServer_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' Column 1 takes whatever width columns 0, 2 and 3 leave, minus a 140-pixel margin. For
        ' example, a grid 800 wide with columns of 100, 150 and 120 gives 800-370-140 = 290.
        dgvServer.Columns(1).Width = dgvServer.Width - dgvServer.Columns(0).Width - dgvServer.Columns(2).Width - dgvServer.Columns(3).Width - 140
    End Sub

    ''' <summary>
    ''' OKボタン
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' A value of 1 means loading is still running or a worker has already started, so a second
        ' worker isn't started.
        If RECEIVINGSTATUS = 1 Then
            'この時点では受信中なので終了処理はしない
            Exit Sub
        End If

        ' "その他" uses the typed encoding name, or DEFAULTRECEIVECODE when the box is blank. "自動"
        ' gives an empty code, and any other entry is used as its own text.
        If cmbRCode.Text = "その他" Then
            If Trim(txtRCode.Text) = "" Then
                PvReceiveCode = DEFAULTRECEIVECODE
            Else
                PvReceiveCode = Trim(txtRCode.Text)
            End If
        Else
            If cmbRCode.Text = "自動" Then
                PvReceiveCode = "" '自動
            Else
                PvReceiveCode = cmbRCode.Text
            End If
        End If
        ' The busy flag and the RECEIVINGARR entry are set before the thread starts. The worker
        ' removes the entry again when it ends.
        RECEIVINGSTATUS = 1 '受信中
        RECEIVINGARR.Add(PvAccount)
        Dim m_SubThread As Thread = _
            New Thread(New ParameterizedThreadStart(AddressOf MailReceiveDelSub))
        ' As a background thread, it won't keep the process alive if the application exits.
        m_SubThread.IsBackground = True
        m_SubThread.Start(PvAccount)
    End Sub

    ''' <summary>
    ''' 削除スレッド
    ''' </summary>
    Private Sub MailReceiveDelSub()
        ' Locking on the form makes any workers started from this form run one after another.
        SyncLock Me
            Dim objReceiving As frmReceiving
            Dim arr() As String
            Dim strSettings As String
            Dim strDel As String = ""
            Dim strDelServer As String = ""
            Dim strPOP3Server As String
            Dim strPOP3Port As String
            Dim strPOP3User As String
            Dim strPOP3Pass As String
            Dim strPOP3SSL As String
            Dim Base64CharArray() As Char
            Dim Base64Bytes() As Byte
            Dim lngTimeout As Long
            Dim strPOPDelBefore As String
            Dim strP As String
            Dim strN As String
            Dim strSort As String
            Dim objReceive As ReceiveMail
            Dim intReceiveTime As Integer
            'グリッドからリアライズ
            'メール受信
            objReceiving = New frmReceiving
            objReceiving.Visible = False
            ' This runs on the worker thread, so all status-strip text is routed through Invoke to
            ' the UI thread.
            Me.Invoke(New UnderMessageDelegate(AddressOf UnderMessage), "受信サーバー内を操作中...")
            objReceiving.Text = "受信サーバー内を操作中..." & PvAccount

            'POPサーバーから削除するメールとサーバーからのみ削除するメールを分ける
            For Each r As DataGridViewRow In dgvServer.Rows
                ' Marked rows become comma-terminated number lists. For example, rows numbered 3
                ' and 7 marked for receiving give strDel = "3,7,".
                If dgvServer.Item("clmReDel", r.Index).Value = "1" Then
                    strDel += dgvServer.Item("clmNo", r.Index).Value & ","
                ElseIf dgvServer.Item("clmReDel", r.Index).Value = "4" Then
                    strDelServer += dgvServer.Item("clmNo", r.Index).Value & ","
                End If
            Next

            ' A ReceiveTimer value above 0 means automatic receiving is on, and that setting
            ' chooses the final status message.
            intReceiveTime = CInt(ReadSetting(ROOTPATH & "\env.txt", "ReceiveTimer"))

            ' The server is contacted only when at least one row is marked. Otherwise the worker
            ' goes straight to the cleanup and status steps.
            If strDel <> "" Or strDelServer <> "" Then 'サーバーから削除するデータがある場合
                'POP接続
                strSettings = ReadSettings(ROOTPATH & "\" & PvAccount & "\account.txt", "POP3Server,POP3Port,POP3User,POP3Pass,POP3SSL")
                arr = strSettings.Split(CChar(","))
                strPOP3Server = arr(0)
                strPOP3Port = arr(1)
                strPOP3User = arr(2)
                strPOP3Pass = arr(3)
                strPOP3SSL = CStr(Val(arr(4)))

                'base64文字列を文字列に変換
                Base64CharArray = strPOP3Pass.ToCharArray
                Try
                    Base64Bytes = Convert.FromBase64CharArray(Base64CharArray, 0, Base64CharArray.Length)
                Catch ex As Exception
                    Base64Bytes = System.Text.Encoding.ASCII.GetBytes(strPOP3Pass)
                End Try
                strPOP3Pass = (System.Text.Encoding.GetEncoding("UTF-8").GetString(Base64Bytes))
                '定義ファイル読み込み
                arr = ReadSettings(ROOTPATH & "\" & PvAccount & "\receive.txt", "delafterpop,Receiving,NewMailPop,Sort,Timeout").Split(CChar(","))
                ' These defaults apply when the first receive.txt value is "-1": no
                ' delete-after-receive, progress shown, new-mail popup on, sort 1 and a 10-second
                ' timeout.
                strPOPDelBefore = "0"
                strP = "1"
                strN = "1"
                strSort = "1"
                lngTimeout = 10000
                '旧フッダ対応
                If arr(0) <> "-1" Then
                    strPOPDelBefore = arr(0)
                    strP = arr(1)
                    strN = arr(2)
                    strSort = arr(3)
                    lngTimeout = CLng(Val(arr(4)) * 1000)
                End If

                If strP = "1" Then '進捗を表示する
                    objReceiving.Visible = True
                End If
                objReceive = New ReceiveMail(strPOP3Server, strPOP3Port, objReceiving, lngTimeout, CInt(strPOP3SSL))
                ' ServerMessage writes to this form's status strip, while UnderMessage writes to
                ' the main window's.
                Me.Invoke(New UnderMessageDelegate(AddressOf ServerMessage), "サーバーに接続中...")

                ' On a failed connection or login the status becomes 2 and control jumps to
                ' TimerStartFunc, past the later cleanup, where 2 selects the error-stop message.
                If objReceive.ConstOK = False Then
                    objReceiving.Close()
                    objReceiving.Dispose()
                    RECEIVINGSTATUS = 2 '終了
                    GoTo TimerStartFunc
                End If

                Me.Invoke(New UnderMessageDelegate(AddressOf ServerMessage), "ログイン認証中...")
                If objReceive.Login(strPOP3User, strPOP3Pass) = False Then '認証
                    objReceiving.Close()
                    objReceiving.Dispose()
                    RECEIVINGSTATUS = 2 '終了
                    GoTo TimerStartFunc
                End If

                Me.Invoke(New UnderMessageDelegate(AddressOf ServerMessage), "メール処理中...")
                ' GetandDelMail receives the receive-folder path, both number lists, the
                ' delete-after-receive flag, the sort setting, the chosen encoding and the
                ' account.
                If objReceive.GetandDelMail(ROOTPATH & "\" & PvAccount & "\" & FOLDERRECEIVE, strDel, strDelServer, strPOPDelBefore, strSort, PvReceiveCode, PvAccount) = True Then
                    objReceiving.Close()
                    objReceiving.Dispose()
                    '新着メールがある場合はリストを更新
                    Try
                        ' New mail reloads the main list on the UI thread. Any exception here is
                        ' swallowed so the popup step still runs.
                        If objReceive.NewMails.Count > 0 Then
                            Me.Invoke(New UpdateListDelegate(AddressOf UpdateList))
                        End If
                    Catch ex As Exception
                    End Try
                    '新着メール表示
                    If strN = "1" And objReceive.NewMails.Count > 0 Then
                        ' The popup appears only when the NewMailPop setting is "1". Its failures
                        ' are also swallowed.
                        Try
                            Me.Invoke(New ShowNewMailDelegate(AddressOf ShowNewMail), objReceive.NewMails)
                        Catch ex As Exception
                        End Try
                    End If
                Else
                    objReceiving.Close()
                    objReceiving.Dispose()
                End If
            End If

            objReceiving.Close()
            objReceiving.Dispose()

            '戻す
            objReceiving.Text = ""
            objReceiving.lblNum1.Text = CStr(0)
            objReceiving.lblNum1.Text = CStr(0)
            objReceiving.pgb1.Value = 0
TimerStartFunc:
            ' With the timer on, status 2 shows the error-stop text and leaves the status at 2.
            ' Otherwise the waiting text is shown and the status returns to 0. With the timer off,
            ' the OFF text is shown.
            If intReceiveTime > 0 Then 'タイマーがONの場合
                If RECEIVINGSTATUS = 2 Then
                    Me.Invoke(New UnderMessageDelegate(AddressOf UnderMessage), "自動受信エラー停止中...")
                Else
                    Try
                        Me.Invoke(New UnderMessageDelegate(AddressOf UnderMessage), "自動受信待機中...")
                    Catch ex As InvalidOperationException
                        ' If Invoke throws InvalidOperationException, the worker clears its flags
                        ' and exits without asking the form to close.
                        RECEIVINGSTATUS = 0 '終了
                        RECEIVINGARR.Remove(PvAccount)
                        Exit Sub
                    Catch ex As Exception
                        MsgBox(ex.Message)
                    End Try
                    RECEIVINGSTATUS = 0 '終了
                End If
            Else
                Me.Invoke(New UnderMessageDelegate(AddressOf UnderMessage), "自動受信OFF")
                RECEIVINGSTATUS = 0 '終了
            End If
        End SyncLock
        ' This runs after the lock is released. The account stops being busy, and the form is
        ' closed through MeClose on the UI thread.
        RECEIVINGARR.Remove(PvAccount)
        Me.Invoke(New MeCloseDelegate(AddressOf MeClose))

    End Sub

    ''' <summary>
    ''' メインリストの更新
    ''' </summary>
    Public Sub UpdateList()
        frmMain.ReadIndexAndPreview(-1, True, True)
    End Sub

    ''' <summary>
    ''' アンダーメッセージ表示
    ''' </summary>
    Private Sub UnderMessage(ByVal strText As String)
        ' Writes to the main window's status strip, which the worker uses so progress stays
        ' visible after this form closes.
        frmMain.tbsUnder1.Text = strText
        Exit Sub
    End Sub

    Private Sub ServerMessage(ByVal strText As String)
        tbsUnder1.Text = strText
    End Sub

    ''' <summary>
    ''' 新着メールを表示
    ''' </summary>
    ''' <param name="arrNew"></param>
    Private Sub ShowNewMail(ByVal arrNew As ArrayList)
        ' Each non-empty entry of NewMails is a comma-separated row in the same layout as
        ' server.txt. Its <COMMA> tokens are restored the same way before the window opens at
        ' POPUPX, POPUPY.
        Dim objNewMsg As New frmNewMessage
        For Each s As String In arrNew
            If s <> "" Then
                objNewMsg.dgvNew.Rows.Add(s.Split(CChar(",")).Take(objNewMsg.dgvNew.ColumnCount).ToArray())
                'カンマをもとに戻す
                If objNewMsg.dgvNew.Rows(objNewMsg.dgvNew.RowCount - 1).Cells("clmSubject").Value.ToString.IndexOf("<COMMA>") > -1 Then
                    objNewMsg.dgvNew.Rows(objNewMsg.dgvNew.RowCount - 1).Cells("clmSubject").Value = _
                        objNewMsg.dgvNew.Rows(objNewMsg.dgvNew.RowCount - 1).Cells("clmSubject").Value.ToString.Replace("<COMMA>", ",")
                End If
                If objNewMsg.dgvNew.Rows(objNewMsg.dgvNew.RowCount - 1).Cells("clmSender").Value.ToString.IndexOf("<COMMA>") > -1 Then
                    objNewMsg.dgvNew.Rows(objNewMsg.dgvNew.RowCount - 1).Cells("clmSender").Value = _
                        objNewMsg.dgvNew.Rows(objNewMsg.dgvNew.RowCount - 1).Cells("clmSender").Value.ToString.Replace("<COMMA>", ",")
                End If
            End If
        Next
        objNewMsg.Text = "新着メール有り " & PvAccount
        objNewMsg.Location = New System.Drawing.Point(POPUPX, POPUPY)
        objNewMsg.Activate()
        objNewMsg.Show()
    End Sub

    ''' <summary>
    ''' フォームクローズ
    ''' </summary>
    Private Sub MeClose()
        Me.Close()
    End Sub

    ''' <summary>
    ''' 受信時文字コード表示時
    ''' </summary>
    Private Sub cmbRCode_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbRCode.SelectedIndexChanged
        ' The free-text encoding box is enabled only while "その他" is selected. btnOK_Click reads it
        ' only in that case.
        If cmbRCode.SelectedItem = "その他" Then
            txtRCode.Enabled = True
        Else
            txtRCode.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' dgvServerのキー入力
    ''' </summary>
    Private Sub dgvServer_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvServer.KeyDown
        ' These keys repeat the toolbar actions on the selected rows: Delete marks "×"/"4",
        ' Backspace resets to ""/"0", and Space marks "〇"/"1".
        Select Case e.KeyCode
            Case Keys.Delete '{Del}

                For Each r As DataGridViewRow In dgvServer.SelectedRows
                    dgvServer.Item("clmMark", r.Index).Value = "×"
                    dgvServer.Item("clmReDel", r.Index).Value = "4"
                Next

                Exit Sub
            Case Keys.Back '{BS}
                For Each r As DataGridViewRow In dgvServer.SelectedRows
                    dgvServer.Item("clmMark", r.Index).Value = ""
                    dgvServer.Item("clmReDel", r.Index).Value = "0"
                Next

                Exit Sub
            Case Keys.Space '[スペース]キー
                For Each r As DataGridViewRow In dgvServer.SelectedRows
                    dgvServer.Item("clmMark", r.Index).Value = "〇"
                    dgvServer.Item("clmReDel", r.Index).Value = "1"
                Next

                Exit Sub
        End Select
    End Sub

End Class
