' The mail jobs end to end against real local servers (tests/mailservers.sh: dovecot
' POP3 on 127.0.0.1:1110, pop3s on localhost:1995, aiosmtpd SMTP on 127.0.0.1:2525 storing
' into the Maildir that dovecot serves for the user "test").

''' <summary>Starts the local mail servers once for every test of the "mail" collection.</summary>
Public Class MailServers
    Implements IDisposable

    ''' <summary>
    ''' Temp folder handed to mailservers.sh as its last argument on both start and stop. The
    ''' Maildir lies under it. It is Shared so that the static helpers can reach it without the
    ''' fixture instance.
    ''' </summary>
    Public Shared ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "puffmailer-mail")

    ''' <summary>
    ''' xUnit builds this fixture once, before the first test of the "mail" collection, so the
    ''' servers are up before any of those tests runs. A failing start script throws here, and every
    ''' test of the collection fails with its output.
    ''' </summary>
    Public Sub New()
        Run("start")
    End Sub

    ''' <summary>
    ''' xUnit calls Dispose after the collection's last test, and the same script then stops the
    ''' servers.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Run("stop")
    End Sub

    Private Shared Sub Run(cmd As String)
        ' Both paths are wrapped in quotes so that a space in them stays inside one argument. For
        ' example, Run("stop") gives bash "<Root>/mailservers.sh" stop "<temp>/puffmailer-mail".
        Dim psi As New System.Diagnostics.ProcessStartInfo("bash", """" & Path.Combine(Root, "mailservers.sh") & """ " & cmd & " """ & Folder & """") With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}
        Using p = System.Diagnostics.Process.Start(psi)
            ' Both streams are read to their end before WaitForExit, so the text is complete when
            ' the exit code is checked. The error text comes first in err, then the normal output.
            Dim err As String = p.StandardError.ReadToEnd() & p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            ' Any exit code other than zero becomes an exception that names the command and
            ' carries everything the script printed.
            If p.ExitCode <> 0 Then Throw New InvalidOperationException("mailservers.sh " & cmd & ": " & err)
        End Using
    End Sub

    ''' <summary>The Maildir of the user "test": what POP3 serves and where SMTP delivers.</summary>
    Public Shared ReadOnly Property Maildir As String
        Get
            Return Path.Combine(Folder, "Maildir")
        End Get
    End Property

    ''' <summary>Removes every mail from the server.</summary>
    Public Shared Sub Clear()
        ' Only the files inside new, cur and tmp are deleted. The folders themselves stay, so Put,
        ' PutBytes and Mails still find them after a Clear.
        For Each d As String In {"new", "cur", "tmp"}
            For Each f As String In Directory.GetFiles(Path.Combine(Maildir, d))
                File.Delete(f)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Counter shared by every PutBytes call in the process. Clear does not reset it, so names keep
    ''' rising from test to test.
    ''' </summary>
    Private Shared PvPut As Integer

    ''' <summary>Puts a mail (header lines, empty line, body) on the server.</summary>
    Public Shared Sub Put(raw As String)
        ' CRLF becomes LF because the Maildir files hold bare LF line ends. UTF8Encoding(False)
        ' writes no byte order mark, which would otherwise stand before the first header. Text
        ' made by Mail and JisWord is ASCII, so its bytes are unchanged.
        PutBytes(New UTF8Encoding(False).GetBytes(raw.Replace(vbCrLf, vbLf)))
    End Sub

    ''' <summary>Puts a mail given as bytes on the server.</summary>
    Public Shared Sub PutBytes(raw As Byte())
        ' Dovecot numbers new mails in the order of the time their names begin with.
        PvPut += 1
        ' The fixed base plus the counter makes each leading number one more than the last. For
        ' example, the third call in a run gives "1700000003.<32 hex digits>.local", so mails come
        ' out in the order they were put.
        Dim name As String = (1700000000 + PvPut).ToString & "." & Guid.NewGuid().ToString("N") & ".local"
        ' The file is written completely into tmp first and then moved into new, so a reader of
        ' new never sees a half-written mail.
        File.WriteAllBytes(Path.Combine(Maildir, "tmp", name), raw)
        File.Move(Path.Combine(Maildir, "tmp", name), Path.Combine(Maildir, "new", name))
    End Sub

    ''' <summary>The mails on the server, as files.</summary>
    Public Shared Function Mails() As String()
        ' A mail that POP3 has already served can sit in cur rather than new. Both folders are
        ' listed so that the count covers every mail still on the server, as the delete tests
        ' require.
        Return Directory.GetFiles(Path.Combine(Maildir, "new")).Concat(Directory.GetFiles(Path.Combine(Maildir, "cur"))).ToArray()
    End Function
End Class

''' <summary>
''' This ties the name "mail" to the MailServers fixture. Classes marked Collection("mail") share
''' one instance, and xUnit does not run them in parallel with each other, so they never race on the
''' single Maildir.
''' </summary>
<CollectionDefinition("mail")>
Public Class MailCollection
    Implements ICollectionFixture(Of MailServers)
End Class

''' <summary>What the mail tests share: mails for the server, the program's windows and files.</summary>
Friend Module LocalMail

    ''' <summary>A mail to test@localhost, ISO-2022-JP text.</summary>
    Public Function Mail(subject As String, body As String, Optional from As String = "sender@example.com") As String
        ' The Date is fixed while the Message-ID is new on each call, so two mails with the same
        ' subject still differ. An empty line separates header and body. The body is given a
        ' trailing CRLF, which ScriptedPop3 relies on so that its "." ends up on a line of its
        ' own.
        Return "From: " & from & vbCrLf &
               "To: test@localhost" & vbCrLf &
               "Subject: " & subject & vbCrLf &
               "Date: Mon, 14 Dec 2026 10:00:00 +0900" & vbCrLf &
               "Message-ID: <" & Guid.NewGuid().ToString("N") & "@example.com>" & vbCrLf &
               "MIME-Version: 1.0" & vbCrLf &
               "Content-Type: text/plain; charset=ISO-2022-JP" & vbCrLf &
               "Content-Transfer-Encoding: 7bit" & vbCrLf & vbCrLf &
               body & vbCrLf
    End Function

    ''' <summary>
    ''' A POP3 server on 127.0.0.1:port for what dovecot does not do: it serves mail as message 1,
    ''' answers UIDL with -ERR and, with drop, closes the connection after the first line of RETR's
    ''' mail. It answers one session after another until the returned listener is stopped.
    ''' </summary>
    Public Function ScriptedPop3(port As Integer, mail As String, Optional drop As Boolean = False) As Net.Sockets.TcpListener
        ' The listener is started before this function returns, so the client can connect at once.
        ' The port must be free, because a second listener on the same port can only start after
        ' the first is stopped.
        Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, port)
        l.Start()
        ' The thread is a background thread, so a listener that no test stops does not keep the
        ' test process alive.
        Dim t As New Threading.Thread(
            Sub()
                Try
                    Do
                        ' Sessions are served one at a time. Leaving the Using closes the
                        ' connection, and then the loop waits for the next client.
                        Using c = l.AcceptTcpClient()
                            Dim r As New StreamReader(c.GetStream(), Encoding.ASCII)
                            ' AutoFlush sends each reply at once, and NewLine gives WriteLine the
                            ' CRLF line ends that POP3 uses.
                            Dim w As New StreamWriter(c.GetStream(), Encoding.ASCII) With {.AutoFlush = True, .NewLine = vbCrLf}
                            w.WriteLine("+OK ready")
                            Dim cmd As String = r.ReadLine()
                            ' The command loop ends on QUIT or when the client closes the
                            ' connection, which makes ReadLine return Nothing.
                            Do While cmd IsNot Nothing AndAlso cmd <> "QUIT"
                                If cmd = "LIST" Then
                                    ' LIST reports exactly one message, whose size is the length
                                    ' of the mail string.
                                    w.Write("+OK" & vbCrLf & "1 " & mail.Length & vbCrLf & "." & vbCrLf)
                                ElseIf cmd = "UIDL" Then
                                    w.WriteLine("-ERR no UIDL")
                                ElseIf cmd.StartsWith("RETR") AndAlso drop Then
                                    w.Write("+OK" & vbCrLf & mail.Substring(0, mail.IndexOf(vbCrLf) + 2))
                                    Exit Do
                                ElseIf cmd.StartsWith("RETR") Then
                                    ' The mail from Mail already ends in CRLF, so the "." stands
                                    ' alone on the last line, as the end of a multi-line reply
                                    ' requires.
                                    w.Write("+OK" & vbCrLf & mail & "." & vbCrLf)
                                Else
                                    ' Every other command gets a bare +OK, USER and PASS included,
                                    ' so any password is accepted here.
                                    w.WriteLine("+OK")
                                End If
                                cmd = r.ReadLine()
                            Loop
                            ' After a drop, cmd still holds the RETR line, so no final +OK is
                            ' written.
                            If cmd = "QUIT" Then w.WriteLine("+OK")
                        End Using
                    Loop
                Catch ex As Exception
                    ' The listener was stopped.
                End Try
            End Sub) With {.IsBackground = True}
        ' Stopping the returned listener makes the blocked AcceptTcpClient throw. The Catch then
        ' ends the thread.
        t.Start()
        Return l
    End Function

    ''' <summary>"=?ISO-2022-JP?B?...?=" of text.</summary>
    Public Function JisWord(text As String) As String
        ' This builds an RFC 2047 B-encoded word from the ISO-2022-JP bytes of text. For example,
        ' JisWord("a") gives "=?ISO-2022-JP?B?YQ==?=". The result is plain ASCII, so it passes
        ' through Put unchanged.
        Return "=?ISO-2022-JP?B?" & Convert.ToBase64String(Encoding.GetEncoding("ISO-2022-JP").GetBytes(text)) & "?="
    End Function

    ''' <summary>The lines of index.txt of \account\folder.</summary>
    Public Function Index(account As String, folder As String) As String()
        ' index.txt is read as UTF-8, and empty lines are dropped so that a trailing blank line is
        ' not counted as a mail. Each line is comma-separated. The tests read field 0 as the
        ' subject, 4 as the stored file's name, 6 as empty when the server gave no UID, 7 as the
        ' colour, 10 for attachments and 11 for references.
        Return File.ReadAllLines(Path.Combine(Root, account, folder, "index.txt"), Encoding.UTF8).Where(Function(l) l <> "").ToArray()
    End Function

    ''' <summary>The tree node \account\folder.</summary>
    Public Function Node(main As frmMain, account As String, folder As String) As TreeNode
        ' The search starts under the first root node, finds the one child whose text is the
        ' account, then its one child named folder. Single throws if a name is missing or appears
        ' twice, so a broken tree fails right at this call.
        Return main.treFolders.Nodes(0).Nodes.Cast(Of TreeNode).Single(Function(n) n.Text = account).Nodes.Cast(Of TreeNode).Single(Function(n) n.Text = folder)
    End Function

    ''' <summary>The mail list (dgvMain is Private).</summary>
    Public Function List(main As frmMain) As DataGridView
        ' With True, Find searches nested containers too. Single requires exactly one control with
        ' that name.
        Return CType(main.Controls.Find("dgvMain", True).Single(), DataGridView)
    End Function

    ''' <summary>Visible forms of type T (other threads may open and close forms meanwhile).</summary>
    Public Function Shown(Of T As Form)() As T()
        Try
            ' Another thread can open or close a form while OpenForms is being enumerated, and the
            ' enumeration then throws InvalidOperationException. Returning an empty array lets a
            ' WaitFor condition simply poll again.
            Return Application.OpenForms.Cast(Of Form).OfType(Of T).Where(Function(f) Not f.IsDisposed AndAlso f.Visible).ToArray()
        Catch ex As InvalidOperationException
            Return {}
        End Try
    End Function

    ''' <summary>An account on the local servers (plain POP3 unless ssl: then pop3s on localhost).</summary>
    Public Sub LocalAccount(main As frmMain, Optional name As String = "acc1", Optional ssl As Boolean = False, Optional pass As String = "pass")
        ' A plain account uses POP3 port 1110 and SMTP port 2525 through NewAccount.
        If Not ssl Then
            NewAccount(main, name, popPort:="1110", smtpPort:="2525", pass:=pass)
            Return
        End If
        ' The handler is registered before the menu click that opens frmAccountNew, so it can fill
        ' the dialog and press OK as soon as the dialog appears. The POP host is "localhost" and
        ' port 1995 with chkSSLr checked. ReceiveOverPop3s then finds POP3SSL:1 in account.txt.
        WhenShown(Of frmAccountNew)(
            Sub(f)
                f.txtAccount.Text = name
                f.txtSMTP.Text = "127.0.0.1"
                f.txtSMTPPort.Text = "2525"
                f.txtPOP.Text = "localhost"
                f.txtPOPPort.Text = "1995"
                f.chkSSLr.Checked = True
                f.txtPOPUser.Text = "test"
                f.txtPOPPass.Text = pass
                f.txtSenderName.Text = "テスト"
                f.txtFrom.Text = "test@localhost"
                f.btnOK.PerformClick()
            End Sub)
        ' This click opens the dialog. Pump then lets the handler fill it, and lets OK save the
        ' account.
        main.新規アカウント作成AToolStripMenuItem.PerformClick()
        Pump()
    End Sub

    ''' <summary>Waits until no receive runs and its windows are gone.</summary>
    Public Sub WaitReceived()
        ' The first pump gives a receive that was just started time to set its status before the
        ' condition is read. Otherwise WaitFor could pass at once.
        Pump(300)
        ' Done means the status differs from 1, RECEIVINGARR is empty, and no progress window is
        ' visible. All three must hold at the same poll.
        WaitFor(Function() RECEIVINGSTATUS <> 1 AndAlso RECEIVINGARR.Count = 0 AndAlso Shown(Of frmReceiving).Length = 0)
        ' The last pump lets the windows and folder updates that the end of a receive causes be
        ' handled before the caller asserts.
        Pump(300)
    End Sub

    ''' <summary>Receives through the toolbar 受信 and waits until it is done.</summary>
    Public Sub ReceiveNow(main As frmMain)
        main.tsbReceive.PerformClick()
        WaitReceived()
    End Sub

    ''' <summary>Selects the mail of the list whose subject starts with subject, as a click does.</summary>
    Public Sub SelectMail(main As frmMain, subject As String)
        Dim grid = List(main)
        ' Single on a prefix match requires exactly one row whose subject starts with subject. A
        ' prefix shared by two rows throws.
        Dim row = grid.Rows.Cast(Of DataGridViewRow).Single(Function(r) CStr(r.Cells("clmSubject").Value).StartsWith(subject))
        ' The selection is cleared first, so only the chosen row ends up selected. This matters
        ' for reply and forward, which act on the selection.
        grid.ClearSelection()
        grid.CurrentCell = row.Cells("clmSubject")
        row.Selected = True
        ' Pump lets the selection handlers run, such as showing the mail, before the caller clicks
        ' on to the next step.
        Pump()
    End Sub

    ''' <summary>Closes the new-mail list a receive opened.</summary>
    Public Sub CloseNewMessage()
        ' ToList copies the forms first, because each Close removes a form from OpenForms while
        ' the loop runs.
        For Each f In Application.OpenForms.OfType(Of frmNewMessage).ToList()
            f.Close()
        Next
        Pump()
    End Sub

    ''' <summary>Makes the local account acc1 and opens 操作>新規メール作成 at once, with no node clicked.</summary>
    Public Function LocalCompose(main As frmMain) As frmNewMail
        ' The account must exist before the menu click, so that the compose window opens for acc1.
        LocalAccount(main)
        main.新規メール作成NToolStripMenuItem.PerformClick()
        Pump()
        Return Compose()
    End Function

    ''' <summary>
    ''' Clicks into the middle of the compose window's body with the real mouse and types with the
    ''' real keyboard (xdotool: "type text", "key Return"), as a user does.
    ''' </summary>
    Public Sub TypeInBody(c As frmNewMail, ParamArray keys() As String)
        ' The middle of the body is turned into screen coordinates for xdotool. The sequence is
        ' then: move there, click button 1, focus the window by its handle number, and type the
        ' caller's keys. For example, "key ctrl+Home", "type OK" puts OK at the start of the body.
        Dim p As Drawing.Point = c.txtMain.PointToScreen(New Drawing.Point(c.txtMain.Width \ 2, c.txtMain.Height \ 2))
        ' The window gets the keyboard focus itself: a window manager that a test started and ended
        ' (the tray test) can leave the display with no focus.
        Xdo({"mousemove " & p.X & " " & p.Y, "click 1", "windowfocus " & c.Handle.ToInt64}.Concat(keys).ToArray())
    End Sub

    ''' <summary>The compose window that 新規メール作成 (or reply/forward) opened.</summary>
    Public Function Compose() As frmNewMail
        ' Hidden compose windows are ignored. Single throws unless exactly one compose window is
        ' visible.
        Return Application.OpenForms.OfType(Of frmNewMail).Single(Function(f) f.Visible)
    End Function

    ''' <summary>The one mail SMTP stored, as its header and body text (with CRLF, as POP3 hands it over).</summary>
    Public Function Delivered() As String
        ' The call waits until SMTP has stored a file. Single then throws if more than one mail is
        ' on the server.
        WaitFor(Function() MailServers.Mails().Length > 0)
        ' ISO-8859-1 maps each byte to one character, so 8-bit bytes reach MailOpen unchanged.
        ' ReadAllLines splits on the LF line ends, and the join plus the final CRLF restore
        ' POP3-style lines. For example, "A", LF, "B", LF becomes "A", CRLF, "B", CRLF.
        Return String.Join(vbCrLf, File.ReadAllLines(MailServers.Mails().Single(), Encoding.GetEncoding("ISO-8859-1"))) & vbCrLf
    End Function
End Module

''' <summary>Receive (受信), with a charset, at start, on the timer, and the server window.</summary>
<Collection("mail")>
Public Class ReceiveTests

    <Fact>
    Public Sub ReceiveShowsProgressListsNewMailsAndTakesNoneTwice()
        ' Each test starts from a fresh program state and an empty server.
        App.Fresh()
        MailServers.Clear()
        MailServers.Put(Mail(JisWord("受信テスト"), "hello"))
        ' 長い本文で、受信中の進捗画面を見る時間をとる
        MailServers.Put(Mail(JisWord("二通目"), String.Join(vbCrLf, Enumerable.Repeat(New String("x"c, 70), 20000))))
        Dim progress As String = ""
        RunUI(
            Sub()
                Dim main = StartMain()
                LocalAccount(main)
                ' The send folder is selected first, so the later double-click must switch the
                ' main window to the receive folder.
                main.treFolders.SelectedNode = Node(main, "acc1", FOLDERSEND)
                main.tsbReceive.PerformClick()
                ' Each poll overwrites progress with the window's caption and counters, so the
                ' last one seen before the new-mail list appears is the one that is kept. The
                ' assertion below expects it to read 1/2.
                WaitFor(Function()
                            For Each r In Shown(Of frmReceiving)()
                                progress = r.Text & "|" & r.lblNum1.Text & "/" & r.lblNum2.Text
                            Next
                            Return Shown(Of frmNewMessage).Length > 0
                        End Function)
                Dim nm = Shown(Of frmNewMessage).Single()
                ' The list shows both subjects decoded from their encoded words, in the order they
                ' were put.
                Assert.Equal({"受信テスト", "二通目"}, nm.dgvNew.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("clmSubject").Value)).ToArray())
                WaitReceived()
                ' 新着一覧の行のダブルクリックで、メイン画面がそのフォルダを開く
                nm.dgvNew.GetType.GetMethod("OnCellDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(nm.dgvNew, {New DataGridViewCellEventArgs(0, 0)})
                Pump()
                ' FullPath joins node texts with a backslash. The expected value starts with one,
                ' so the root node's text is empty.
                Assert.Equal("\acc1\" & FOLDERRECEIVE, main.treFolders.SelectedNode.FullPath)
                Assert.Equal(2, List(main).RowCount)
                ' 二度目の受信は何も取らない (UIDL)
                ReceiveNow(main)
            End Sub)
        Assert.Equal("メール受信中 acc1|1/2", progress)
        ' Exactly two index lines after two receives show that the second receive took nothing.
        Dim lines = Index("acc1", FOLDERRECEIVE)
        Assert.Equal(2, lines.Length)
        Assert.StartsWith("受信テスト,sender@example.com,test@localhost,", lines(0))
        ' Both mails are still on the server, because deletion after receiving is not chosen in
        ' this test.
        Assert.Equal(2, MailServers.Mails().Length)
        Assert.Empty(Boxes)
    End Sub

    <Fact>
    Public Sub DelAfterPopLeavesServerEmpty()
        App.Fresh()
        MailServers.Clear()
        MailServers.Put(Mail(JisWord("削除テスト"), "x"))
        RunUI(
            Sub()
                Dim main = StartMain()
                LocalAccount(main)
                ' The handler is ready before the menu click opens frmSettingReceive. It checks
                ' rdo1 and confirms, and the empty server afterwards shows that this choice
                ' deletes mail after receiving.
                WhenShown(Of frmSettingReceive)(
                    Sub(f)
                        f.rdo1.Checked = True
                        f.btnOK.PerformClick()
                    End Sub)
                main.受信設定RToolStripMenuItem.PerformClick()
                Pump()
                ReceiveNow(main)
            End Sub)
        ' One saved mail and an empty server together show that the mail was deleted only after it
        ' was stored.
        Assert.Single(Index("acc1", FOLDERRECEIVE))
        Assert.Empty(MailServers.Mails())
        Assert.Empty(Boxes)
    End Sub

    <Fact>
    Public Sub SortRulesColourAndMoveMatchingMail()
        App.Fresh()
        MailServers.Clear()
        MailServers.Put(Mail(JisWord("請求書の件"), "a"))
        MailServers.Put(Mail(JisWord("定例"), "b", from:="Boss <boss@example.com>"))
        MailServers.Put(Mail(JisWord("雑談"), "c"))
        RunUI(
            Sub()
                Dim main = StartMain()
                LocalAccount(main)
                ' 振り分け (frmSort) が書く形の sort.txt
                File.WriteAllText(Path.Combine(Root, "acc1", "sort.txt"),
                    "<><件名>が<請求><を含む>時 <文字色変更><255-0-0>" & vbCrLf &
                    "<><差出人>が<boss@example.com><を含む>時 <移動><" & ROOTPATH & "\acc1\" & FOLDERSAVE & ">" & vbCrLf, Encoding.GetEncoding("Shift_JIS"))
                ReceiveNow(main)
            End Sub)
        Dim received = Index("acc1", FOLDERRECEIVE)
        ' Of three mails, only two stay in the receive folder, because the boss's mail was moved
        ' out.
        Assert.Equal(2, received.Length)
        ' Field 7 holds the colour. The mail that matches no rule has it empty.
        Assert.Equal("255-0-0", received.Single(Function(l) l.StartsWith("請求書の件,")).Split(","c)(7))
        Assert.Equal("", received.Single(Function(l) l.StartsWith("雑談,")).Split(","c)(7))
        Dim saved = Index("acc1", FOLDERSAVE)
        Assert.Single(saved)
        Assert.StartsWith("定例,", saved(0))
        ' Field 4 of the index line names a file that must exist in the save folder, so the move
        ' took the stored mail along with its index line.
        Assert.True(File.Exists(Path.Combine(Root, "acc1", FOLDERSAVE, saved(0).Split(","c)(4))))
        Assert.Empty(Boxes)
    End Sub

    <Fact>
    Public Sub ReceiveOverPop3s()
        App.Fresh()
        MailServers.Clear()
        MailServers.Put(Mail(JisWord("暗号化"), "tls"))
        RunUI(
            Sub()
                Dim main = StartMain()
                ' With ssl, the account receives over pop3s on localhost:1995.
                LocalAccount(main, ssl:=True)
                ReceiveNow(main)
            End Sub)
        ' The SSL choice is kept in the account file as POP3SSL:1.
        Assert.Contains("POP3SSL:1", ReadSjis("acc1\account.txt"))
        Assert.StartsWith("暗号化,", Index("acc1", FOLDERRECEIVE).Single())
        Assert.Empty(Boxes)
    End Sub

    <Fact>
    Public Sub WrongPasswordEndsInErrorAndNoMail()
        App.Fresh()
        MailServers.Clear()
        MailServers.Put(Mail(JisWord("届かない"), "x"))
        Dim status As String = ""
        RunUI(
            Sub()
                Dim main = StartMain()
                ' Dovecot rejects this password, so the receive stops at login.
                LocalAccount(main, pass:="wrong")
                ReceiveNow(main)
                status = main.tbsUnder1.Text
            End Sub)
        Assert.Empty(Index("acc1", FOLDERRECEIVE))
        ' The mail stays on the server and nothing is indexed.
        Assert.Single(MailServers.Mails())
        ' POP3 の -ERR がそのまま利用者に示される
        Assert.StartsWith("メッセージ応答エラー" & vbCrLf & "-ERR", Boxes.Single())
        ' The status bar shows that automatic receiving is off.
        Assert.StartsWith("自動受信OFF", status)
    End Sub

    ''' <summary>
    ''' A server that refuses UIDL: 受信 and the server window still save and index its mail, with
    ''' no UID. A connection that drops inside a mail ends the receive with an error and saves
    ''' nothing.
    ''' </summary>
    <Fact>
    Public Sub ServerWithoutUidlAndDroppedConnection()
        App.Fresh()
        Dim status As String = ""
        RunUI(
            Sub()
                Dim main = StartMain()
                ' Only the POP3 port matters here. ScriptedPop3 then answers on 1112.
                NewAccount(main, "acc1", popPort:="1112")
                Dim pop = ScriptedPop3(1112, Mail(JisWord("UIDLなし"), "x"))
                Try
                    ' The first copy comes through the toolbar receive, and it does not fail when
                    ' UIDL is refused.
                    ReceiveNow(main)
                    CloseNewMessage()
                    main.tsbServer.PerformClick()
                    Pump()
                    Dim sv = Shown(Of frmServer).Single()
                    ' The second copy comes through the server window: its first row is marked for
                    ' receiving, and OK carries it out.
                    CType(sv.Controls.Find("dgvServer", True).Single(), DataGridView).Rows(0).Selected = True
                    sv.tsbReceive.PerformClick()
                    sv.btnOK.PerformClick()
                    ' OK either hides or disposes the server window, so both count as closed.
                    WaitFor(Function() sv.IsDisposed OrElse Not sv.Visible)
                    WaitReceived()
                    CloseNewMessage()
                Finally
                    ' Finally stops the listener even when a step throws, which frees port 1112
                    ' for the second listener below.
                    pop.Stop()
                End Try
                ' This listener drops the connection inside RETR, after the mail's first line.
                pop = ScriptedPop3(1112, Mail(JisWord("途中で切断"), "x"), drop:=True)
                Try
                    ReceiveNow(main)
                    status = main.tbsUnder1.Text
                Finally
                    pop.Stop()
                End Try
            End Sub)
        Dim lines = Index("acc1", FOLDERRECEIVE)
        ' Both receives stored the same mail, because without UIDL nothing marks it as already
        ' taken.
        Assert.Equal({"UIDLなし", "UIDLなし"}, lines.Select(Function(l) l.Split(","c)(0)))
        ' Field 6 is empty on both lines because the server gave no UID.
        Assert.Equal({"", ""}, lines.Select(Function(l) l.Split(","c)(6)))
        ' Only the two complete mails have files matching 2*.txt. The dropped mail left no file.
        Assert.Equal(2, Directory.GetFiles(Path.Combine(Root, "acc1", FOLDERRECEIVE), "2*.txt").Length)
        ' The dropped connection shows up as a RETR error in the status bar, with automatic
        ' receiving off.
        Assert.Equal("自動受信OFF  RETRエラー", status)
    End Sub

    <Fact>
    Public Sub ErrorResetLetsTheNextReceiveSaveMail()
        App.Fresh()
        MailServers.Clear()
        ' Auto receive on (its timer far off), no receive at start.
        WriteSettings(Path.Combine(Root, "env.txt"), "ReceiveTimer", "10")
        ' A ReceiveLoad of 0 keeps the start-up receive from running before the test's own
        ' receive.
        WriteSettings(Path.Combine(Root, "env.txt"), "ReceiveLoad", "0")
        Dim status As String = ""
        RunUI(
            Sub()
                Dim main = StartMain()
                LocalAccount(main)
                ' No POP3 server on the account's port: an error stop.
                WriteSettings(Path.Combine(Root, "acc1", "account.txt"), "POP3Port", "1111")
                ReceiveNow(main)
                ' A connection error puts automatic receiving into an error stop, not the plain
                ' off state.
                Assert.StartsWith("自動受信エラー停止中", main.tbsUnder1.Text)
                ' Cancel resets that error stop: the status becomes a wait for the timer, which is
                ' captured as status.
                main.tsbCancel.PerformClick()
                status = main.tbsUnder1.Text
                ' The port is set back to 1110 before the next receive, which must then read the
                ' changed account file to reach dovecot.
                WriteSettings(Path.Combine(Root, "acc1", "account.txt"), "POP3Port", "1110")
                MailServers.Put(Mail(JisWord("リセット後"), "x"))
                ReceiveNow(main)
            End Sub)
        Assert.StartsWith("自動受信待機中", status)
        Assert.StartsWith("リセット後,", Index("acc1", FOLDERRECEIVE).Single())
        ' The only message recorded is the connection error from the first receive.
        Assert.StartsWith("受信サーバー接続エラー", Boxes.Single())
    End Sub

    <Fact>
    Public Sub ReceiveWithChosenCharset()
        App.Fresh()
        MailServers.Clear()
        ' 文字コードの宣言がない Shift_JIS の 8bit メール
        Dim sjis = Encoding.GetEncoding("Shift_JIS")
        ' There is no Content-Type, so no charset is declared, and the subject is raw Shift_JIS
        ' text with no encoded word.
        Dim raw As String = "From: sender@example.com" & vbCrLf & "To: test@localhost" & vbCrLf &
            "Subject: シフトJISの件名" & vbCrLf & "Date: Mon, 14 Dec 2026 10:00:00 +0900" & vbCrLf &
            "Message-ID: <sjis@example.com>" & vbCrLf & vbCrLf & "本文です" & vbCrLf
        ' PutBytes is used directly because Put would write the text as UTF-8.
        MailServers.PutBytes(sjis.GetBytes(raw))
        RunUI(
            Sub()
                Dim main = StartMain()
                LocalAccount(main)
                WhenShown(Of frmReceiveCode)(
                    Sub(f)
                        ' The handler chooses Shift_JIS in the charset dialog that tsbReceive2
                        ' opens, and then confirms.
                        f.cmbEncoding.SelectedItem = "Shift_JIS"
                        f.btnOK.PerformClick()
                    End Sub)
                main.tsbReceive2.PerformClick()
                WaitReceived()
                ' The main window must be enabled again after the dialog and the receive.
                Assert.True(main.Enabled)
            End Sub)
        ' 符号化されていない件名は先頭の空白ごと入る (MailOpen は "Subject:" の後をそのまま取る)
        Assert.Contains("シフトJISの件名,sender@example.com,", Index("acc1", FOLDERRECEIVE).Single())
        Assert.Empty(Boxes)
    End Sub

    <Fact>
    Public Sub ReceiveAtStartForLastAccount()
        App.Fresh()
        MailServers.Clear()
        RunUI(
            Sub()
                Dim main = StartMain()
                LocalAccount(main)
                ' The receive folder is selected before closing, so the closing run has an account
                ' and folder in view.
                main.treFolders.SelectedNode = Node(main, "acc1", FOLDERRECEIVE)
                main.Close()
                Pump()
            End Sub)
        ' The mail is put only after the first run has ended, so only the start-up receive of the
        ' second run can take it.
        MailServers.Put(Mail(JisWord("起動時受信"), "x"))
        ' Closing the main window wrote ReceiveLoad:1 to env.txt, and the next start acts on it.
        Assert.Contains("ReceiveLoad:1", ReadSjis("env.txt"))
        RunUI(
            Sub()
                StartMain()
                ' The second run does no click at all. Any mail received must come from the
                ' start-up receive.
                WaitReceived()
            End Sub)
        Assert.StartsWith("起動時受信,", Index("acc1", FOLDERRECEIVE).Single())
        Assert.Empty(Boxes)
    End Sub

    <Fact>
    Public Sub AutoReceiveOnTimer()
        App.Fresh()
        MailServers.Clear()
        RunUI(
            Sub()
                Dim main = StartMain()
                LocalAccount(main, "acc1")
                LocalAccount(main, "acc2")
                main.Close()
                Pump()
            End Sub)
        ' 3 秒ごとに acc2 を自動受信
        WriteSettings(Path.Combine(Root, "env.txt"), "ReceiveLoad", "0")
        ' The existing comment's three seconds equals 0.05 × 60, which makes a tick come quickly
        ' enough to be waited for.
        WriteSettings(Path.Combine(Root, "env.txt"), "ReceiveTimer", "0.05")
        ' Only acc2 is listed, so the timer receives for acc2 alone and acc1's index stays empty.
        WriteSettings(Path.Combine(Root, "env.txt"), "AutoReceiveAccounts", "acc2")
        RunUI(
            Sub()
                Dim main = StartMain()
                ' The pump lets the timer start before the mail is put.
                Pump(1000)
                MailServers.Put(Mail(JisWord("自動受信"), "x"))
                ' WaitFor gets 20 as its second argument here, because a timer tick takes longer
                ' than a click.
                WaitFor(Function() Index("acc2", FOLDERRECEIVE).Length > 0, 20)
                WaitReceived()
            End Sub)
        Assert.StartsWith("自動受信,", Index("acc2", FOLDERRECEIVE).Single())
        Assert.Empty(Index("acc1", FOLDERRECEIVE))
        Assert.Empty(Boxes)
    End Sub

    <Fact>
    Public Sub ServerWindowListsReceivesAndDeletesMarkedMails()
        App.Fresh()
        MailServers.Clear()
        MailServers.Put(Mail(JisWord("一通目"), "1"))
        MailServers.Put(Mail(JisWord("二通目"), "2"))
        MailServers.Put(Mail(JisWord("三通目"), "3"))
        Dim listed As String() = Nothing
        RunUI(
            Sub()
                Dim main = StartMain()
                LocalAccount(main)
                main.tsbServer.PerformClick()
                Pump()
                Dim sv = Shown(Of frmServer).Single()
                Dim grid = CType(sv.Controls.Find("dgvServer", True).Single(), DataGridView)
                ' The subjects are sorted before comparing, so the assertion does not depend on
                ' the order in which the server lists the mails.
                listed = grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("clmSubject").Value)).OrderBy(Function(x) x).ToArray()
                ' byName returns the one row with exactly that subject. Single throws on none or
                ' on more than one.
                Dim byName = Function(n As String) grid.Rows.Cast(Of DataGridViewRow).Single(Function(r) CStr(r.Cells("clmSubject").Value) = n)
                grid.ClearSelection()
                ' The first mail is marked for receiving, and after the selection is cleared, the
                ' second is marked for deletion.
                byName("一通目").Selected = True
                sv.tsbReceive.PerformClick()
                grid.ClearSelection()
                byName("二通目").Selected = True
                sv.tsbDelete.PerformClick()
                ' OK carries out the marks: it receives the first mail and deletes the second from
                ' the server.
                sv.btnOK.PerformClick()
                WaitFor(Function() sv.IsDisposed OrElse Not sv.Visible)
                WaitReceived()
            End Sub)
        Assert.Equal({"一通目", "三通目", "二通目"}.OrderBy(Function(x) x).ToArray(), listed)
        Assert.StartsWith("一通目,", Index("acc1", FOLDERRECEIVE).Single())
        ' Two mails remain: the received first mail, which is not deleted, and the untouched
        ' third.
        Assert.Equal(2, MailServers.Mails().Length)
        ' The deleted mail is recognised by its encoded subject, which Put stored as plain ASCII.
        Assert.DoesNotContain(MailServers.Mails(), Function(m) File.ReadAllText(m).Contains(JisWord("二通目")))
        Assert.Empty(Boxes)
    End Sub
End Class

''' <summary>New mail, reply, reply all, forward, draft and HTML mail, sent and received back.</summary>
<Collection("mail")>
Public Class SendTests

    <Fact>
    Public Sub NewMailReachesServerWithRecipientsAndAttachmentAndIsKeptInSendFolder()
        App.Fresh()
        MailServers.Clear()
        ' アドレス帳 (address.txt: 名前,アドレス,メモ,グループ) のグループ「チーム」
        File.WriteAllText(Path.Combine(Root, "address.txt"), "山田,yamada@example.jp,,チーム" & vbCrLf & "佐藤,sato@example.jp,,チーム 友人" & vbCrLf, Encoding.GetEncoding("Shift_JIS"))
        Dim attach As String = Path.Combine(Root, "memo.txt")
        File.WriteAllText(attach, "attached text")
        RunUI(
            Sub()
                Dim main = StartMain()
                Dim c = LocalCompose(main)
                c.txtAddress.Text = "test@localhost,チーム"
                c.txtCC.Text = "cc@example.com"
                c.txtBCC.Text = "bcc@example.com"
                c.txtSubject.Text = "送信テスト"
                c.txtMain.Text = "送信の本文" & vbCrLf
                ' The file dialog's answer is set before btnAttach opens the dialog, so the
                ' attachment is added without user input.
                AnswerFileDialog(c.OpenFileDialogAttach, attach)
                c.btnAttach.PerformClick()
                Pump()
                Assert.Equal(1, c.lvwAttach.Items.Count)
                c.tsbSend.PerformClick()
                Pump()
                ' A successful send closes and disposes the compose window.
                Assert.True(c.IsDisposed)
            End Sub)
        Dim sent = Delivered()
        Dim mo As New MailOpen(sent, "", "")
        Assert.Equal("送信テスト", mo.subject.Trim())
        ' X-RcptTo holds the SMTP envelope recipients in this order: To, the two group members,
        ' Cc, then Bcc.
        Assert.Contains("X-RcptTo: test@localhost, yamada@example.jp, sato@example.jp, cc@example.com, bcc@example.com", sent)
        Assert.Contains("yamada@example.jp", mo.to1)
        Assert.Contains("cc@example.com", mo.Cc)
        ' The Bcc address reaches the envelope but no Bcc header is sent.
        Assert.DoesNotContain("Bcc:", sent)
        Dim dm As New DecodeMail2(mo, "")
        Assert.Equal("送信の本文", dm.MailBody.Trim())
        Assert.Equal("memo.txt", dm.AttachNames.Trim())
        ' 送信済みの控え
        Dim kept = Index("acc1", FOLDERSEND).Single()
        Assert.StartsWith("送信テスト,", kept)
        ' Field 4 names the kept copy's file in the send folder.
        Assert.True(File.Exists(Path.Combine(Root, "acc1", FOLDERSEND, kept.Split(","c)(4))))
        Assert.Empty(Boxes)
    End Sub

    <Fact>
    Public Sub ReplyReplyAllAndForwardAreSentAndReceivedBack()
        App.Fresh()
        MailServers.Clear()
        Dim jis = Encoding.GetEncoding("ISO-2022-JP")
        Dim latin = Encoding.GetEncoding("ISO-8859-1")
        ' The body's ISO-2022-JP bytes are all 7-bit, so turning them into a string through
        ' ISO-8859-1 and writing it with Put's UTF-8 gives the same bytes. The attachment is "the
        ' plan", which is 8 bytes, so forward(3) reads plan.txt(8B).
        MailServers.Put("From: Boss <boss@example.com>" & vbCrLf & "To: test@localhost" & vbCrLf & "Cc: team@example.com" & vbCrLf &
            "Subject: =?ISO-2022-JP?B?" & Convert.ToBase64String(jis.GetBytes("打ち合わせ")) & "?=" & vbCrLf &
            "Date: Mon, 14 Dec 2026 10:00:00 +0900" & vbCrLf & "Message-ID: <orig@example.com>" & vbCrLf & "MIME-Version: 1.0" & vbCrLf &
            "Content-Type: multipart/mixed; boundary=""b1""" & vbCrLf & vbCrLf &
            "--b1" & vbCrLf & "Content-Type: text/plain; charset=ISO-2022-JP" & vbCrLf & "Content-Transfer-Encoding: 7bit" & vbCrLf & vbCrLf &
            latin.GetString(jis.GetBytes("明日十時です")) & vbCrLf &
            "--b1" & vbCrLf & "Content-Type: text/plain; name=""plan.txt""" & vbCrLf & "Content-Transfer-Encoding: base64" & vbCrLf &
            "Content-Disposition: attachment; filename=""plan.txt""" & vbCrLf & vbCrLf & Convert.ToBase64String(Encoding.ASCII.GetBytes("the plan")) & vbCrLf &
            "--b1--" & vbCrLf)
        Dim reply, replyAll, forward As String()
        RunUI(
            Sub()
                Dim main = StartMain()
                LocalAccount(main)
                main.treFolders.SelectedNode = Node(main, "acc1", FOLDERRECEIVE)
                ReceiveNow(main)
                ' The original is removed after it is received, so that the server later holds
                ' only the three sent mails.
                MailServers.Clear()
                CloseNewMessage()

                ' Reply, reply all and forward each act on this selected original in the list.
                SelectMail(main, "打ち合わせ")
                main.tsbRe.PerformClick()
                Pump()
                Dim c = Compose()
                ' ctrl+Home puts the cursor before the quoted text, so the body starts with OK.
                TypeInBody(c, "key ctrl+Home", "type OK")
                reply = {c.txtAddress.Text, c.txtCC.Text, c.txtSubject.Text, c.txtMain.Text, CStr(c.lvwAttach.Items.Count)}
                c.tsbSend.PerformClick()
                Pump()

                main.全員に返信AToolStripMenuItem.PerformClick()
                Pump()
                c = Compose()
                replyAll = {c.txtAddress.Text, c.txtCC.Text, c.txtSubject.Text}
                c.tsbSend.PerformClick()
                Pump()

                main.tsbFW.PerformClick()
                Pump()
                c = Compose()
                forward = {c.txtAddress.Text, c.txtSubject.Text, c.txtMain.Text, String.Join(" ", c.lvwAttach.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))}
                c.txtAddress.Text = "test@localhost"
                c.tsbSend.PerformClick()
                Pump()

                ' Three files mean all three sends reached SMTP before they are received back.
                WaitFor(Function() MailServers.Mails().Length = 3)
                ReceiveNow(main)
            End Sub)
        Assert.Contains("<boss@example.com>", reply(0))
        Assert.Equal("", reply(1))
        Assert.Equal("Re:打ち合わせ", reply(2))
        Assert.StartsWith("OK", reply(3))
        Assert.Contains(">明日十時です", reply(3))
        Assert.Equal("0", reply(4))
        Assert.Contains("<boss@example.com>", replyAll(0))
        Assert.Contains("test@localhost", replyAll(1))
        Assert.Contains("team@example.com", replyAll(1))
        Assert.Equal("", forward(0))
        Assert.Equal("Fwd:打ち合わせ", forward(1))
        Assert.Contains(">明日十時です", forward(2))
        Assert.Equal("plan.txt(8B)", forward(3))
        ' 送った三通が送信フォルダに控えられ、受信し直すと受信フォルダに届く
        Assert.Equal(3, Index("acc1", FOLDERSEND).Length)
        ' Skip(1) drops the original's line, which is first in the index, leaving the three sent
        ' mails in send order.
        Dim back = Index("acc1", FOLDERRECEIVE).Skip(1).Select(Function(l) l.Split(","c)).ToArray()
        Assert.Equal({"Re:打ち合わせ", "Re:打ち合わせ", "Fwd:打ち合わせ"}, back.Select(Function(f) f(0).Trim()).ToArray())
        ' 返信は元のメールを References に持つ; 転送は添付を持つ
        Assert.Contains("<orig@example.com>", back(0)(11))
        Assert.Contains("plan.txt", back(2)(10))
        Assert.Empty(Boxes)
    End Sub

    <Fact>
    Public Sub DraftIsSavedToSaveFolder()
        App.Fresh()
        File.WriteAllText(Path.Combine(Root, "a1.txt"), "one")
        File.WriteAllText(Path.Combine(Root, "a2.txt"), "two")
        RunUI(
            Sub()
                Dim main = StartMain()
                Dim c = LocalCompose(main)
                c.txtAddress.Text = "someone@example.com"
                c.txtSubject.Text = "下書き"
                c.txtMain.Text = "途中まで"
                For Each a In {"a1.txt", "a2.txt"}
                    ' The dialog answer is set again for each file, because each click opens the
                    ' dialog once.
                    AnswerFileDialog(c.OpenFileDialogAttach, Path.Combine(Root, a))
                    c.btnAttach.PerformClick()
                    Pump()
                Next
                ' Saving a draft closes the window just as sending does.
                c.tsbSave.PerformClick()
                Pump()
                Assert.True(c.IsDisposed)
            End Sub)
        Dim saved = Index("acc1", FOLDERSAVE).Single()
        Assert.StartsWith("下書き,", saved)
        ' The draft file is read as Shift_JIS lines and joined with CRLF, so that MailOpen gets
        ' whole header and body text.
        Dim text As String = String.Join(vbCrLf, ReadSjis(Path.Combine("acc1", FOLDERSAVE, saved.Split(","c)(4))))
        Dim mo As New MailOpen(text, "", "")
        Assert.Equal("下書き", mo.subject.Trim())
        Assert.Contains("someone@example.com", mo.to1)
        ' Both attachments stand inside the multipart body: its one closing boundary comes last.
        Assert.Equal("a1.txt a2.txt", New DecodeMail2(mo, "").AttachNames.Trim())
        ' Splitting on the closing boundary gives one piece more than the number of times it
        ' occurs. For example, one occurrence gives 2 pieces, and 2 − 1 = 1.
        Assert.Equal(1, text.Split({"--" & mo.boundary & "--"}, StringSplitOptions.None).Length - 1)
        Assert.EndsWith("--" & mo.boundary & "--", text.TrimEnd())
        Assert.Empty(Boxes)
    End Sub

    <Fact>
    Public Sub HtmlMailWithLinkAndFontIsReceivedBackAndPreviewed()
        App.Fresh()
        MailServers.Clear()
        Dim preview As String = ""
        Dim font As String = ""
        RunUI(
            Sub()
                Dim main = StartMain()
                Dim c = LocalCompose(main)
                c.txtAddress.Text = "test@localhost"
                c.txtSubject.Text = "HTMLメール"
                ' tsbType switches the compose window to HTML mode, which its status label shows.
                c.tsbType.PerformClick()
                Assert.Equal("現在の作成モード:HTML", c.tslSending.Text)
                c.txtMain.Text = "案内"
                ' The tag window opens, and its buttons wrap the body's selection.
                c.tsbTag.PerformClick()
                Pump()
                Dim tags = Application.OpenForms.OfType(Of frmHTML).Single()
                ' The whole body, 案内, is selected, so the link wraps it. The later font tag wraps
                ' the link in turn.
                c.txtMain.SelectAll()
                ' The link dialog's handler is ready before btnL opens it.
                WhenShown(Of frmHTMLLink)(
                    Sub(f)
                        f.txtURL.Text = "http://example.jp/"
                        f.btnOK.PerformClick()
                    End Sub)
                tags.btnL.PerformClick()
                Pump()
                c.txtMain.SelectAll()
                WhenShown(Of frmHTMLFont)(
                    Sub(f)
                        ' The first font in the list is chosen, and its name is kept for the
                        ' assertion.
                        f.cmbFont.SelectedIndex = 0
                        font = CStr(f.cmbFont.SelectedItem)
                        f.btnOK.PerformClick()
                    End Sub)
                tags.btnF.PerformClick()
                Pump()
                ' Two more lines typed with Enter into the body.
                TypeInBody(c, "key ctrl+End", "key Return", "type two", "key Return", "type three")
                c.tsbSend.PerformClick()
                Pump()
                ReceiveNow(main)
                CloseNewMessage()
                main.treFolders.SelectedNode = Node(main, "acc1", FOLDERRECEIVE)
                Pump()
                SelectMail(main, "HTMLメール")
                ' The HTML warning is answered Yes before tsbHTML raises it.
                WhenShown(Of frmAlertHTML)(Sub(f) f.btnYes.PerformClick())
                main.tsbHTML.PerformClick()
                Pump()
                Dim web = CType(main.Controls.Find("webMain1", True).Single(), Microsoft.Web.WebView2.WinForms.WebView2)
                ' The preview text is read from the web view's first child control.
                preview = web.Controls(0).Text
            End Sub)
        ' The font tag wraps the link, and the first line break follows it.
        Assert.Contains("<FONT face=""" & font & """><A href=""http://example.jp/"">案内</A></FONT><BR>", preview)
        Assert.Equal(2, preview.Split({"<BR>"}, StringSplitOptions.None).Length - 1)
        Assert.Empty(Boxes)
    End Sub
End Class
