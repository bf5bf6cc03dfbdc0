' CreateIndex (index.txt rebuilt from the mail files) and DeleteFolder (Delete key in the tree).
Public Class IndexRebuildAndFolderDeleteTests

    Private Shared Sub WriteMail(folder As String, name As String, subject As String, from As String)
        File.WriteAllText(Path.Combine(folder, name),
            "From: " & from & vbCrLf & "To: acc1@localhost" & vbCrLf &
            "Subject: =?UTF-8?B?" & Convert.ToBase64String(Encoding.UTF8.GetBytes(subject)) & "?=" & vbCrLf &
            "Date: Thu, 01 Jan 2026 09:00:00 +0900" & vbCrLf & "Message-ID: <" & name & "@example.com>" & vbCrLf &
            "MIME-Version: 1.0" & vbCrLf & "Content-Type: text/plain; charset=us-ascii" & vbCrLf & vbCrLf &
            "body" & vbCrLf, Encoding.ASCII)
    End Sub

    ''' <summary>
    ''' Depth-first walk from the root that keeps the last node whose FullPath equals fullPath and
    ''' returns Nothing when none matches.
    ''' </summary>
    Private Shared Function Node(main As frmMain, fullPath As String) As TreeNode
        Dim found As TreeNode = Nothing
        Dim walk As Action(Of TreeNode) =
            Sub(n)
                If n.FullPath = fullPath Then found = n
                For Each c As TreeNode In n.Nodes
                    walk(c)
                Next
            End Sub
        walk(main.treFolders.Nodes(0))
        Return found
    End Function

    Private Shared Function Grid(main As frmMain) As DataGridView
        Return CType(main.Controls.Find("dgvMain", True)(0), DataGridView)
    End Function

    ''' <summary>
    ''' Control.OnKeyDown is protected, so reflection is used to raise the tree's KeyDown handling
    ''' as a real Delete key would, without needing keyboard focus.
    ''' </summary>
    Private Shared Sub PressDelete(main As frmMain)
        GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
            .Invoke(main.treFolders, {New KeyEventArgs(Keys.Delete)})
        Pump()
    End Sub

    <Fact>
    Public Sub RebuiltIndexListsMailFilesAndKeepsReadStateAndUid()
        App.Fresh()
        Dim inbox As String = Path.Combine(Root, "acc1", "受信")
        RunUI(
            Sub()
                Dim main = StartMain()
                NewAccount(main, "acc1")
                WriteMail(inbox, "202601010900001.txt", "件名, その1", "a@example.com")
                WriteMail(inbox, "202601010900002.txt", "二通目", "b@example.com")
                ' The old index knows mail 1 (read, with a UID and colours) and a mail whose file is gone.
                File.WriteAllText(Path.Combine(inbox, "index.txt"),
                    "old,x,y,2020/01/01 00:00:00,202601010900001.txt,<m1>,UID-1,0-0-255,,1,," & vbCrLf &
                    "gone,x,y,2020/01/01 00:00:00,gone.txt,<g>,UID-9,,,0,," & vbCrLf, New UTF8Encoding(True))
                ' Selecting the folder loads the old index first, and the rebuild then runs on
                ' that folder.
                main.treFolders.SelectedNode = Node(main, "\acc1\受信")
                Pump()
                main.インデックスの再作成ToolStripMenuItem.PerformClick()
                Pump()
                ' The rows are sorted by file name so that mail 1 comes first whatever order the
                ' rebuild produced.
                Dim rows = Grid(main).Rows.Cast(Of DataGridViewRow).OrderBy(Function(r) CStr(r.Cells("clmFileName").Value)).ToArray()
                ' Two rows remain: the gone.txt row is dropped because its mail file no longer
                ' exists.
                Assert.Equal(2, rows.Length)
                ' Subject, sender and date come from the file, replacing old, x and the old date,
                ' while UID-1, colour 0-0-255 and read flag 1 are kept from the old row. That row
                ' shares only the file name with the file, because its Message-ID <m1> differs.
                Assert.Equal({"件名, その1", "a@example.com", "2026/01/01 09:00:00", "202601010900001.txt", "<202601010900001.txt@example.com>", "UID-1", "0-0-255", "1"},
                             {"clmSubject", "clmSender", "clmReceiveDay", "clmFileName", "clmMessageID", "clmUID", "clmForeColor", "clmNew"}.Select(Function(c) CStr(rows(0).Cells(c).Value)).ToArray())
                ' Mail 2 had no old row, so it gets an empty UID and read flag 0.
                Assert.Equal({"二通目", "b@example.com", "", "0"},
                             {"clmSubject", "clmSender", "clmUID", "clmNew"}.Select(Function(c) CStr(rows(1).Cells(c).Value)).ToArray())
            End Sub)
        Assert.Empty(Boxes)
        Dim lines = File.ReadAllLines(Path.Combine(inbox, "index.txt"), Encoding.UTF8)
        Assert.Equal(2, lines.Length)
        ' Every line has exactly 12 comma-separated fields, so a comma in a subject cannot be
        ' stored as is.
        Assert.All(lines, Sub(l) Assert.Equal(12, l.Split(","c).Length))
        ' The stored subject holds <COMMA> in place of the comma, while the grid above shows the
        ' real comma.
        Assert.StartsWith("件名<COMMA> その1,", lines(0))
    End Sub

    <Fact>
    Public Sub RebuiltIndexKeepsPlainTextBeforeEncodedWords()
        App.Fresh()
        Dim inbox As String = Path.Combine(Root, "acc1", "受信")
        RunUI(
            Sub()
                Dim main = StartMain()
                NewAccount(main, "acc1")
                ' Q words (with "_" for a space) and B words, each after plain text, in Subject and From.
                Dim b64 = Function(s As String) Convert.ToBase64String(Encoding.UTF8.GetBytes(s))
                File.WriteAllText(Path.Combine(inbox, "202601010900001.txt"), "From: Taro =?UTF-8?Q?=E5=B1=B1_=E7=94=B0?= <taro@x.jp>" & vbCrLf &
                    "Subject: Re: =?UTF-8?Q?=E3=81=82_=E3=81=84?=" & vbCrLf & vbCrLf & "body" & vbCrLf, Encoding.ASCII)
                File.WriteAllText(Path.Combine(inbox, "202601010900002.txt"), "From: Hanako =?UTF-8?B?" & b64("花") & "?= <h@x.jp>" & vbCrLf &
                    "Subject: Fw: =?UTF-8?B?" & b64("件名") & "?=" & vbCrLf & vbCrLf & "body" & vbCrLf, Encoding.ASCII)
                ' A B word in a charset that the runtime does not know.
                File.WriteAllText(Path.Combine(inbox, "202601010900003.txt"), "From: c@x.jp" & vbCrLf &
                    "Subject: =?x-unknown?B?" & b64("謎") & "?=" & vbCrLf & vbCrLf & "body" & vbCrLf, Encoding.ASCII)
                main.treFolders.SelectedNode = Node(main, "\acc1\受信")
                Pump()
                main.インデックスの再作成ToolStripMenuItem.PerformClick()
                Pump()
            End Sub)
        ' Each failed charset conversion adds a box that begins with the message and the charset
        ' name.
        Assert.NotEmpty(Boxes)
        Assert.All(Boxes, Sub(b) Assert.StartsWith("文字の変換に失敗しました。x-unknown", b))
        ' The space after the header's colon stays in front, as with a plain subject.
        Dim lines = File.ReadAllLines(Path.Combine(inbox, "index.txt"), Encoding.UTF8).Select(Function(l) l.Split(","c)).ToArray()
        ' Plain text before an encoded word is kept, and the underscore in a Q word becomes a
        ' space, so 山_田 ends up as "山 田".
        Assert.Equal({" Re: あ い", "Taro 山 田 <taro@x.jp>"}, lines(0).Take(2))
        Assert.Equal({" Fw: 件名", "Hanako 花 <h@x.jp>"}, lines(1).Take(2))
        ' The subject that cannot be converted is left empty, while its sender is still indexed.
        Assert.Equal({"", "c@x.jp"}, lines(2).Take(2))
    End Sub

    <Fact>
    Public Sub FolderWithoutIndexIsRebuiltWhenOpened()
        App.Fresh()
        Dim inbox As String = Path.Combine(Root, "acc1", "受信")
        RunUI(
            Sub()
                Dim main = StartMain()
                NewAccount(main, "acc1")
                WriteMail(inbox, "202601010900001.txt", "one", "a@example.com")
                ' Without index.txt, opening the folder takes the unreadable-index path.
                File.Delete(Path.Combine(inbox, "index.txt"))
                ' ReadIndex reports the unreadable index, then asks whether to rebuild it: Yes.
                Answers.Enqueue(DialogResult.OK)
                ' Answers are consumed in order: OK for the report, then Yes for the rebuild
                ' question.
                Answers.Enqueue(DialogResult.Yes)
                main.treFolders.SelectedNode = Node(main, "\acc1\受信")
                Pump()
                Assert.Equal(1, Grid(main).Rows.Count)
                Assert.Equal("one", CStr(Grid(main).Rows(0).Cells("clmSubject").Value))
                ' A rebuilt mail with no earlier row is listed as unread, with 0 in clmNew.
                Assert.Equal("0", CStr(Grid(main).Rows(0).Cells("clmNew").Value))
            End Sub)
        ' Two boxes: the report and the question.
        Assert.Equal(2, Boxes.Count)
        Assert.Single(File.ReadAllLines(Path.Combine(inbox, "index.txt"), Encoding.UTF8))
    End Sub

    <Fact>
    Public Sub DeleteKeyRemovesFolderFromDiskTreeAndFoldersFile()
        App.Fresh()
        RunUI(
            Sub()
                Dim main = StartMain()
                NewAccount(main, "acc1")
                ' The window is closed before the folder is made on disk and listed in
                ' folders.txt, and the second StartMain reads the new line.
                main.Close()
                Pump()
            End Sub)
        Dim sub1 As String = Path.Combine(Root, "acc1", "sub")
        Directory.CreateDirectory(sub1)
        WriteMail(sub1, "202601010900001.txt", "one", "a@example.com")
        ' An empty index.txt is enough for the folder to be listed.
        File.WriteAllText(Path.Combine(sub1, "index.txt"), "")
        ' folders.txt is Shift_JIS, with one line per folder in the form "path,0".
        File.AppendAllText(Path.Combine(Root, "folders.txt"), "\acc1\sub,0" & vbCrLf, Encoding.GetEncoding("Shift_JIS"))
        RunUI(
            Sub()
                Dim main = StartMain()
                main.treFolders.SelectedNode = Node(main, "\acc1\sub")
                Pump()
                ' Yes answers the delete question that the Delete key raises.
                Answers.Enqueue(DialogResult.Yes)
                PressDelete(main)
                Assert.Null(Node(main, "\acc1\sub"))
            End Sub)
        ' The only box is that question.
        Assert.Single(Boxes)
        Assert.False(Directory.Exists(sub1))
        Assert.DoesNotContain(ReadSjis("folders.txt"), Function(l) l.StartsWith("\acc1\sub,"))
        ' Only the deleted folder's line goes, and the account's other folder lines remain.
        Assert.Contains(ReadSjis("folders.txt"), Function(l) l.StartsWith("\acc1\受信,"))
    End Sub

    <Fact>
    Public Sub DeleteKeyRefusesSpecialFolder()
        App.Fresh()
        RunUI(
            Sub()
                Dim main = StartMain()
                NewAccount(main, "acc1")
                main.treFolders.SelectedNode = Node(main, "\acc1\ごみ箱")
                Pump()
                ' No answer is queued: a special folder is refused with one box, without any
                ' question.
                PressDelete(main)
                Assert.NotNull(Node(main, "\acc1\ごみ箱"))
            End Sub)
        Assert.Equal({"このフォルダーは削除できません。"}, Boxes)
        Assert.True(Directory.Exists(Path.Combine(Root, "acc1", "ごみ箱")))
    End Sub
End Class
