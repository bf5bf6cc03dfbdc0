' The frmMain controls whose events reached no code. Each test starts the job from the
' control the user uses (menu item, toolbar button, timer, drag) and checks what it ends in.

<Collection("mail")>
Public Class ControlEventTests

    ''' <summary>The node under the root with the given path of texts.</summary>
    Private Shared Function Node(main As frmMain, ParamArray names() As String) As TreeNode
        ' Node starts at the tree's root node and descends one level per name. Single throws when
        ' no child, or more than one child, has that text, so a missing or duplicated folder fails
        ' the test at the lookup itself.
        Dim n As TreeNode = main.treFolders.Nodes(0)
        For Each s As String In names
            n = n.Nodes.Cast(Of TreeNode).Single(Function(c) c.Text = s)
        Next
        Return n
    End Function

    ''' <summary>Puts a mail file in ROOTPATH\folder and, when indexed, its index.txt line (12 fields).</summary>
    Private Shared Sub AddMail(folder As String, file As String, subject As String, Optional unread As Boolean = True, Optional indexed As Boolean = True)
        ' folder is a path relative to Root written with forward slashes, such as "acc1/受信"; the
        ' folder must already exist, since only the file is written.
        Dim dir As String = Path.Combine(Root, folder)
        ' Mail text: header lines joined by CRLF, a blank line, then the body. The Message-ID is
        ' built from the file name, so each file gets its own ID.
        IO.File.WriteAllText(Path.Combine(dir, file), "From: a@localhost" & vbCrLf & "To: test@localhost" & vbCrLf & "Subject: " & subject & vbCrLf &
                             "Date: Mon, 1 Jan 2024 00:00:00 +0900" & vbCrLf & "Message-ID: <" & file & "@x>" & vbCrLf & vbCrLf & "body" & vbCrLf)
        If indexed Then
            ' The 12 fields are appended, so repeated calls add lines. Tests read field 4
            ' (zero-based) as the file name and field 9 as the read flag, "0" for unread and "1"
            ' for read. A subject that contains a comma would shift every later field.
            IO.File.AppendAllText(Path.Combine(dir, "index.txt"), String.Join(",", {subject, "a@localhost", "test@localhost", "2024/01/01 00:00:00",
                                  file, "<" & file & "@x>", "", "", "", If(unread, "0", "1"), "", ""}) & vbCrLf)
        End If
    End Sub

    Private Shared Function IndexLines(folder As String) As String()
        ' Empty lines are dropped, so an index.txt left holding only line breaks counts as having
        ' no mails for Assert.Empty and Assert.Single.
        Return IO.File.ReadAllLines(Path.Combine(Root, folder, "index.txt")).Where(Function(l) l <> "").ToArray()
    End Function

    ''' <summary>
    ''' Starts main and makes account acc1.
    ''' </summary>
    Private Shared Function Start(Optional popPort As String = "110") As frmMain
        Dim main = StartMain()
        ' popPort goes to the POP port box of frmAccountNew. The other boxes keep NewAccount's
        ' defaults, so the sender name is テスト.
        NewAccount(main, "acc1", popPort:=popPort)
        Return main
    End Function

    ''' <summary>Selects the folder acc1\folder (the list is read from its index.txt).</summary>
    Private Shared Sub Open(main As frmMain, ParamArray folder() As String)
        ' "acc1" is put in front, so Open(main, "受信") selects \acc1\受信. Pump lets the selection
        ' handling run before the test reads the list.
        main.treFolders.SelectedNode = Node(main, {"acc1"}.Concat(folder).ToArray())
        Pump()
    End Sub

    ''' <summary>The mail list (dgvMain is Private).</summary>
    Private Shared Function Grid(main As frmMain) As DataGridView
        ' Find with True searches nested containers too. Single fails unless exactly one control
        ' has that name.
        Return CType(main.Controls.Find("dgvMain", True).Single(), DataGridView)
    End Function

    Private Shared Sub Raise(ctl As Control, method As String, args As EventArgs)
        Dim t As Type = ctl.GetType()
        Dim m As System.Reflection.MethodInfo = Nothing
        ' GetMethod with NonPublic finds no private methods declared on base types, so the loop
        ' climbs from the control's own type until a method matches. If no type declares it, t
        ' becomes Nothing and the next GetMethod throws.
        Do While m Is Nothing
            ' The parameter must match args' runtime type exactly. A MouseEventArgs therefore
            ' selects OnMouseDown(MouseEventArgs), not an overload taking EventArgs.
            m = t.GetMethod(method, System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance, Nothing, {args.GetType()}, Nothing)
            t = t.BaseType
        Loop
        m.Invoke(ctl, {args})
    End Sub

    ''' <summary>
    ''' Runs start, which begins a real drag (DoDragDrop from source). Mono's drag loop then waits
    ''' for the mouse, so another thread moves the pointer onto target and releases the button
    ''' there, as a user does (XplatUI.PostMessage and Msg are internal to Mono's Windows Forms).
    ''' </summary>
    Private Shared Sub DragTo(source As Control, target As TreeNode, start As Action)
        Dim swf As System.Reflection.Assembly = GetType(Control).Assembly
        ' These types are internal to the Windows Forms assembly, so they are looked up by name.
        ' The PostMessage overload is chosen by its parameters (IntPtr, Msg, IntPtr, IntPtr).
        Dim msg As Type = swf.GetType("System.Windows.Forms.Msg")
        Dim post As System.Reflection.MethodInfo = swf.GetType("System.Windows.Forms.XplatUI").GetMethod("PostMessage",
            System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.NonPublic, Nothing, {GetType(IntPtr), msg, GetType(IntPtr), GetType(IntPtr)}, Nothing)
        ' The handle is read here on the UI thread. The mouse thread only uses the captured IntPtr
        ' and never touches the control.
        Dim h As IntPtr = source.Handle
        ' The target point is 5 pixels inside the node's left edge, halfway down its height,
        ' converted from tree client to screen coordinates. With Bounds (20, 36, 60, 18), for
        ' example, the client point is (25, 45).
        Dim pt As Drawing.Point = target.TreeView.PointToScreen(New Drawing.Point(target.Bounds.X + 5, target.Bounds.Y + target.Bounds.Height \ 2))
        Dim mouse As New Threading.Thread(
            Sub()
                Cursor.Position = pt
                ' Five moves 200 ms apart give the drag loop about one second to see the pointer
                ' over the target. Both message parameters are zero, so the messages carry no
                ' coordinates.
                For i As Integer = 1 To 5
                    Threading.Thread.Sleep(200)
                    post.Invoke(Nothing, {h, [Enum].Parse(msg, "WM_MOUSEMOVE"), IntPtr.Zero, IntPtr.Zero})
                Next
                Threading.Thread.Sleep(200)
                ' Releasing the button ends the drag loop over the target node.
                post.Invoke(Nothing, {h, [Enum].Parse(msg, "WM_LBUTTONUP"), IntPtr.Zero, IntPtr.Zero})
            End Sub)
        ' The thread starts before start because start blocks in the drag loop until the button-up
        ' arrives. Join keeps the test from going on while messages are still being posted.
        mouse.Start()
        start()
        mouse.Join()
    End Sub

    <Fact>
    Public Sub FileExitClosesAndSaves()
        App.Fresh()
        RunUI(
            Sub()
                Dim main = Start()
                Open(main, "受信")
                main.終了XToolStripMenuItem.PerformClick()
                Pump()
                Assert.True(main.IsDisposed)
            End Sub)
        ' The check runs after RunUI has closed every window, and reads default.txt as Shift_JIS,
        ' as the program does.
        Assert.Contains("LastFolder:\acc1\受信", ReadSjis("default.txt"))
    End Sub

    <Fact>
    Public Sub ToolbarNewMailOpensCompose()
        App.Fresh()
        RunUI(
            Sub()
                Dim main = Start()
                Open(main, "受信")
                main.tsbNew.PerformClick()
                Pump()
                ' Exactly one compose window must be open. lblFrom1 shows the sender name テスト that
                ' NewAccount typed in.
                Dim f = Application.OpenForms.OfType(Of frmNewMail).Single()
                Assert.Equal("テスト", f.lblFrom1.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub ListMenuOpenShowsMail()
        App.Fresh()
        RunUI(
            Sub()
                Dim main = Start()
                AddMail("acc1/受信", "m1.txt", "hello")
                Open(main, "受信")
                ' No row is selected here, so the item acts on the list's current row after Open.
                main.開くOToolStripMenuItem2.PerformClick()
                Pump()
                Assert.Equal("hello", Application.OpenForms.OfType(Of frmNewMail).Single().txtSubject.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub OperateDeleteMovesToTrashAndDeletesInTrash()
        App.Fresh()
        RunUI(
            Sub()
                Dim main = Start()
                AddMail("acc1/受信", "m1.txt", "hello")
                Open(main, "受信")
                ' Outside the trash, delete moves the mail: its index line leaves 受信 and appears
                ' in ごみ箱, and the file moves with it.
                main.削除DToolStripMenuItem1.PerformClick()
                Pump()
                Assert.Empty(IndexLines("acc1/受信"))
                Assert.Single(IndexLines("acc1/ごみ箱"))
                Assert.True(IO.File.Exists(Path.Combine(Root, "acc1", "ごみ箱", "m1.txt")))

                ' In the trash the same item deletes for good, after the Yes of its confirmation.
                Open(main, "ごみ箱")
                ' This answer is queued before the click. DialogTick dequeues it for the
                ' confirmation box; an empty queue would answer OK instead.
                Answers.Enqueue(DialogResult.Yes)
                main.削除DToolStripMenuItem1.PerformClick()
                Pump()
                Assert.Empty(IndexLines("acc1/ごみ箱"))
                Assert.False(IO.File.Exists(Path.Combine(Root, "acc1", "ごみ箱", "m1.txt")))
            End Sub)
    End Sub

    <Fact>
    Public Sub OperateServerMenuOpensServerWindow()
        App.Fresh()
        MailServers.Clear()
        RunUI(
            Sub()
                Dim main = Start("1110")
                Open(main, "受信")
                main.受信サーバー内を操作OToolStripMenuItem.PerformClick()
                Pump()
                Dim f = Application.OpenForms.OfType(Of frmServer).Single()
                Assert.True(f.Visible)
                f.Close()
            End Sub)
        ' Boxes is checked after the run, so no message box may appear while the server window
        ' opens.
        Assert.Empty(Boxes)
    End Sub

    <Fact>
    Public Sub TreeMenuRebuildsIndex()
        App.Fresh()
        RunUI(
            Sub()
                Dim main = Start()
                Open(main, "保存")
                ' The mail is added after the folder is open and without an index line, so only
                ' the rebuild can list it.
                AddMail("acc1/保存", "m1.txt", "hello", indexed:=False)
                main.インデックスの再作成RToolStripMenuItem.PerformClick()
                Pump()
                Assert.Equal(1, Grid(main).Rows.Count)
                Assert.Equal("m1.txt", IndexLines("acc1/保存").Single().Split(","c)(4))
            End Sub)
    End Sub

    <Fact>
    Public Sub TreeMenuCreatesAndDeletesFolder()
        App.Fresh()
        RunUI(
            Sub()
                Dim main = Start()
                main.treFolders.SelectedNode = Node(main, "acc1")
                ' WhenShown matches on the exact type, so Form catches only a modal window of
                ' plain type Form. Its only TextBox gets the name, and setting DialogResult closes
                ' it.
                WhenShown(Of Form)(
                    Sub(f)
                        f.Controls.OfType(Of TextBox).Single().Text = "sub1"
                        f.DialogResult = DialogResult.OK
                    End Sub)
                main.フォルダ作成CToolStripMenuItem.PerformClick()
                Pump()
                Assert.True(IO.File.Exists(Path.Combine(Root, "acc1", "sub1", "index.txt")))
                ' folders.txt holds one line per folder, the tree path followed by ",0".
                Assert.Contains("\acc1\sub1,0", ReadSjis("folders.txt"))

                Open(main, "sub1")
                ' Yes answers the delete confirmation.
                Answers.Enqueue(DialogResult.Yes)
                main.フォルダ削除FToolStripMenuItem.PerformClick()
                Pump()
                Assert.False(Directory.Exists(Path.Combine(Root, "acc1", "sub1")))
                Assert.DoesNotContain(ReadSjis("folders.txt"), Function(l) l.StartsWith("\acc1\sub1"))
                Assert.DoesNotContain(Node(main, "acc1").Nodes.Cast(Of TreeNode), Function(n) n.Text = "sub1")
            End Sub)
    End Sub

    <Fact>
    Public Sub FolderCreateRefusesRootAndComma()
        App.Fresh()
        RunUI(
            Sub()
                Dim main = Start()
                main.treFolders.SelectedNode = main.treFolders.Nodes(0)
                ' With the root selected, the item shows the first expected message box and no
                ' name dialog, so no handler is registered.
                main.フォルダ作成CToolStripMenuItem.PerformClick()
                Pump()
                main.treFolders.SelectedNode = Node(main, "acc1")
                WhenShown(Of Form)(
                    Sub(f)
                        f.Controls.OfType(Of TextBox).Single().Text = "a,b"
                        f.DialogResult = DialogResult.OK
                    End Sub)
                main.フォルダ作成CToolStripMenuItem.PerformClick()
                Pump()
                Assert.False(Directory.Exists(Path.Combine(Root, "acc1", "a,b")))
                ' acc1 still has its four folders, so neither attempt added a node.
                Assert.Equal(4, Node(main, "acc1").Nodes.Count)
            End Sub)
        ' Both boxes must appear, in this order, and nothing else.
        Assert.Equal({"このフォルダーの下にはフォルダーを作成できません。", "フォルダー名に使用できない文字が使われています。"}, Boxes)
    End Sub

    <Fact>
    Public Sub ListMenuMarksUnread()
        App.Fresh()
        RunUI(
            Sub()
                Dim main = Start()
                AddMail("acc1/受信", "m1.txt", "hello", unread:=False)
                Open(main, "受信")
                Grid(main).Rows(0).Selected = True
                main.未読にするNToolStripMenuItem.PerformClick()
                ' No Pump comes before these checks, so the change must already be done when
                ' PerformClick returns: unread flag "0", bold text and red (255, 0, 0) in the
                ' list, and field 9 back to "0" in index.txt.
                Assert.Equal("0", Grid(main)("clmNew", 0).Value)
                Assert.True(Grid(main).Rows(0).Cells(0).Style.Font.Bold)
                Assert.Equal(Drawing.Color.FromArgb(255, 0, 0).ToArgb(), Grid(main).Rows(0).Cells(0).Style.ForeColor.ToArgb())
                Assert.Equal("0", IndexLines("acc1/受信").Single().Split(","c)(9))
            End Sub)
    End Sub

    <Fact>
    Public Sub PreviewedUnreadMailIsReadAfterOpenMailSec()
        App.Fresh()
        ' OpenMailSec is set to 1 before Start and written back in Shift_JIS, so the program loads
        ' the changed value.
        Dim env = ReadSjis("env.txt").Select(Function(l) If(l.StartsWith("OpenMailSec:"), "OpenMailSec:1", l))
        IO.File.WriteAllLines(Path.Combine(Root, "env.txt"), env, Encoding.GetEncoding("Shift_JIS"))
        RunUI(
            Sub()
                Dim main = Start()
                AddMail("acc1/受信", "m1.txt", "hello")
                main.treFolders.SelectedNode = Node(main, "acc1", "受信")     'SelectTopRow 0: row 0 is previewed
                Pump(200)
                ' 200 ms after selection the previewed row must still be unread. It must turn read
                ' within the next 5 seconds, after which the timer is off.
                Assert.Equal("0", Grid(main)("clmNew", 0).Value)
                WaitFor(Function() CStr(Grid(main)("clmNew", 0).Value) = "1", 5)
                Assert.False(Grid(main).Rows(0).Cells(0).Style.Font.Bold)
                Assert.Equal("1", IndexLines("acc1/受信").Single().Split(","c)(9))
                Assert.False(main.tmrOpen.Enabled)
            End Sub)
    End Sub

    <Fact>
    Public Sub DragMailsOntoFolderMovesThem()
        App.Fresh()
        RunUI(
            Sub()
                Dim main = Start()
                AddMail("acc1/受信", "m1.txt", "hello")
                Open(main, "受信")
                ' This is the display rectangle of column 1 in row 0. The mouse-down lands 5
                ' pixels inside it, and that press starts the drag.
                Dim cell = Grid(main).GetCellDisplayRectangle(1, 0, False)
                DragTo(Grid(main), Node(main, "acc1", "保存"),
                       Sub() Raise(Grid(main), "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, cell.X + 5, cell.Y + 5, 0)))
                WaitFor(Function() Grid(main).Rows.Count = 0, 5)
                Assert.Empty(IndexLines("acc1/受信"))
                Assert.Equal("m1.txt", IndexLines("acc1/保存").Single().Split(","c)(4))
                ' A mail whose file name is taken in the target stays listed in its folder.
                AddMail("acc1/受信", "m2.txt", "same name")
                AddMail("acc1/保存", "m2.txt", "already there", indexed:=False)
                ' 受信 is already selected, and setting SelectedNode to the selected node raises no
                ' selection change. Switching away and back makes the list reload from index.txt,
                ' which now includes m2.txt.
                Open(main, "保存")
                Open(main, "受信")
                DragTo(Grid(main), Node(main, "acc1", "保存"),
                       Sub() Raise(Grid(main), "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, cell.X + 5, cell.Y + 5, 0)))
                ' The failed move shows a message box. The test waits for it and pumps so the
                ' lists settle before the checks.
                WaitFor(Function() Boxes.Count > 0, 5)
                Pump()
                Assert.Equal("m2.txt", IndexLines("acc1/受信").Single().Split(","c)(4))
                Assert.Equal("m1.txt", IndexLines("acc1/保存").Single().Split(","c)(4))
            End Sub, 30)
        Assert.StartsWith("メールの移動に失敗しました。", Boxes.Single())
    End Sub

    <Fact>
    Public Sub DragFolderOntoFolderMovesIt()
        App.Fresh()
        RunUI(
            Sub()
                Dim main = Start()
                ' sub1 and child are made on disk with empty index.txt files, and their nodes are
                ' added to the tree by hand. ExpandAll makes them visible so the drag source has
                ' bounds.
                Directory.CreateDirectory(Path.Combine(Root, "acc1", "保存", "sub1", "child"))
                IO.File.WriteAllText(Path.Combine(Root, "acc1", "保存", "sub1", "index.txt"), "")
                IO.File.WriteAllText(Path.Combine(Root, "acc1", "保存", "sub1", "child", "index.txt"), "")
                Node(main, "acc1", "保存").Nodes.Add("sub1").Nodes.Add("child")
                main.treFolders.ExpandAll()
                Open(main, "受信")
                DragTo(main.treFolders, Node(main, "acc1", "送信"),
                       Sub() Raise(main.treFolders, "OnItemDrag", New ItemDragEventArgs(MouseButtons.Left, Node(main, "acc1", "保存", "sub1"))))
                WaitFor(Function() Directory.Exists(Path.Combine(Root, "acc1", "送信", "sub1")), 5)
                Assert.Contains("\acc1\送信\sub1,0", ReadSjis("folders.txt"))
                ' The moved folder keeps its subfolder, in the tree and in folders.txt.
                Assert.NotNull(Node(main, "acc1", "送信", "sub1", "child"))
                Assert.Contains("\acc1\送信\sub1\child,0", ReadSjis("folders.txt"))
            End Sub, 30)
    End Sub
End Class
