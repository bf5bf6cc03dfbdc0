' Accounts, address book, settings, print preview and page setup, text tools and help, each as a user runs it.
Public Class AccountSettingsAndToolsTests

    ''' <summary>The tree node at fullPath, selected as a click would.</summary>
    Private Shared Function SelectNode(main As frmMain, fullPath As String) As TreeNode
        ' Walks every node below the root depth first; if several nodes match, the last one
        ' visited wins, and if none matches, the selection is cleared to Nothing.
        Dim hit As TreeNode = Nothing
        Dim walk As Action(Of TreeNode) = Sub(n)
                                              ' FullPath joins node texts with the tree's
                                              ' separator, so callers pass paths such as
                                              ' "\acc1\受信", which start with the separator.
                                              If n.FullPath = fullPath Then hit = n
                                              For Each c As TreeNode In n.Nodes : walk(c) : Next
                                          End Sub
        ' Only the first top-level node is searched, so every path must lie under it.
        walk(main.treFolders.Nodes(0))
        main.treFolders.SelectedNode = hit
        ' The caller then sees the state after the selection change has been handled.
        Pump()
        Return hit
    End Function

    <Fact>
    Public Sub AccountCreatedWithReplyToThenRenamedThenDeleted()
        App.Fresh()
        RunUI(
            Sub()
                Dim main = StartMain()
                ' An empty account name is refused and the dialog stays open for the fix.
                Dim stayed As Boolean, listed As Object = Nothing
                ' Registered before frmAccountNew opens, so it answers the frmReplyto that btnAdd
                ' opens later.
                WhenShown(Of frmReplyto)(Sub(r)
                                             r.txtAddress.Text = "reply@localhost"
                                             r.btnOK.PerformClick()
                                         End Sub)
                WhenShown(Of frmAccountNew)(
                    Sub(f)
                        f.txtSMTP.Text = "127.0.0.1" : f.txtSMTPPort.Text = "25"
                        f.txtPOP.Text = "127.0.0.1" : f.txtPOPPort.Text = "110"
                        f.txtPOPUser.Text = "test" : f.txtSenderName.Text = "テスト" : f.txtFrom.Text = "test@localhost"
                        ' This first OK has no account name, which gives the one message box
                        ' asserted below.
                        f.btnOK.PerformClick()
                        stayed = f.Visible
                        ' Opens frmReplyto, which adds reply@localhost to the new account's list.
                        f.btnAdd.PerformClick()
                        f.txtAccount.Text = "acc1"
                        f.btnOK.PerformClick()
                    End Sub)
                main.新規アカウント作成AToolStripMenuItem.PerformClick()
                Pump()
                Assert.True(stayed)
                Assert.Equal({"アカウント名をを入力してください。"}, Boxes.ToArray())
                ' Assert.Contains on the file's lines needs one whole line equal to this string,
                ' trailing space included.
                Assert.Contains("ReplyToList:reply@localhost ", ReadSjis("acc1\account.txt"))

                ' Rename: folder, folders.txt, AutoReceiveAccounts and sort.txt follow.
                WriteSettings(ENVFILE, "AutoReceiveAccounts", "acc1/")
                ' The rule names acc1's folder under ROOTPATH, so the rename must rewrite the path
                ' inside the rule too.
                File.WriteAllText(Path.Combine(Root, "acc1", "sort.txt"),
                                  "<><件名>が<x><を含む>時 <移動><" & ROOTPATH & "\acc1\受信>" & vbCrLf, Encoding.GetEncoding("Shift_JIS"))
                ' No node is clicked: the new account is the selected one.
                WhenShown(Of frmAccountEdit)(Sub(f)
                                                 ' Captured before the delete, so it shows that the
                                                 ' edit dialog loaded the saved reply-to address.
                                                 listed = f.lstReplyTo.Items(0)
                                                 f.lstReplyTo.SelectedIndex = 0
                                                 f.btnDel.PerformClick()
                                                 f.txtAccount.Text = "acc2"
                                                 f.btnOK.PerformClick()
                                             End Sub)
                main.アカウント編集EToolStripMenuItem.PerformClick()
                Pump()
                Assert.Equal("reply@localhost", listed)
                ' The line is exactly "ReplyToList:", so after the delete the list holds no
                ' address.
                Assert.Contains("ReplyToList:", ReadSjis("acc2\account.txt"))
                Assert.True(Directory.Exists(Path.Combine(Root, "acc2", "受信")))
                Assert.False(Directory.Exists(Path.Combine(Root, "acc1")))
                Assert.Contains("\acc2\受信,0", ReadSjis("folders.txt"))
                Assert.DoesNotContain(ReadSjis("folders.txt"), Function(l) l.Contains("acc1"))
                Assert.Equal("acc2/", ReadSetting(ENVFILE, "AutoReceiveAccounts"))
                ' The rule keeps its text and only the account part of the folder path changes.
                Assert.Equal("<><件名>が<x><を含む>時 <移動><" & ROOTPATH & "\acc2\受信>", ReadSjis("acc2\sort.txt")(0))
                ' The window title carries the selected account's name.
                Assert.Equal("PuffMailer -acc2-", main.Text)

                ' Delete, after both confirmations.
                SelectNode(main, "\acc2")
                ' One Yes for each confirmation; the delete does not go ahead without them.
                Answers.Enqueue(DialogResult.Yes) : Answers.Enqueue(DialogResult.Yes)
                main.アカウント削除DToolStripMenuItem.PerformClick()
                Pump()
                Assert.False(Directory.Exists(Path.Combine(Root, "acc2")))
                Assert.DoesNotContain(ReadSjis("folders.txt"), Function(l) l.Contains("acc2"))
                ' acc2 was the only account, so the root is left with no children.
                Assert.Empty(main.treFolders.Nodes(0).Nodes)
            End Sub)
    End Sub

    ''' <summary>The open window of type T.</summary>
    Private Shared Function OpenForm(Of T As Form)() As T
        ' Last gives the most recently opened window of the type when several are open, and throws
        ' if none is open.
        Return Application.OpenForms.OfType(Of T)().Last()
    End Function

    ''' <summary>Renames a tree node as the user does: F2/menu starts the edit, typing, Enter.</summary>
    Private Shared Sub TypeLabel(tree As TreeView, node As TreeNode, text As String)
        ' The node must be selected first so that the edit applies to it.
        tree.SelectedNode = node
        node.BeginEdit()
        ' Waits for the edit box to be created as a child TextBox of the tree, which the next line
        ' needs.
        Pump(100)
        tree.Controls.OfType(Of TextBox)().First().Text = text
        ' False commits the edit rather than cancelling it, so the typed text becomes the label.
        node.EndEdit(False)
        Pump(100)
    End Sub

    <Fact>
    Public Sub AddressBookContactsAndGroupsSaveToBothFiles()
        App.Fresh()
        RunUI(
            Sub()
                Dim main = StartMain()
                NewAccount(main, "acc1")
                main.tsbAddress.PerformClick()
                Pump()
                Dim book = OpenForm(Of frmAddress)()
                Dim root = book.treGroup.Nodes(0)
                ' Opened with no contact and no group selected, 新規メール opens a mail with no address.
                Assert.Null(book.treGroup.SelectedNode)
                book.tsbNewmail.PerformClick()
                Pump()
                Assert.Equal("", OpenForm(Of frmNewMail)().txtAddress.Text)
                ' Groups: two new ones, one renamed, moved up and down, one deleted.
                book.treGroup.SelectedNode = root
                book.新規フォルダNToolStripMenuItem.PerformClick()
                book.treGroup.SelectedNode = root
                book.新規フォルダNToolStripMenuItem.PerformClick()
                ' TypeLabel leaves Work selected, so 上へ moves it to the top; the assertion shows
                ' that order.
                TypeLabel(book.treGroup, root.Nodes(1), "Work")
                book.上へUToolStripMenuItem.PerformClick()
                Assert.Equal({"Work", "新しいグループ(1)"}, root.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray())
                ' Down then up returns to the same order, Work first.
                book.下へDToolStripMenuItem.PerformClick()
                book.上へUToolStripMenuItem.PerformClick()
                ' The other group is deleted, leaving only Work.
                book.treGroup.SelectedNode = root.Nodes(1)
                book.フォルダ削除DToolStripMenuItem.PerformClick()
                Assert.Equal({"Work"}, root.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray())

                ' Contacts: two added, one edited, one deleted.
                book.treGroup.SelectedNode = root
                ' Each entry is "name,address"; the dialog's handler is registered again in each
                ' pass, before tsbAdd opens it.
                For Each c In {"Ann,ann@x.jp", "Bob,bob@x.jp"}
                    WhenShown(Of frmAddressEdit)(Sub(f)
                                                     f.txtName.Text = c.Split(","c)(0)
                                                     f.txtAddress.Text = c.Split(","c)(1)
                                                     f.btnOK.PerformClick()
                                                 End Sub)
                    book.tsbAdd.PerformClick()
                    Pump()
                Next
                ' A right-click on the tree's empty space leaves no group selected.
                GetType(Control).GetMethod("OnMouseDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(
                    book.treGroup, {New MouseEventArgs(MouseButtons.Right, 1, 5, book.treGroup.Height - 5, 0)})
                Assert.Null(book.treGroup.SelectedNode)
                ' Row 0 is Ann, who later gets the memo 友人 and the group Work in address.txt.
                book.dgvAddress.Rows(0).Selected = True
                WhenShown(Of frmAddressEdit)(Sub(f)
                                                 f.txtMemo.Text = "友人"
                                                 f.btnOK.PerformClick()
                                             End Sub)
                book.tsbEdit.PerformClick()
                Pump()
                ' Clearing first leaves only Bob's row selected, so only Bob is deleted.
                book.dgvAddress.ClearSelection()
                book.dgvAddress.Rows(1).Selected = True
                ' Answers the deletion prompt, whose text is the only message box asserted after
                ' the run.
                Answers.Enqueue(DialogResult.Yes)
                book.tsbDelete.PerformClick()
                Pump()
                Assert.Equal(1, book.dgvAddress.Rows.Count)

                ' Ann dragged onto Work.
                book.dgvAddress.Rows(0).Selected = True
                ' Aims at Work's row, 5 pixels in and halfway down; DragEventArgs take screen
                ' coordinates, so the point is converted.
                Dim b = root.Nodes(0).Bounds
                Dim pt = book.treGroup.PointToScreen(New Drawing.Point(b.X + 5, b.Y + b.Height \ 2))
                ' OnDragDrop is raised through reflection with Move as the effect, so no real drag
                ' takes place.
                GetType(Control).GetMethod("OnDragDrop", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(
                    book.treGroup, {New DragEventArgs(New DataObject("draging"), 0, pt.X, pt.Y, DragDropEffects.All, DragDropEffects.Move)})

                ' アドレス帳更新 writes both files; 新規メール addresses the selected contact.
                book.btnEditAddress.PerformClick()
                book.tsbNewmail.PerformClick()
                Pump()
                ' The selected contact is written as name<address> followed by a comma.
                Assert.Equal("Ann<ann@x.jp>,", OpenForm(Of frmNewMail)().txtAddress.Text)
            End Sub)
        Assert.Equal({"選択されたアドレスをアドレス帳から削除しますか？"}, Boxes.ToArray())
        ' After the edit and the drag, Ann's line holds name, address, memo and group; Bob's line
        ' is gone.
        Assert.Equal({"Ann,ann@x.jp,友人,Work"}, ReadSjis("address.txt").Where(Function(l) l <> "").ToArray())
        ' The group is saved as a path under the tree's root text.
        Assert.Equal({"全てのアドレス\Work"}, ReadSjis("addressf.txt").Where(Function(l) l <> "").ToArray())
    End Sub

    ''' <summary>A stored mail with its index line in the account's receive folder.</summary>
    Private Shared Sub PutMail(account As String, from As String, body As String)
        ' Writes into the receive folder that the account already has, so the account must exist
        ' first.
        Dim folder As String = Path.Combine(Root, account, FOLDERRECEIVE)
        ' The name ends in the folder's file count: with n files it is "20260101090000" & n &
        ' ".txt", and each call adds a file, so names do not repeat.
        Dim name As String = "20260101090000" & Directory.GetFiles(folder).Length & ".txt"
        ' The mail is plain ASCII with a header block, a blank line and the body.
        File.WriteAllText(Path.Combine(folder, name),
            "From: " & from & vbCrLf & "To: test@localhost" & vbCrLf & "Subject: hello" & vbCrLf &
            "Date: Thu, 01 Jan 2026 09:00:00 +0900" & vbCrLf & "Message-ID: <" & name & "@localhost>" & vbCrLf &
            "MIME-Version: 1.0" & vbCrLf & "Content-Type: text/plain; charset=us-ascii" & vbCrLf & vbCrLf & body & vbCrLf, Encoding.ASCII)
        ' The index line repeats subject, sender, recipient, date, file name and Message-ID in
        ' that order; the remaining fields are written as shown.
        File.AppendAllText(Path.Combine(folder, "index.txt"),
            "hello," & from & ",test@localhost,2026/01/01 09:00:00," & name & ",<" & name & "@localhost>,,,,1,," & vbCrLf, Encoding.UTF8)
    End Sub

    <Fact>
    Public Sub AddressesAddedFromMailAndTextArePickedForToCcBcc()
        App.Fresh()
        Dim picked As String() = Nothing
        RunUI(
            Sub()
                Dim main = StartMain()
                NewAccount(main, "acc1")
                PutMail("acc1", "Taro <taro@x.jp>", "mail hanako@x.jp please")
                ' Selecting the folder shows the stored mail, so the sender and text commands act
                ' on it.
                SelectNode(main, "\acc1\" & FOLDERRECEIVE)
                ' アドレス帳に追加 from the mail's sender, then from an address in the text.
                WhenShown(Of frmAddressEdit)(Sub(f) f.btnOK.PerformClick())
                main.アドレス帳に追加AToolStripMenuItem.PerformClick()
                Pump()
                main.txtMain1.SelectionStart = main.txtMain1.Text.IndexOf("nako")
                WhenShown(Of frmAddressEdit)(Sub(f)
                                                 f.txtName.Text = "Hanako"
                                                 f.btnOK.PerformClick()
                                             End Sub)
                main.tsmAddress.PerformClick()
                Pump()

                ' The recipients picker: Taro to To and Bcc, Hanako to Cc.
                main.新規メール作成NToolStripMenuItem.PerformClick()
                Pump()
                Dim compose = OpenForm(Of frmNewMail)()
                WhenShown(Of frmAddressSelect)(
                    Sub(f)
                        ' Row 0 is Taro and row 1 is Hanako; clearing the selection before each
                        ' pick keeps one contact per button.
                        f.dgvAddress.ClearSelection() : f.dgvAddress.Rows(0).Selected = True
                        f.btnAddAddress.PerformClick() : f.btnAddBcc.PerformClick()
                        f.dgvAddress.ClearSelection() : f.dgvAddress.Rows(1).Selected = True
                        f.btnAddCc.PerformClick()
                        f.btnOK.PerformClick()
                    End Sub)
                compose.btnAddress.PerformClick()
                Pump()
                ' Enter in the Cc box with both contacts matching opens frmAddressMini; Enter there picks the row.
                WhenShown(Of frmAddressMini)(
                    Sub(f)
                        f.dgvAddress.ClearSelection() : f.dgvAddress.Rows(0).Selected = True
                        Key(f.dgvAddress, Keys.Enter)
                    End Sub)
                ' The Enter answered in frmAddressMini picks row 0, Taro, who is appended after
                ' Hanako in the Cc box.
                Key(compose.txtCC, Keys.Enter)
                picked = {compose.txtAddress.Text, compose.txtCC.Text, compose.txtBCC.Text}
            End Sub)
        ' No message box appears on any of these paths.
        Assert.Empty(Boxes)
        Assert.Equal({"Taro,taro@x.jp,,", "Hanako,hanako@x.jp,,"}, ReadSjis("address.txt").Where(Function(l) l <> "").ToArray())
        Assert.Equal({"Taro<taro@x.jp>,", "Hanako<hanako@x.jp>,Taro<taro@x.jp>,", "Taro<taro@x.jp>,"}, picked)
    End Sub

    <Fact>
    Public Sub EnvAndViewSettingsAreSavedAndApplied()
        App.Fresh()
        ' This file in the program's temp folder must be gone after the close, because ClearTemp
        ' is set below.
        Dim tmpFile As String = Path.Combine(Path.GetTempPath(), "PuffMailer", "j2.tmp")
        Dim trash As String = Path.Combine(Root, "acc1", "Trash")
        RunUI(
            Sub()
                Dim main = StartMain()
                NewAccount(main, "acc1")
                File.WriteAllText(tmpFile, "x")
                ' An old mail with its index line in ごみ箱; only index.txt may be left in the
                ' renamed folder after the close.
                File.WriteAllText(Path.Combine(Root, "acc1", "ごみ箱", "old.txt"), "x")
                File.WriteAllText(Path.Combine(Root, "acc1", "ごみ箱", "index.txt"), "old,a,b,2026/01/01 09:00:00,old.txt,,,,,1,," & vbCrLf, Encoding.UTF8)
                ' Both rules point into ごみ箱, one into a subfolder, so the rename must rewrite both
                ' paths.
                Dim rules As String = "<><件名>が<spam><を含む>時 <移動><" & ROOTPATH & "\acc1\ごみ箱>" & vbCrLf &
                                      "<><件名>が<x><を含む>時 <移動><" & ROOTPATH & "\acc1\ごみ箱\x>" & vbCrLf
                File.WriteAllText(Path.Combine(Root, "acc1", "sort.txt"), rules, Encoding.GetEncoding("Shift_JIS"))

                ' 環境設定: timer, the accounts it receives, receive at start, password, clearing, charsets.
                WhenShown(Of frmSettingEnv)(
                    Sub(f)
                        f.txtTimer.Text = "5"
                        WhenShown(Of frmSettingSelectAccounts)(Sub(s)
                                                                   s.chkAccount.SetItemChecked(0, True)
                                                                   s.btnOK.PerformClick()
                                                               End Sub)
                        ' Checks acc1 in frmSettingSelectAccounts, which gives
                        ' "AutoReceiveAccounts:acc1/" in env.txt.
                        f.btnSelectAccount.PerformClick()
                        f.rdoR1.Checked = True : f.rdoAccount0.Checked = True
                        ' The LP line is checked against the Base64 of this UTF-8 password, the
                        ' form frmPass decodes.
                        f.txtPass.Text = "pw" : f.txtPass2.Text = "pw"
                        f.rdo1.Checked = True : f.rdoD1.Checked = True
                        f.cmbCode.Text = "UTF-8"
                        ' その他 takes the charset name from txtRCode.
                        f.cmbRCode.Text = "その他" : f.txtRCode.Text = "EUC-JP"
                        f.btnOK.PerformClick()
                    End Sub)
                main.環境設定EToolStripMenuItem.PerformClick()
                Pump()
                Assert.True(main.tmrReceive.Enabled)
                ' The names in memory are lower case, while env.txt keeps them as typed (see the
                ' lines checked after the run).
                Assert.Equal({"utf-8", "euc-jp"}, {DEFAULTCHARSET, DEFAULTRECEIVECODE})

                ' 画面設定: no preview, file name column, no toolbar, the trash folder renamed.
                WhenShown(Of frmSettingView)(
                    Sub(f)
                        f.rdoPreview0.Checked = True : f.rdoFile1.Checked = True : f.rdoQuick0.Checked = True
                        f.txtFolderTrash.Text = "Trash"
                        f.btnOK.PerformClick()
                    End Sub)
                main.ビュー選択VToolStripMenuItem.PerformClick()
                Pump()
                Assert.False(main.txtMain1.Visible)
                Assert.True(CType(main.Controls.Find("dgvMain", True)(0), DataGridView).Columns("clmFileName").Visible)
                Assert.False(main.ToolStrip1.Visible)
                ' The trash folder is renamed in place, after 受信, 送信 and 保存.
                Assert.Equal({"受信", "送信", "保存", "Trash"}, SelectNode(main, "\acc1").Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray())
                ' The lines are joined with vbCrLf and given the final line break again so they
                ' compare with the text written earlier.
                Assert.Equal(rules.Replace("\ごみ箱", "\Trash"), String.Join(vbCrLf, ReadSjis("acc1\sort.txt")) & vbCrLf)

                ' Leaving clears the temp folder and empties the (current account's) trash.
                SelectNode(main, "\acc1\受信")
                main.Close()
                Pump()
            End Sub)
        Assert.Empty(Boxes)
        Dim env = ReadSjis("env.txt")
        ' Each entry must equal one whole line of env.txt.
        For Each l In {"ReceiveTimer:5", "AutoReceiveAccounts:acc1/", "ReceiveLoad:2", "LP:cHc=", "ClearTemp:1", "ClearDust:1",
                       "DefaultCharset:UTF-8", "DefaultReceiveCharset:EUC-JP", "PreviewVisible:0", "ListFile:1", "QuickVisible:0", "FolderTrash:Trash"}
            Assert.Contains(l, env)
        Next
        Assert.Contains("\acc1\Trash,0", ReadSjis("folders.txt"))
        Assert.False(File.Exists(tmpFile))
        ' The trash keeps its index.txt while the mail file is removed.
        Assert.Equal({"index.txt"}, Directory.GetFiles(trash).Select(Function(f) Path.GetFileName(f)).ToArray())
    End Sub

    <Fact>
    Public Sub AccountReceiveSendAndSortSettingsAreSavedAndApplied()
        App.Fresh()
        RunUI(
            Sub()
                Dim main = StartMain()
                NewAccount(main, "acc1")
                PutMail("acc1", "Taro <taro@x.jp>", "line1")
                SelectNode(main, "\acc1\受信")

                ' 受信設定: delete after receiving, read mails in blue, timeout.
                WhenShown(Of frmSettingReceive)(Sub(f)
                                                    ' The colour is given as R, G and B, stored as
                                                    ' "0-0-255".
                                                    f.rdo1.Checked = True
                                                    f.txtR2.Text = "0" : f.txtG2.Text = "0" : f.txtB2.Text = "255"
                                                    f.txtTimeout.Text = "30"
                                                    f.btnOK.PerformClick()
                                                End Sub)
                main.受信設定RToolStripMenuItem.PerformClick()
                Pump()
                ' Leaving and reselecting the folder rebuilds the list, so the new colour applies.
                SelectNode(main, "\acc1\保存")
                SelectNode(main, "\acc1\受信")
                Dim grid = CType(main.Controls.Find("dgvMain", True)(0), DataGridView)
                Assert.Equal(Drawing.Color.FromArgb(0, 0, 255).ToArgb(), grid.Rows(0).Cells(0).Style.ForeColor.ToArgb())

                ' 送信設定: reply subject, a prefix built in frmSendRe, a signature above the quote.
                WhenShown(Of frmSettingSend)(
                    Sub(f)
                        f.txtReSub.Text = "RE:"
                        WhenShown(Of frmSendRe)(Sub(r)
                                                    ' The prefix is cleared first, so the two buttons
                                                    ' leave exactly "<送信者名><件名>".
                                                    r.txtPrefix.Text = ""
                                                    r.btnSenderName.PerformClick()
                                                    r.btnSubject.PerformClick()
                                                    r.btnOK.PerformClick()
                                                End Sub)
                        f.btnRe.PerformClick()
                        f.txtSignature.Text = "署名"
                        f.rdoS1.Checked = True
                        f.btnOK.PerformClick()
                    End Sub)
                main.送信設定SToolStripMenuItem.PerformClick()
                Pump()
                main.tsbRe.PerformClick()
                Pump()
                Dim reply = OpenForm(Of frmNewMail)()
                Assert.Equal("RE:hello", reply.txtSubject.Text)
                ' With the signature above the quote, the reply opens with two blank lines, the
                ' signature, one blank line, the prefix (sender then subject, with nothing between
                ' them) and the quoted body.
                Assert.StartsWith(vbCrLf & vbCrLf & "署名" & vbCrLf & vbCrLf & "Taro <taro@x.jp>hello" & vbCrLf & ">line1", reply.txtMain.Text)

                ' 振り分け: a rule moving mails with "hello" in the subject to 保存.
                main.振り分けHToolStripMenuItem.PerformClick()
                Pump()
                Dim sort = OpenForm(Of frmSort)()
                sort.cmbSelect.SelectedItem = "件名" : sort.txtWo.Text = "hello" : sort.cmbFukumu.SelectedItem = "を含む"
                sort.cmbSyori.SelectedItem = "移動"
                ' Root, then acc1, then its third child, 保存.
                sort.treFolders.SelectedNode = sort.treFolders.Nodes(0).Nodes(0).Nodes(2)
                sort.btmAdd.PerformClick()
                sort.btnOK.PerformClick()
                Pump()
            End Sub)
        Assert.Empty(Boxes)
        Dim recv = ReadSjis("acc1\receive.txt")
        ' Sort:1 shows that sorting was turned on once a rule existed.
        For Each l In {"DelAfterPOP:1", "OldMailColor:0-0-255", "Timeout:30", "Sort:1"}
            Assert.Contains(l, recv)
        Next
        Assert.Contains("ReturnPrefix:<送信者名><件名>", ReadSjis("acc1\send.txt"))
        Assert.Equal("署名", ReadSjis("acc1\signature.txt")(0))
        Assert.Equal("<><件名>が<hello><を含む>時 <移動><" & ROOTPATH & "\acc1\保存>", ReadSjis("acc1\sort.txt")(0))
    End Sub

    ''' <summary>All controls of a window, nested ones too.</summary>
    Private Shared Function AllControls(c As Control) As IEnumerable(Of Control)
        ' Each control is followed by all its descendants, depth first.
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(AllControls(x)))
    End Function

    <Fact>
    Public Sub PageSetupReachesPrintPreviewPages()
        App.Fresh()
        Dim pages As New List(Of Boolean)
        Try
            RunUI(
                Sub()
                    Dim main = StartMain()
                    NewAccount(main, "acc1")
                    ' 200 body lines are enough that printing needs more than one page.
                    PutMail("acc1", "Taro <taro@x.jp>", String.Join(vbCrLf, Enumerable.Range(1, 200).Select(Function(i) "line " & i)))
                    SelectNode(main, "\acc1\受信")
                    ' ページ設定: landscape.
                    Dim setup = GetType(CommonDialog).GetNestedType("DialogForm", Reflection.BindingFlags.NonPublic)
                    GetType(App).GetMethod("WhenShown").MakeGenericMethod(setup).Invoke(Nothing, {New Action(Of Form)(
                        Sub(f)
                            ' The button text includes the & mnemonic marker.
                            AllControls(f).OfType(Of RadioButton).Single(Function(r) r.Text = "L&andscape").Checked = True
                            AllControls(f).OfType(Of Button).Single(Function(b) b.Text = "OK").PerformClick()
                        End Sub)})
                    main.ページ設定SToolStripMenuItem.PerformClick()
                    Pump()
                    ' 印刷プレビュー renders every page of the mail, then is closed.
                    AddHandler main.PrintDocument1.PrintPage, Sub(o, e) pages.Add(e.PageSettings.Landscape)
                    WhenShown(Of PrintPreviewDialog)(Sub(f)
                                                         ' Waits at most ten seconds for the first page, then
                                                         ' closes the preview.
                                                         Dim until = Now.AddSeconds(10)
                                                         Do While pages.Count = 0 AndAlso Now < until
                                                             Pump(50)
                                                         Loop
                                                         f.Close()
                                                     End Sub)
                    main.印刷プレビューVToolStripMenuItem.PerformClick()
                    Pump()
                End Sub)
        Finally
            ' Resetting in Finally keeps later tests in portrait even when an assertion inside
            ' fails.
            PAGESETTING.Landscape = False
        End Try
        Assert.Empty(Boxes)
        ' The count is the failure message, so a failed run shows how many pages were printed.
        Assert.True(pages.Count > 1, pages.Count.ToString)
        Assert.All(pages, Sub(l) Assert.True(l))
    End Sub

    Private Shared Sub Key(c As Control, k As Keys)
        ' The protected OnKeyDown is called through reflection, so KeyDown handlers run without
        ' focus or a real keyboard.
        GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {New KeyEventArgs(k)})
        Pump()
    End Sub

    <Fact>
    Public Sub TextToolsFindEditAndOpenUrl()
        App.Fresh()
        Dim url As String = Nothing
        RunUI(
            Sub()
                Dim main = StartMain()
                NewAccount(main, "acc1")
                PutMail("acc1", "Taro <taro@x.jp>", "Find me, then find again" & vbCrLf & "see http://example.com/a?b=1 now" & vbCrLf & "and https://example.org/s later")
                SelectNode(main, "\acc1\受信")
                Dim txt = main.txtMain1
                ' A right-click on the URL opens cmnText with ブラウザで開く (the real mouse); frmAlertB
                ' shows the URL, Yes hands it to the shell.
                Dim p = txt.PointToScreen(txt.GetPositionFromCharIndex(txt.Text.IndexOf("example")))
                ' A real right-click is used, with the pointer moved 2 and 4 pixels into the first
                ' letter of the URL.
                Xdo("mousemove " & p.X + 2 & " " & p.Y + 4, "click 3")
                WaitFor(Function() main.cmnText.Visible, 5)
                Assert.True(main.tsmURL.Available)
                WhenShown(Of frmAlertB)(Sub(f)
                                            url = f.txtURL.Text
                                            f.btnYes.PerformClick()
                                        End Sub)
                ' The point lies on the ブラウザで開く item, 20 pixels in and halfway down.
                Dim item = main.cmnText.PointToScreen(New Drawing.Point(main.tsmURL.Bounds.X + 20, main.tsmURL.Bounds.Y + main.tsmURL.Height \ 2))
                Xdo("mousemove " & item.X & " " & item.Y, "click 1")
                Pump()
                ' An https link after an http one opens from its own start.
                p = txt.PointToScreen(txt.GetPositionFromCharIndex(txt.Text.IndexOf("example.org")))
                Xdo("mousemove " & p.X + 2 & " " & p.Y + 4, "click 3")
                WaitFor(Function() main.cmnText.Visible, 5)
                WhenShown(Of frmAlertB)(Sub(f) f.btnYes.PerformClick())
                item = main.cmnText.PointToScreen(New Drawing.Point(main.tsmURL.Bounds.X + 20, main.tsmURL.Bounds.Y + main.tsmURL.Height \ 2))
                Xdo("mousemove " & item.X & " " & item.Y, "click 1")
                Pump()
                ' 文字列検索 (frmFind2): the first hit, then the next one; Ctrl+F opens it too.
                main.文字列検索FToolStripMenuItem.PerformClick()
                Pump()
                Dim find = OpenForm(Of frmFind2)()
                find.txtFind.Text = "find"
                find.btnFind.PerformClick()
                ' The search ignores case: "find" first matches "Find" at 0, length 4.
                Assert.Equal({0, 4}, {txt.SelectionStart, txt.SelectionLength})
                find.btnFind.PerformClick()
                ' The next hit is the second "find": "Find me, then " is 14 characters long.
                Assert.Equal(14, txt.SelectionStart)
                Key(txt, Keys.Control Or Keys.F)
                ' Ctrl+F opens a second frmFind2 instead of reusing the open one.
                Assert.Equal(2, Application.OpenForms.OfType(Of frmFind2).Count)

                ' コピー, 削除, 貼り付け, 切り取り on the text.
                txt.Select(0, 5)
                main.コピーCToolStripMenuItem.PerformClick()
                main.削除DToolStripMenuItem2.PerformClick()
                Assert.StartsWith("me,", txt.Text)
                main.貼り付けPToolStripMenuItem.PerformClick()
                Assert.StartsWith("Find me,", txt.Text)
                txt.Select(0, 5)
                main.切り取りTToolStripMenuItem.PerformClick()
                Assert.StartsWith("me,", txt.Text)
                Assert.Equal("Find ", Clipboard.GetText())

                ' The compose window (a reply): a right-click on the quoted URL opens its cmnText with
                ' ブラウザで開く.
                main.返信RToolStripMenuItem.PerformClick()
                Pump()
                Dim compose = OpenForm(Of frmNewMail)()
                p = compose.txtMain.PointToScreen(compose.txtMain.GetPositionFromCharIndex(compose.txtMain.Text.IndexOf("example")))
                Xdo("mousemove " & p.X + 2 & " " & p.Y + 4, "click 3")
                WaitFor(Function() compose.cmnText.Visible, 5)
                Assert.True(compose.tsmURL.Available)
                compose.cmnText.Close()
                ' Its find (frmFind) by Ctrl+F.
                compose.txtMain.Text = "abc abc"
                Key(compose.txtMain, Keys.Control Or Keys.F)
                Dim find2 = OpenForm(Of frmFind)()
                find2.txtFind.Text = "abc"
                find2.btnFind.PerformClick()
                find2.btnFind.PerformClick()
                Assert.Equal({4, 3}, {compose.txtMain.SelectionStart, compose.txtMain.SelectionLength})
            End Sub)
        Assert.Empty(Boxes)
        ' The URL ends at the space, so " now" is not part of it.
        Assert.Equal("http://example.com/a?b=1", url)
        ' Both URLs contain "://", so ShellProcess.Start hands them to xdg-open unchanged.
        Assert.Equal({url, "https://example.org/s"}, Shelled(2))
    End Sub

    <Fact>
    Public Sub HelpHandsHelpFileToShell()
        App.Fresh()
        RunUI(
            Sub()
                Dim main = StartMain()
                main.ヘルプの表示VToolStripMenuItem.PerformClick()
                Pump()
            End Sub)
        Assert.Empty(Boxes)
        ' ShellProcess.Start turns the path's backslashes into "/", so the help file reaches the
        ' shell as Root & "/help.chm".
        Assert.Equal({Root & "/help.chm"}, Shelled())
    End Sub
End Class
