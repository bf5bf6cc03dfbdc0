' Jobs that failed under Mono (grid rows with more values than columns, the body transfer
' encoding of a sent mail, body search by the file's stored name).

Public Class MonoDifferenceTests

    ''' <summary>A received-style mail file (7-bit ISO-2022-JP) and its index line in the account's receive folder.</summary>
    Private Shared Sub PutMail(account As String, subject As String, body As String)
        Dim folder As String = Path.Combine(Root, account, FOLDERRECEIVE)
        ' The count of files already in the folder is appended to the second-resolution timestamp,
        ' so mails put within the same second still get different names. Each call adds a file, so
        ' the count grows from one call to the next.
        Dim name As String = Now.ToString("yyyyMMddHHmmss") & Directory.GetFiles(folder).Length & ".txt"
        ' The same JIS encoding produces both the subject's base64 encoded word and the bytes of
        ' the whole file, so headers and body are stored 7-bit, as a received mail would be.
        Dim jis As Encoding = Encoding.GetEncoding("ISO-2022-JP")
        Dim mail As String = "From: sender@localhost" & vbCrLf & "To: test@localhost" & vbCrLf &
            "Subject: =?ISO-2022-JP?B?" & Convert.ToBase64String(jis.GetBytes(subject)) & "?=" & vbCrLf &
            "Date: Mon, 15 Dec 2025 10:00:00 +0900" & vbCrLf & "Message-ID: <" & name & "@localhost>" & vbCrLf &
            "MIME-Version: 1.0" & vbCrLf & "Content-Type: text/plain; charset=ISO-2022-JP" & vbCrLf &
            "Content-Transfer-Encoding: 7bit" & vbCrLf & vbCrLf & body & vbCrLf
        File.WriteAllBytes(Path.Combine(folder, name), jis.GetBytes(mail))
        ' The index line is appended in UTF-8 even though the mail file itself is JIS. Its fields
        ' begin with subject, sender, recipient, date, file name and Message-ID, and the
        ' Message-ID matches the one in the header above.
        File.AppendAllText(Path.Combine(folder, "index.txt"),
            subject & ",sender@localhost,test@localhost,2025/12/15 10:00:00," & name & ",<" & name & "@localhost>,,,,1,," & vbCrLf, Encoding.UTF8)
    End Sub

    ''' <summary>
    ''' The lookup runs from the tree's first root node to the account node and then to its child
    ''' with that text. Single throws when either node is missing or duplicated, which fails the
    ''' test at once.
    ''' </summary>
    Private Shared Function Folder(main As frmMain, account As String, name As String) As TreeNode
        Return main.treFolders.Nodes(0).Nodes.Cast(Of TreeNode).Single(Function(n) n.Text = account).Nodes.Cast(Of TreeNode).Single(Function(n) n.Text = name)
    End Function

    ''' <summary>The mail list of the main or search window (the designer keeps it private).</summary>
    Private Shared Function Grid(f As Form) As DataGridView
        ' Find is recursive (True), so the grid is found even inside nested containers. Single
        ' requires exactly one match.
        Return CType(f.Controls.Find("dgvMain", True).Single(), DataGridView)
    End Function

    <Fact>
    Public Sub MovedAndDeletedMailsLeaveBothListsReadable()
        App.Fresh()
        RunUI(
            Sub()
                Dim main = StartMain()
                NewAccount(main, "acc1")
                PutMail("acc1", "件名1", "本文1")
                PutMail("acc1", "件名2", "本文2")
                PutMail("acc1", "件名3", "本文3")
                Dim inbox = Folder(main, "acc1", FOLDERRECEIVE)
                Dim trash = Folder(main, "acc1", FOLDERTRASH)
                main.treFolders.SelectedNode = inbox
                Pump()
                ' 削除 moves two mails to the trash; each index line is then written with a trailing comma.
                Grid(main).ClearSelection()
                ' Rows 0 and 1 are selected together so that 削除 handles two mails in one call. The
                ' inbox check below shows that these are the first two mails put.
                Grid(main).Rows(0).Selected = True
                Grid(main).Rows(1).Selected = True
                main.削除DToolStripMenuItem.PerformClick()
                Pump()
                main.treFolders.SelectedNode = trash
                Pump()
                ' Both moved mails are listed, so the trash index written by the move can be read
                ' back.
                Assert.Equal(2, Grid(main).RowCount)
                ' 完全に削除 of one of them rewrites the trash index.
                Grid(main).ClearSelection()
                Grid(main).Rows(0).Selected = True
                ' The queued Yes answers the confirmation box for 完全に削除. Its text is recorded in
                ' Boxes and checked after RunUI.
                Answers.Enqueue(DialogResult.Yes)
                main.完全に削除CToolStripMenuItem.PerformClick()
                Pump()
                main.treFolders.SelectedNode = inbox
                Pump()
                ' Only the third mail is left in the inbox, so the inbox index rewritten by the
                ' move still reads as one row per mail.
                Assert.Equal({"件名3"}, Grid(main).Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("clmSubject").Value)))
                main.treFolders.SelectedNode = trash
                Pump()
                ' Permanently deleting one of the two trash mails leaves exactly one row.
                Assert.Equal(1, Grid(main).RowCount)
            End Sub)
        Assert.Equal({"メールを完全に削除しますか？"}, Boxes)
    End Sub

    <Fact>
    Public Sub AddressCompletionInComposeFindsContact()
        App.Fresh()
        ' The address book is written in Shift_JIS as name, address, group and a last field with a
        ' trailing space. Completion of "yam" must find this line.
        File.WriteAllText(Path.Combine(Root, "address.txt"), "山田太郎,yamada@example.jp,営業,Work " & vbCrLf, Encoding.GetEncoding("Shift_JIS"))
        Dim completed As String = Nothing
        RunUI(
            Sub()
                Dim main = StartMain()
                NewAccount(main, "acc1")
                main.treFolders.SelectedNode = Folder(main, "acc1", FOLDERRECEIVE)
                Pump()
                main.新規メール作成NToolStripMenuItem.PerformClick()
                Pump()
                Dim compose = Application.OpenForms.OfType(Of frmNewMail).Single()
                compose.txtAddress.Text = "yam"
                ' Enter in the address box, as the user presses it.
                GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
                    Invoke(compose.txtAddress, {New KeyEventArgs(Keys.Enter)})
                ' The text is read right after the simulated Enter, before the window closes.
                completed = compose.txtAddress.Text
                ' No answers the save prompt raised on closing the compose window, so no draft is
                ' kept. The prompt's text is asserted below.
                Answers.Enqueue(DialogResult.No)
                compose.Close()
                Pump()
            End Sub)
        ' Completion replaces the typed prefix with "name<address>" followed by a comma, ready for
        ' the next address.
        Assert.Equal("山田太郎<yamada@example.jp>,", completed)
        Assert.Equal({"作成中のメールを保存しますか？"}, Boxes)
    End Sub

    <Fact>
    Public Sub MailSentWithJapaneseSubjectArrivesWithIt()
        App.Fresh()
        ' Binding port 0 lets the system choose a free port. The listener is stopped at once so
        ' the SMTP server can bind that port.
        Dim l As New System.Net.Sockets.TcpListener(System.Net.IPAddress.Loopback, 0)
        l.Start()
        Dim port As Integer = CType(l.LocalEndpoint, System.Net.IPEndPoint).Port
        l.Stop()
        ' The Maildir path includes the port, so each run gets its own folder.
        Dim maildir As String = Path.Combine(Path.GetTempPath(), "monomail-" & port)
        ' aiosmtpd's Mailbox handler stores each accepted message in the Maildir given as its
        ' argument.
        Dim smtpd As System.Diagnostics.Process = System.Diagnostics.Process.Start(New System.Diagnostics.ProcessStartInfo("/usr/bin/python3",
            "-m aiosmtpd -n -l 127.0.0.1:" & port & " -c aiosmtpd.handlers.Mailbox " & maildir) With {.UseShellExecute = False})
        Try
            ' The test polls until a TCP connect succeeds, so the mail is not sent before the
            ' server listens.
            App.WaitFor(Function()
                            Try
                                Using c As New System.Net.Sockets.TcpClient("127.0.0.1", port)
                                End Using
                                Return True
                            Catch
                                Return False
                            End Try
                        End Function)
            RunUI(
                Sub()
                    Dim main = StartMain()
                    ' The account's SMTP port is pointed at the local server.
                    NewAccount(main, "acc1", smtpPort:=port.ToString)
                    main.treFolders.SelectedNode = Folder(main, "acc1", FOLDERRECEIVE)
                    Pump()
                    main.新規メール作成NToolStripMenuItem.PerformClick()
                    Pump()
                    Dim compose = Application.OpenForms.OfType(Of frmNewMail).Single()
                    compose.txtAddress.Text = "test@localhost"
                    compose.txtSubject.Text = "日本語の件名"
                    compose.txtMain.Text = "日本語の本文です。" & vbCrLf & "二行目"
                    ' The body in ISO-2022-JP, which Mono's SmtpClient sends as quoted-printable.
                    compose.cmbCode_b.SelectedItem = "ISO-2022-JP"
                    compose.tsbSend.PerformClick()
                    Pump()
                End Sub)
            ' No message boxes appeared, so sending raised no error dialog.
            Assert.Empty(Boxes)
            ' Delivery finishes when the Maildir's new subfolder holds a file.
            App.WaitFor(Function() Directory.Exists(Path.Combine(maildir, "new")) AndAlso Directory.GetFiles(Path.Combine(maildir, "new")).Length > 0)
            ' The Maildir keeps LF line ends; POP3 hands the lines over with CRLF, as the program reads them.
            Dim received As String = String.Join(vbCrLf, File.ReadAllLines(Directory.GetFiles(Path.Combine(maildir, "new")).Single(), Encoding.GetEncoding("ISO-8859-1"))) & vbCrLf
            ' Decoded as the program decodes a received mail for its list and preview.
            Dim mo As New MailOpen(received, "", "")
            ' Send2 writes the encoded subject with a trailing space ("?= "), which comes back with it.
            Assert.Equal("日本語の件名 ", mo.subject)
            ' Trailing line ends added on the way are trimmed before the decoded body is compared.
            Assert.Equal("日本語の本文です。" & vbCrLf & "二行目", New DecodeMail2(mo, "").MailBody.TrimEnd())
        Finally
            ' Finally stops the server and removes its Maildir even when an assertion failed.
            smtpd.Kill()
            smtpd.WaitForExit()
            If Directory.Exists(maildir) Then Directory.Delete(maildir, True)
        End Try
    End Sub

    <Fact>
    Public Sub BodySearchFindsWordInMailBody()
        App.Fresh()
        ' The subjects listed in the search result window are collected here, so they can be
        ' asserted after RunUI returns.
        Dim found As New List(Of String)
        RunUI(
            Sub()
                Dim main = StartMain()
                NewAccount(main, "acc1")
                PutMail("acc1", "予定", "明日の会議は十時からです。")
                PutMail("acc1", "連絡", "特にありません。")
                main.treFolders.SelectedNode = Folder(main, "acc1", FOLDERRECEIVE)
                Pump()
                ' WhenShown handlers must be registered before tsbSearch is clicked, because the
                ' search window opens during that click.
                WhenShown(Of frmSearch)(
                    Sub(f)
                        f.txtSearch.Text = "会議"
                        ' With subject search off, a match can only come from the body.
                        f.chkSubject.Checked = False
                        f.chkMain.Checked = True
                        f.btnSearch.PerformClick()
                    End Sub)
                WhenShown(Of frmSearch2)(
                    Sub(f)
                        ' The rows are read before Close, while the result grid still exists.
                        found.AddRange(Grid(f).Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("clmSubject").Value)))
                        f.Close()
                    End Sub)
                main.tsbSearch.PerformClick()
                Pump()
            End Sub)
        ' Only the mail whose body contains 会議 is listed. The other mail's body lacks it, and
        ' neither subject contains it.
        Assert.Equal({"予定"}, found)
        Assert.Empty(Boxes)
    End Sub
End Class
