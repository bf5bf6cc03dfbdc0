' Plain slips that gave a wrong result on good input. Each test goes through the
' program's own window, menu or receive path and fails without its mend.

<Collection("mail")>
Public Class PlainSlipTests

    ''' <summary>
    ''' Receive jobs (4): sort rules from sort.txt applied while receiving from a local dovecot.
    ''' A rule joined with &lt;かつ&gt; fires only when every condition holds (item 1), and
    ''' 添付ファイル を含まない matches a mail without such an attachment (item 2).
    ''' </summary>
    <Fact>
    Public Sub SortRulesOnReceiveJoinWithAndAndMatchAttachmentNotContaining()
        App.Fresh()
        Dim plain As String = "From: a@x" & vbCrLf & "To: test@localhost" & vbCrLf & "Subject: hello" & vbCrLf &
            "Message-ID: <m1@x>" & vbCrLf & "Content-Type: text/plain; charset=us-ascii" & vbCrLf & vbCrLf & "no marks here" & vbCrLf
        Dim zipped As String = "From: a@x" & vbCrLf & "To: test@localhost" & vbCrLf & "Subject: zzz report" & vbCrLf &
            "Message-ID: <m2@x>" & vbCrLf & "MIME-Version: 1.0" & vbCrLf & "Content-Type: multipart/mixed; boundary=""BB""" & vbCrLf & vbCrLf &
            "--BB" & vbCrLf & "Content-Type: text/plain; charset=us-ascii" & vbCrLf & vbCrLf & "see attached" & vbCrLf &
            "--BB" & vbCrLf & "Content-Type: application/zip; name=""data.zip""" & vbCrLf & "Content-Transfer-Encoding: base64" & vbCrLf &
            "Content-Disposition: attachment; filename=""data.zip""" & vbCrLf & vbCrLf & "UEsFBgAAAAAAAAAAAAAAAAAAAAAAAA==" & vbCrLf & "--BB--" & vbCrLf
        MailServers.Clear()
        MailServers.Put(plain)
        MailServers.Put(zipped)
        RunUI(
            Sub()
                Dim main = StartMain()
                NewAccount(main, "acc1", popPort:="1110")
                File.WriteAllLines(Path.Combine(Root, "acc1", "sort.txt"), {
                    "<><件名>が<zzz><を含む>時<かつ><><差出人>が<a@x><を含む>時 <文字色変更><255-0-0>",
                    "<><添付ファイル>が<.zip><を含まない>時 <背景色変更><0-0-255>"}, Encoding.GetEncoding("Shift_JIS"))
                main.treFolders.SelectedNode = AccountNode(main, "acc1").Nodes(0)
                main.tsbReceive.PerformClick()
                WaitFor(Function() File.Exists(IndexPath()) AndAlso File.ReadAllLines(IndexPath()).Count(Function(l) l <> "") = 2)
                WaitFor(Function() RECEIVINGSTATUS = 0)
            End Sub)
        Dim rows = File.ReadAllLines(IndexPath(), Encoding.UTF8).Where(Function(l) l <> "").Select(Function(l) l.Split(","c)).ToList()
        Dim hello = rows.Single(Function(r) r(0).Trim() = "hello")
        Dim report = rows.Single(Function(r) r(0).Trim() = "zzz report")
        Assert.Equal("", hello(7))              ' subject lacks zzz: the AND rule must not colour it
        Assert.Equal("255-0-0", report(7))
        Assert.Equal("0-0-255", hello(8))       ' no .zip attached
        Assert.Equal("", report(8))
    End Sub

    ''' <summary>
    ''' Preview job (8): with SelectTopRow "none", closing the search window reloads the list
    ''' (ReadIndex with -1), which selects the last row and previews it in a short list (item 3).
    ''' </summary>
    <Fact>
    Public Sub ListReloadAfterSearchPreviewsLastRow()
        App.Fresh()
        SetEnv("SelectTopRow", "2")
        RunUI(
            Sub()
                Dim main = StartMain()
                NewAccount(main, "acc1")
                File.WriteAllText(Path.Combine(Root, "acc1", FOLDERRECEIVE, "m1.txt"),
                    "From: a@x" & vbCrLf & "To: test@localhost" & vbCrLf & "Subject: hello" & vbCrLf & "Message-ID: <m1@x>" & vbCrLf &
                    "Content-Type: text/plain; charset=us-ascii" & vbCrLf & vbCrLf & "preview body text" & vbCrLf)
                File.WriteAllText(IndexPath(), "hello,a@x,test@localhost,2024/01/01 10:00:00,m1.txt,<m1@x>,u1,,,1,," & vbCrLf, Encoding.UTF8)
                main.treFolders.SelectedNode = AccountNode(main, "acc1").Nodes(0)
                Pump()
                Assert.Equal("", main.txtMain1.Text)
                WhenShown(Of frmSearch)(Sub(f) f.Close())
                main.tsbSearch.PerformClick()
                Pump()
                Assert.Contains("preview body text", main.txtMain1.Text)
            End Sub)
    End Sub

    ''' <summary>
    ''' Accounts job (3): アカウント削除 with a subfolder selected removes the account's node, so
    ''' folders.txt no longer lists it (item 6).
    ''' </summary>
    <Fact>
    Public Sub DeleteAccountFromSubfolderRemovesAccountNode()
        App.Fresh()
        RunUI(
            Sub()
                Dim main = StartMain()
                NewAccount(main, "acc1")
                NewAccount(main, "acc2")
                main.treFolders.SelectedNode = AccountNode(main, "acc1").Nodes(0)
                Answers.Enqueue(DialogResult.Yes)
                Answers.Enqueue(DialogResult.Yes)
                main.アカウント削除DToolStripMenuItem.PerformClick()
                Pump()
                Assert.DoesNotContain(main.treFolders.Nodes(0).Nodes.Cast(Of TreeNode), Function(n) n.Text = "acc1")
            End Sub)
        Assert.False(Directory.Exists(Path.Combine(Root, "acc1")))
        Dim folders = ReadSjis("folders.txt")
        Assert.DoesNotContain(folders, Function(l) l.StartsWith("\acc1"))
        Assert.Contains(folders, Function(l) l.StartsWith("\acc2,"))
    End Sub

    ''' <summary>
    ''' Attachments job (13), compose window: 開く on an attachment added from disk to a new mail
    ''' hands that file to the shell (item 5).
    ''' </summary>
    <Fact>
    Public Sub NewMailOpensAttachmentAddedFromDisk()
        App.Fresh()
        Dim att = AttachFile("att1.txt")
        RunUI(
            Sub()
                Dim nm = NewMailWithAttachment(att)
                WhenShown(Of frmAlertAttach)(Sub(f) f.btnYes.PerformClick())
                nm.開くOToolStripMenuItem.PerformClick()
                Assert.Equal({att}, Shelled())
            End Sub)
        Assert.Empty(Boxes)
    End Sub

    ''' <summary>
    ''' Attachments job (13), compose window: エンコードを指定して開く and 保存 on an attachment
    ''' added from disk use that file, not the item's Tag "X" (item 4).
    ''' </summary>
    <Fact>
    Public Sub NewMailOpensWithEncodingAndSavesAttachmentAddedFromDisk()
        App.Fresh()
        Dim att = AttachFile("att2.txt")
        Dim target = att & ".saved"
        File.Delete(target)
        RunUI(
            Sub()
                Dim nm = NewMailWithAttachment(att)
                WhenShown(Of frmEncodingA)(Sub(f) f.btnOpen.PerformClick())
                WhenShown(Of frmAlertAttach)(Sub(f) f.btnYes.PerformClick())
                nm.エンコードを指定して開くEToolStripMenuItem.PerformClick()
                Assert.Equal({att}, Shelled())
                AnswerFileDialog(nm.SaveFileDialogAttach, target)
                nm.保存SToolStripMenuItem.PerformClick()
            End Sub)
        Assert.Empty(Boxes)
        Assert.Equal(File.ReadAllText(att), File.ReadAllText(target))
    End Sub

    ''' <summary>
    ''' Text tools job (24), compose window: the URL menu opens the address as edited in frmAlertB
    ''' (item 7).
    ''' </summary>
    <Fact>
    Public Sub NewMailUrlMenuOpensEditedUrl()
        App.Fresh()
        Dim edited = "http://example.invalid/new"
        RunUI(
            Sub()
                Dim main = StartMain()
                NewAccount(main, "acc1")
                main.treFolders.SelectedNode = AccountNode(main, "acc1")
                main.新規メール作成NToolStripMenuItem.PerformClick()
                Dim nm = Application.OpenForms.OfType(Of frmNewMail).Single()
                nm.txtMain.Text = "see http://example.invalid/old page"
                nm.txtMain.SelectionStart = 10
                WhenShown(Of frmAlertB)(
                    Sub(f)
                        f.txtURL.Text = edited
                        f.btnYes.PerformClick()
                    End Sub)
                nm.tsmURL.PerformClick()
                Assert.Equal({edited}, Shelled())
            End Sub)
    End Sub

    '----- helpers -----

    Private Shared Function AccountNode(main As frmMain, name As String) As TreeNode
        Return main.treFolders.Nodes(0).Nodes.Cast(Of TreeNode).Single(Function(n) n.Text = name)
    End Function

    Private Shared Function IndexPath() As String
        Return Path.Combine(Root, "acc1", FOLDERRECEIVE, "index.txt")
    End Function

    ''' <summary>Sets one Key:Value line of env.txt as the settings window would.</summary>
    Private Shared Sub SetEnv(key As String, value As String)
        Dim sjis = Encoding.GetEncoding("Shift_JIS")
        Dim f = Path.Combine(Root, "env.txt")
        File.WriteAllLines(f, File.ReadAllLines(f, sjis).Select(Function(l) If(l.StartsWith(key & ":"), key & ":" & value, l)), sjis)
    End Sub

    Private Shared Function AttachFile(name As String) As String
        Dim p = Path.Combine(Root, "slips", name)
        Directory.CreateDirectory(Path.GetDirectoryName(p))
        File.WriteAllText(p, "attached " & name)
        Return p
    End Function

    ''' <summary>
    ''' Opens 操作>新規メール作成 for a new account and adds file through the 添付 button's file
    ''' dialog.
    ''' </summary>
    Private Shared Function NewMailWithAttachment(file As String) As frmNewMail
        Dim main = StartMain()
        NewAccount(main, "acc1")
        main.treFolders.SelectedNode = AccountNode(main, "acc1")
        main.新規メール作成NToolStripMenuItem.PerformClick()
        Dim nm = Application.OpenForms.OfType(Of frmNewMail).Single()
        AnswerFileDialog(nm.OpenFileDialogAttach, file)
        nm.btnAttach.PerformClick()
        Assert.Equal(1, nm.lvwAttach.Items.Count)
        nm.lvwAttach.Items(0).Selected = True
        Return nm
    End Function

End Class
