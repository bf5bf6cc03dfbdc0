' The mail list, folders, search and attachments, each job run from the window as a
' user runs it.
Public Class MailListTests

    ''' <summary>
    ''' A single-part mail when neither attach nor html is given; otherwise multipart/mixed with
    ''' boundary b1, holding the text part or a b2 alternative of text and HTML, and then an
    ''' optional attachment. headers goes just before MIME-Version, so each line it holds must end
    ''' with vbCrLf.
    ''' </summary>
    Private Shared Function Mail(subject As String, Optional from As String = "a@example.com", Optional body As String = "body",
                                 Optional headers As String = "", Optional attach As String = Nothing, Optional html As String = Nothing) As String
        Dim h As String = "From: " & from & vbCrLf & "To: acc1@localhost" & vbCrLf &
            "Subject: =?UTF-8?B?" & Convert.ToBase64String(Encoding.UTF8.GetBytes(subject)) & "?=" & vbCrLf &
            "Date: Thu, 01 Jan 2026 09:00:00 +0900" & vbCrLf & headers & "MIME-Version: 1.0" & vbCrLf
        Dim text As String = "Content-Type: text/plain; charset=UTF-8" & vbCrLf & "Content-Transfer-Encoding: base64" & vbCrLf & vbCrLf &
            Convert.ToBase64String(Encoding.UTF8.GetBytes(body)) & vbCrLf
        If attach Is Nothing AndAlso html Is Nothing Then Return h & text
        Dim parts As String = "--b1" & vbCrLf
        If html Is Nothing Then
            parts &= text
        Else
            ' In the alternative the text part comes first, then the HTML part, and b2 is closed
            ' inside the b1 part.
            parts &= "Content-Type: multipart/alternative; boundary=""b2""" & vbCrLf & vbCrLf & "--b2" & vbCrLf & text &
                "--b2" & vbCrLf & "Content-Type: text/html; charset=UTF-8" & vbCrLf & "Content-Transfer-Encoding: base64" & vbCrLf & vbCrLf &
                Convert.ToBase64String(Encoding.UTF8.GetBytes(html)) & vbCrLf & "--b2--" & vbCrLf
        End If
        If attach IsNot Nothing Then
            ' Whatever name is given, the attachment always holds the same Shift_JIS text, and the
            ' tests read it back with that encoding.
            parts &= "--b1" & vbCrLf & "Content-Type: text/plain; charset=Shift_JIS; name=""" & attach & """" & vbCrLf &
                "Content-Disposition: attachment; filename=""" & attach & """" & vbCrLf & "Content-Transfer-Encoding: base64" & vbCrLf & vbCrLf &
                Convert.ToBase64String(Encoding.GetEncoding("Shift_JIS").GetBytes("添付の中身")) & vbCrLf
        End If
        Return h & "Content-Type: multipart/mixed; boundary=""b1""" & vbCrLf & vbCrLf & parts & "--b1--" & vbCrLf
    End Function

    Private Shared Function Grid(f As Form) As DataGridView
        Return CType(f.Controls.Find("dgvMain", True)(0), DataGridView)
    End Function

    Private Shared Function Node(main As frmMain, fullPath As String) As TreeNode
        Dim walk As Func(Of TreeNode, TreeNode) = Nothing
        ' walk is declared before it is assigned so that the lambda can call itself; it returns
        ' the first match in pre-order, or Nothing.
        walk = Function(n) If(n.FullPath = fullPath, n, n.Nodes.Cast(Of TreeNode).Select(walk).FirstOrDefault(Function(c) c IsNot Nothing))
        Return walk(main.treFolders.Nodes(0))
    End Function

    Private Shared Function Index(folder As String) As String()()
        ' "\acc1\受信" becomes acc1/受信 under Root, and empty lines are skipped, so an emptied index
        ' gives an empty array. Field 4 is the file name, and field 9 the read flag.
        Return File.ReadAllLines(Path.Combine(Root, folder.TrimStart("\"c).Replace("\"c, "/"c), "index.txt"), Encoding.UTF8) _
            .Where(Function(l) l <> "").Select(Function(l) l.Split(","c)).ToArray()
    End Function

    ''' <summary>A mouse press on a row of a mail list (clicks 2 = double-click), as the grid receives it.</summary>
    Private Shared Sub Click(dgv As DataGridView, row As Integer, Optional button As MouseButtons = MouseButtons.Right, Optional clicks As Integer = 1)
        ' The press lands 5 pixels inside the left edge of the row's first cell, at half its
        ' height, in the grid's client coordinates; it relies on the row being displayed.
        Dim r As Drawing.Rectangle = dgv.GetCellDisplayRectangle(0, row, False)
        ' The grid's protected OnMouseDown is run by reflection, so its own hit test and selection
        ' handle the press.
        GetType(Control).GetMethod("OnMouseDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
            .Invoke(dgv, {New MouseEventArgs(button, clicks, r.X + 5, r.Y + r.Height \ 2, 0)})
        Pump()
    End Sub

    Private Shared Sub Press(c As Control, key As Keys)
        ' The same reflection path as Click, for keys, followed by Pump.
        GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
            .Invoke(c, {New KeyEventArgs(key)})
        Pump()
    End Sub

    ''' <summary>Answers the next colour dialog (Mono shows it in a DialogForm): the colour is chosen and OK pressed.</summary>
    Private Shared Sub AnswerColour(answer As Drawing.Color)
        ' The timer polls every 100 milliseconds; it is started before the menu click that opens
        ' the modal colour dialog, and its ticks answer that dialog while it is open.
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick,
            Sub()
                Dim f As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) x.Visible AndAlso x.GetType.Name = "DialogForm")
                If f Is Nothing Then Return
                ' Stopping first means one call answers exactly one dialog.
                t.Stop()
                ' owner and okButton are private Mono fields, read by reflection to set the colour
                ' and press OK.
                Dim cd = CType(f.GetType.GetField("owner", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f), ColorDialog)
                cd.Color = answer
                CType(GetType(ColorDialog).GetField("okButton", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(cd), Button).PerformClick()
            End Sub
        t.Start()
    End Sub

    <Fact>
    Public Sub PreviewShowsBodyAttachmentsAndHtmlAndMarksReadAndColours()
        App.Fresh()
        Dim names As String() = Nothing
        RunUI(
            Sub()
                Dim main = StartMain()
                NewAccount(main, "acc1")
                ' names holds the stored file names in the order the mails were given, which field
                ' 4 of index.txt is compared with below.
                names = PutMails(main, "\acc1\受信", Mail("plain", body:="一通目の本文"),
                                 Mail("html", body:="テキスト版", attach:="note.txt", html:="<p>HTML版</p>"))
                Dim dgv = Grid(main)
                ' A right press on row 0 selects the first mail and fills the preview.
                Click(dgv, 0)
                Assert.Equal("一通目の本文", main.txtMain1.Text.Trim())
                ' Down moves to the second, multipart mail, whose text alternative is shown while
                ' HTML mode is off.
                Press(dgv, Keys.Down)
                Assert.Equal("テキスト版", main.txtMain1.Text.Trim())
                ' Only the start of the item text is compared, so text after the attachment's name
                ' does not matter.
                Assert.Contains(main.lvwAttach.Items.Cast(Of ListViewItem), Function(i) i.Text.StartsWith("note.txt"))
                ' The unread first row draws its ASCII sender in red with the shipped list font.
                Using bmp As New Drawing.Bitmap(dgv.Width, dgv.Height)
                    dgv.DrawToBitmap(bmp, New Drawing.Rectangle(0, 0, dgv.Width, dgv.Height))
                    ' Column 1 of row 0 is the sender cell of the unread first mail.
                    Dim r As Drawing.Rectangle = dgv.GetCellDisplayRectangle(1, 0, False)
                    ' One strongly red pixel (R above 200, G below 80) anywhere in the cell is
                    ' enough, so edge smoothing of the text does not matter.
                    Assert.True(Enumerable.Range(r.X, r.Width).Any(Function(x) Enumerable.Range(r.Y, r.Height).Any(
                        Function(y) bmp.GetPixel(x, y).R > 200 AndAlso bmp.GetPixel(x, y).G < 80)))
                End Using
                ' HTML mode: the alert is accepted and the HTML part goes to the preview.
                WhenShown(Of frmAlertHTML)(Sub(f) f.btnYes.PerformClick())
                main.tsbHTML.PerformClick()
                Pump()
                ' In HTML mode the preview loads a temp.html that holds the HTML part.
                Dim src As Uri = main.webMain1.Source
                Assert.EndsWith("temp.html", src.LocalPath)
                Assert.Contains("HTML版", File.ReadAllText(src.LocalPath))
                ' Read mark and colours reach the list and index.txt.
                main.既読にするOToolStripMenuItem.PerformClick()
                ' Each AnswerColour call comes right before its own menu click, so the first timer
                ' is done before the second one starts.
                AnswerColour(Drawing.Color.FromArgb(0, 128, 255))
                main.文字色の変更CToolStripMenuItem.PerformClick()
                AnswerColour(Drawing.Color.FromArgb(255, 255, 0))
                main.背景色の変更BToolStripMenuItem.PerformClick()
                Pump()
                Assert.Equal("1", CStr(dgv.Rows(1).Cells("clmNew").Value))
                ' The background colour is checked on cell 0 of the selected second row.
                Assert.Equal(Drawing.Color.FromArgb(255, 255, 0).ToArgb, dgv.Rows(1).Cells(0).Style.BackColor.ToArgb)
                ' Read again from index.txt, the read row is drawn plain in the list font.
                main.treFolders.SelectedNode = Node(main, "\acc1")
                main.treFolders.SelectedNode = Node(main, "\acc1\受信")
                Pump()
                ' After that reload, the read row's sender cell inherits the grid's own font.
                Assert.Equal(dgv.Font, dgv.Rows(1).Cells(1).InheritedStyle.Font)
            End Sub)
        Assert.Empty(Boxes)
        Dim line = Index("\acc1\受信").Single(Function(l) l(4) = names(1))
        ' Fields 7 and 8 store the colours as R-G-B joined by hyphens, and field 9 the read flag.
        Assert.Equal({"0-128-255", "255-255-0", "1"}, {line(7), line(8), line(9)})
        ' The first mail was only previewed, so it is still unread.
        Assert.Equal("0", Index("\acc1\受信").Single(Function(l) l(4) = names(0))(9))
    End Sub

    Private Shared Function Opened() As frmNewMail()
        Return Application.OpenForms.OfType(Of frmNewMail).ToArray()
    End Function

    <Fact>
    Public Sub MailOpensByDoubleClickMenuEncodingFileNameAndAsFile()
        App.Fresh()
        Dim names As String() = Nothing
        ' The outside file has a space and non-ASCII in its name, and the window it opens is found
        ' by that name as its title.
        Dim outside As String = Path.Combine(Path.GetTempPath(), "j1 外.txt")
        File.WriteAllText(outside, Mail("外のメール", body:="外の本文"))
        RunUI(
            Sub()
                Dim main = StartMain()
                NewAccount(main, "acc1")
                ' The third mail's body is Shift_JIS labelled as UTF-8: only the chosen encoding reads it.
                names = PutMails(main, "\acc1\受信", Mail("一通目", body:="本文1"), Mail("二通目", body:="本文2"),
                    Mail("三通目").Replace(Convert.ToBase64String(Encoding.UTF8.GetBytes("body")), Convert.ToBase64String(Encoding.GetEncoding("Shift_JIS").GetBytes("シフトJIS本文"))))
                Dim dgv = Grid(main)
                ' A click on the tree's empty space below the folders keeps the open folder.
                Dim p = main.treFolders.PointToScreen(New Drawing.Point(20, main.treFolders.ClientSize.Height - 10))
                Xdo("mousemove " & p.X & " " & p.Y, "click 1")
                Click(dgv, 0)
                ' The preceding right press selected row 0, and a left press with clicks 2 opens
                ' it.
                Click(dgv, 0, MouseButtons.Left, 2)
                ' Exactly one window with that subject is open, so the double click opened the
                ' mail once.
                Assert.Equal({"一通目"}, Opened().Select(Function(f) f.txtSubject.Text))
                Assert.Contains("本文1", Opened()(0).txtMain.Text)
                Click(dgv, 1)
                main.開くOToolStripMenuItem1.PerformClick()
                Pump()
                Assert.Contains("本文2", Opened().Single(Function(f) f.txtSubject.Text = "二通目").txtMain.Text)
                Click(dgv, 2)
                ' frmEncoding is answered with Shift_JIS before エンコードを指定して開く shows it.
                WhenShown(Of frmEncoding)(
                    Sub(f)
                        f.cmbCodeB.SelectedItem = "Shift_JIS"
                        f.btnOpen.PerformClick()
                    End Sub)
                main.エンコードを指定して開くEToolStripMenuItem1.PerformClick()
                Pump()
                Assert.Contains("シフトJIS本文", Opened().Single(Function(f) f.txtSubject.Text = "三通目").txtMain.Text)
                ' The file dialog answer is set before the menu that shows it.
                AnswerFileDialog(main.OpenFileDialog1, outside)
                main.ファイル名を指定して開くFToolStripMenuItem.PerformClick()
                Pump()
                Dim fromFile = Opened().Single(Function(f) f.Text = "j1 外.txt")
                Assert.Equal("外のメール", fromFile.txtSubject.Text)
                Assert.Contains("外の本文", fromFile.txtMain.Text)
                ' Its HTML view shown, hidden and shown again: the temp folder is named after the file.
                For i As Integer = 1 To 3
                    ' The alert only appears when HTML is turned on, so over three passes (on,
                    ' off, on) it is answered on passes 1 and 3, and the view ends checked.
                    If Not fromFile.tsbHTML.Checked Then WhenShown(Of frmAlertHTML)(Sub(f) f.btnYes.PerformClick())
                    fromFile.tsbHTML.PerformClick()
                    Pump()
                Next
                Assert.True(fromFile.tsbHTML.Checked)
                main.メールファイルを開くWToolStripMenuItem.PerformClick()
                ' The last row pressed was row 2, so its file names(2) is handed to the shell.
                Assert.Equal({Path.Combine(Root, "acc1", "受信", names(2))}, Shelled())
            End Sub)
        Assert.Empty(Boxes)
        ' Opened mails count as read; the mail file itself goes to the shell.
        Assert.All(Index("\acc1\受信"), Sub(l) Assert.Equal("1", l(9)))
    End Sub

    ''' <summary>Selects the attachment whose list text starts with name.</summary>
    Private Shared Sub SelectAttach(lvw As ListView, name As String)
        ' Clearing first leaves only the named item selected, and First throws when no item starts
        ' with name.
        lvw.SelectedItems.Clear()
        lvw.Items.Cast(Of ListViewItem).First(Function(i) i.Text.StartsWith(name)).Selected = True
    End Sub

    <Fact>
    Public Sub AttachmentsOpenAfterAlertWithEncodingWithProgramAndSave()
        App.Fresh()
        Dim saved As String = Path.Combine(Path.GetTempPath(), "j1saved.txt")
        ' A file left from an earlier run is removed, so the check below proves that this run
        ' saved it.
        File.Delete(saved)
        ' qp.txt claims 8bit but is quoted-printable UTF-8: only the chosen encoding decodes it.
        Dim qp As String = "--b1" & vbCrLf & "Content-Type: text/plain; name=""qp.txt""" & vbCrLf & "Content-Disposition: attachment; filename=""qp.txt""" & vbCrLf &
            "Content-Transfer-Encoding: 8bit" & vbCrLf & vbCrLf & "=E6=97=A5=E6=9C=AC" & vbCrLf & "--b1--"
        RunUI(
            Sub()
                Dim main = StartMain()
                NewAccount(main, "acc1")
                PutMails(main, "\acc1\受信", Mail("添付", attach:="note.txt").Replace("--b1--", qp))
                Click(Grid(main), 0)
                SelectAttach(main.lvwAttach, "note.txt")
                ' The alert comes first; "don't show again" is kept in env.txt.
                WhenShown(Of frmAlertAttach)(
                    Sub(f)
                        ' chkShow checked ends up as AlertOpenAttach:0 in env.txt.
                        f.chkShow.Checked = True
                        f.btnYes.PerformClick()
                    End Sub)
                main.開くOToolStripMenuItem.PerformClick()
                ' Shelled is given the running count after each open: one, two, then three shell
                ' calls, which h holds in order below.
                Shelled(1)
                SelectAttach(main.lvwAttach, "qp.txt")
                WhenShown(Of frmEncodingA)(
                    Sub(f)
                        f.cmbCode.SelectedItem = "UTF-8"
                        f.cmbMIME.SelectedItem = "Quoted-Printable"
                        f.btnOpen.PerformClick()
                    End Sub)
                main.エンコードを指定して開くEToolStripMenuItem2.PerformClick()
                Shelled(2)
                ' The chosen program (here the same recording script) is given the decoded file.
                SelectAttach(main.lvwAttach, "note.txt")
                ' The chosen program is the fakebin xdg-open under Root, so its call is counted
                ' with the others; h(2) is the file given to it.
                AnswerFileDialog(main.OpenFileDialog1, Path.Combine(Root, "fakebin", "xdg-open"))
                main.プログラムをから開くQToolStripMenuItem.PerformClick()
                Shelled(3)
                AnswerFileDialog(main.SaveFileDialogAttach, saved)
                main.保存SToolStripMenuItem.PerformClick()
                Pump()
            End Sub)
        Assert.Empty(Boxes)
        Dim h = Shelled(3)
        Assert.Equal("note.txt", Path.GetFileName(h(0)))
        Assert.Equal("添付の中身", File.ReadAllText(h(0), Encoding.GetEncoding("Shift_JIS")))
        Assert.Equal("日本", File.ReadAllText(h(1), Encoding.UTF8).Trim())
        ' The program is given the same decoded note.txt path that was opened first.
        Assert.Equal(h(0), h(2))
        ' The saved copy keeps the Shift_JIS bytes unchanged.
        Assert.Equal("添付の中身", File.ReadAllText(saved, Encoding.GetEncoding("Shift_JIS")))
        Assert.Contains("AlertOpenAttach:0", ReadSjis("env.txt"))
    End Sub

    <Fact>
    Public Sub AttachmentsKeepTheirBytesAndCharsetAndWaitForASelectedMail()
        App.Fresh()
        Dim sjisHtml As String = "<html><head><meta http-equiv=""Content-Type"" content=""text/html; charset=Shift_JIS""></head><body>日本語のHTML</body></html>"
        Dim head As String = "From: a@example.com" & vbCrLf & "To: acc1@localhost" & vbCrLf & "Date: Thu, 01 Jan 2026 09:00:00 +0900" & vbCrLf
        ' A uuencoded file of the bytes 00 01 7F 80 9F A0 C8 E9 FF.
        Dim uu As String = head & "Subject: uu" & vbCrLf & vbCrLf & "begin 644 bin.dat" & vbCrLf & ")``%_@)^@R.G_" & vbCrLf & "`" & vbCrLf & "end" & vbCrLf
        ' The only part is Shift_JIS HTML, which is listed as the attachment temp.html.
        Dim html As String = head & "Subject: sjis" & vbCrLf & "MIME-Version: 1.0" & vbCrLf & "Content-Type: multipart/mixed; boundary=""b1""" & vbCrLf & vbCrLf &
            "--b1" & vbCrLf & "Content-Type: text/html; charset=Shift_JIS" & vbCrLf & "Content-Transfer-Encoding: base64" & vbCrLf & vbCrLf &
            Convert.ToBase64String(Encoding.GetEncoding("Shift_JIS").GetBytes(sjisHtml)) & vbCrLf & "--b1--" & vbCrLf
        RunUI(
            Sub()
                Dim main = StartMain()
                NewAccount(main, "acc1")
                PutMails(main, "\acc1\受信", uu, html)
                ' Only this first alert is answered: with chkShow checked, the later opens run
                ' without it.
                WhenShown(Of frmAlertAttach)(
                    Sub(f)
                        f.chkShow.Checked = True
                        f.btnYes.PerformClick()
                    End Sub)
                ' Rows are found by trimmed subject, because a plain Subject header keeps the
                ' space after its colon, as the rebuilt-index test shows.
                Click(Grid(main), Grid(main).Rows.Cast(Of DataGridViewRow).Single(Function(r) CStr(r.Cells("clmSubject").Value).Trim() = "uu").Index)
                SelectAttach(main.lvwAttach, "bin.dat")
                main.開くOToolStripMenuItem.PerformClick()
                Shelled(1)
                Click(Grid(main), Grid(main).Rows.Cast(Of DataGridViewRow).Single(Function(r) CStr(r.Cells("clmSubject").Value).Trim() = "sjis").Index)
                SelectAttach(main.lvwAttach, "temp.html")
                main.開くOToolStripMenuItem.PerformClick()
                Shelled(2)
                ' Forwarded, the part opens from the compose window's list.
                main.tsbFW.PerformClick()
                Pump()
                SelectAttach(Opened().Single().lvwAttach, "temp.html")
                Opened().Single().開くOToolStripMenuItem.PerformClick()
                Shelled(3)
                ' With no mail row selected the attachment menu opens nothing.
                Grid(main).ClearSelection()
                Pump()
                WhenShown(Of frmEncodingA)(Sub(f) f.btnOpen.PerformClick())
                main.エンコードを指定して開くEToolStripMenuItem2.PerformClick()
                main.開くOToolStripMenuItem.PerformClick()
                Pump()
            End Sub)
        Assert.Empty(Boxes)
        Dim h = Shelled(3)
        Assert.Equal(3, h.Length)
        ' The bytes, including those above 7F, come out unchanged.
        Assert.Equal(New Byte() {&H0, &H1, &H7F, &H80, &H9F, &HA0, &HC8, &HE9, &HFF}, File.ReadAllBytes(h(0)))
        ' The HTML part is written back in the charset that its meta tag declares.
        Assert.Equal(sjisHtml, File.ReadAllText(h(1), Encoding.GetEncoding("Shift_JIS")))
        Assert.Equal(sjisHtml, File.ReadAllText(h(2), Encoding.GetEncoding("Shift_JIS")))
    End Sub

    Private Shared Function Files(folder As String) As String()
        ' Names are sorted, so a folder holding one mail compares as the mail's name followed by
        ' index.txt.
        Return Directory.GetFiles(Path.Combine(Root, folder.TrimStart("\"c).Replace("\"c, "/"c))).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f).ToArray()
    End Function

    <Fact>
    Public Sub DeleteKeyTrashAndEmptyTrashFromBothMenusWithUnreadMarks()
        App.Fresh()
        RunUI(
            Sub()
                Dim main = StartMain()
                NewAccount(main, "acc1")
                Dim names = PutMails(main, "\acc1\受信", Mail("m1"), Mail("m2"), Mail("m3"))
                Dim inbox = Node(main, "\acc1\受信"), trash = Node(main, "\acc1\ごみ箱")
                Dim dgv = Grid(main)
                ' Delete in the list moves the unread mail to the trash, which turns red.
                Click(dgv, 0)
                Press(dgv, Keys.Delete)
                ' The trash turns red because it now holds an unread mail.
                Assert.Equal(Drawing.Color.Red, trash.ForeColor)
                Assert.Equal({names(0), "index.txt"}, Files("\acc1\ごみ箱"))
                ' Delete in the trash removes it for good.
                main.treFolders.SelectedNode = trash
                Pump()
                Click(dgv, 0)
                ' A Delete inside the trash asks first, and Yes removes the file for good.
                Answers.Enqueue(DialogResult.Yes)
                Press(dgv, Keys.Delete)
                Assert.Equal({"index.txt"}, Files("\acc1\ごみ箱"))
                Assert.Equal(0, dgv.RowCount)
                ' The other two go to the trash; the marks are then wrong until F5 counts again.
                main.treFolders.SelectedNode = inbox
                Pump()
                dgv.SelectAll()
                Press(dgv, Keys.Delete)
                ' Both marks are set to the wrong colours by hand, so F5 on the account has to
                ' recount both: the inbox is left with no unread mail and the trash holds two.
                inbox.ForeColor = Drawing.Color.Red
                trash.ForeColor = Drawing.Color.Black
                main.treFolders.SelectedNode = inbox.Parent
                Press(main.treFolders, Keys.F5)
                Assert.Equal({Drawing.Color.Black, Drawing.Color.Red}, {inbox.ForeColor, trash.ForeColor})
                ' Tree menu ごみ箱を空にする with the trash selected.
                main.treFolders.SelectedNode = trash
                Pump()
                Assert.Equal(2, dgv.RowCount)
                Answers.Enqueue(DialogResult.Yes)
                ' tsmiEmpty is the tree menu's empty-trash item, used here while the trash is
                ' selected.
                main.tsmiEmpty.PerformClick()
                Pump()
                Assert.Equal({"index.txt"}, Files("\acc1\ごみ箱"))
                Assert.Equal(0, dgv.RowCount)
                ' 操作>ごみ箱を空に from another folder; 未読の更新 then finds no unread mail.
                PutMails(main, "\acc1\受信", Mail("m4"))
                Click(dgv, 0)
                Press(dgv, Keys.Delete)
                Answers.Enqueue(DialogResult.Yes)
                main.ごみ箱を空にEToolStripMenuItem.PerformClick()
                Pump()
                ' Red is set by hand on the emptied trash, and 未読の更新 on the account has to clear
                ' it.
                trash.ForeColor = Drawing.Color.Red
                main.treFolders.SelectedNode = inbox.Parent
                main.未読の更新NToolStripMenuItem1.PerformClick()
                Assert.Equal(Drawing.Color.Black, trash.ForeColor)
            End Sub)
        ' Three confirmations: the delete inside the trash and the two empty-trash commands, all
        ' with the same text.
        Assert.Equal(3, Boxes.Count)
        Assert.All(Boxes, Sub(b) Assert.Equal("メールを完全に削除しますか？", b))
        Assert.Equal({"index.txt"}, Files("\acc1\ごみ箱"))
        Assert.Empty(Index("\acc1\ごみ箱"))
        Assert.Empty(Index("\acc1\受信"))
    End Sub

    <Fact>
    Public Sub ImportSplitsFileOfMailsIntoFolderAndIndexesThem()
        App.Fresh()
        Dim source As String = Path.Combine(Path.GetTempPath(), "j1import.txt")
        ' The import file holds two mails, each ended by a line with a lone dot, written in
        ' Shift_JIS.
        File.WriteAllText(source, Mail("取込1") & "." & vbCrLf & Mail("取込2", from:="b@example.com") & "." & vbCrLf, Encoding.GetEncoding("Shift_JIS"))
        RunUI(
            Sub()
                Dim main = StartMain()
                NewAccount(main, "acc1")
                ' The import goes into the selected folder, 保存.
                main.treFolders.SelectedNode = Node(main, "\acc1\保存")
                Pump()
                AnswerFileDialog(main.OpenFileDialog1, source)
                main.インポートIToolStripMenuItem.PerformClick()
                Pump()
                Assert.Equal({"取込1", "取込2"}, Grid(main).Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("clmSubject").Value)).OrderBy(Function(s) s))
            End Sub)
        ' The only box is 完了.
        Assert.Equal({"完了"}, Boxes)
        Dim idx = Index("\acc1\保存")
        Assert.Equal({"a@example.com", "b@example.com"}, idx.Select(Function(l) l(1)).OrderBy(Function(s) s))
        ' Every index line names a mail file that exists in 保存.
        Assert.All(idx, Sub(l) Assert.True(File.Exists(Path.Combine(Root, "acc1", "保存", l(4)))))
    End Sub

    ''' <summary>
    ''' Answers the next frmSearch with the text in the one target field, then hands the result
    ''' window to results and returns the subjects it listed.
    ''' </summary>
    Private Shared Function Search(text As String, target As Func(Of frmSearch, CheckBox), results As Action(Of frmSearch2), Optional allFolders As Boolean = False) As List(Of String)
        ' Both handlers are registered here, before the caller opens the search. The result
        ' handler records the subjects first, then runs results, and turns any exception into a
        ' "failed:" entry so that it shows up in the compared list.
        Dim found As New List(Of String)
        WhenShown(Of frmSearch)(
            Sub(f)
                For Each c In {f.chkSubject, f.chkSender, f.chkMain, f.chkAttach}
                    ' All four targets are cleared, so exactly one is searched.
                    c.Checked = False
                Next
                target(f).Checked = True
                f.txtSearch.Text = text
                ' rdoFolder1 checked searches all folders, which allFolders sets.
                f.rdoFolder1.Checked = allFolders
                f.btnSearch.PerformClick()
            End Sub)
        WhenShown(Of frmSearch2)(
            Sub(f)
                found.AddRange(Grid(f).Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("clmSubject").Value)))
                Try
                    results(f)
                Catch ex As Exception
                    found.Add("failed: " & ex.ToString)
                End Try
                ' The results window is closed unless results already closed it.
                If Not f.IsDisposed Then f.Close()
            End Sub)
        Return found
    End Function

    <Fact>
    Public Sub SearchBySubjectSenderAndAttachmentThenOpenReplyForwardPropertiesDelete()
        App.Fresh()
        Dim names As String() = Nothing
        Dim windows As New List(Of String), attachOpened As String() = Nothing, prop As String = Nothing
        RunUI(
            Sub()
                Dim main = StartMain()
                NewAccount(main, "acc1")
                names = PutMails(main, "\acc1\受信", Mail("会議の案内", "alice@example.com", attach:="agenda.txt"),
                                 Mail("雑談", "bob@example.com"), Mail("Re: 会議", "carol@example.com"))
                ' A mail whose file name holds that of the one deleted below.
                File.WriteAllText(Path.Combine(Root, "acc1", "受信", "copy-" & names(0)), Mail("控え"), New UTF8Encoding(False))
                PutMails(main, "\acc1\受信")
                ' Sub(f) Return does nothing with the results, and tsbSearch then opens the
                ' search.
                Dim bySubject = Search("会議", Function(f) f.chkSubject, Sub(f) Return)
                main.tsbSearch.PerformClick()
                ' From the account with all its folders; a reply takes the account's settings.
                Dim bySender = Search("BOB", Function(f) f.chkSender,
                    Sub(f)
                        ' When nothing is found the step is skipped, so the empty result shows in
                        ' the list comparison instead of failing on a missing row.
                        If Grid(f).RowCount = 0 Then Return
                        Click(Grid(f), 0)
                        f.返信RToolStripMenuItem.PerformClick()
                    End Sub, True)
                main.treFolders.SelectedNode = Node(main, "\acc1")
                Pump()
                ' Ctrl+F on the account node opens the search that the True above runs over all
                ' folders.
                Press(main.treFolders, Keys.Control Or Keys.F)
                ' Each open window is recorded as title|subject; at this point that is the reply
                ' to 雑談.
                windows.AddRange(Opened().Select(Function(w) w.Text & "|" & w.txtSubject.Text))
                main.treFolders.SelectedNode = Node(main, "\acc1\受信")
                Pump()
                Dim byAttach = Search("agenda", Function(f) f.chkAttach,
                    Sub(f)
                        Dim g = Grid(f)
                        Click(g, 0)
                        SelectAttach(f.lvwAttach, "agenda.txt")
                        WhenShown(Of frmAlertAttach)(Sub(a) a.btnYes.PerformClick())
                        f.開くOToolStripMenuItem.PerformClick()
                        attachOpened = Shelled()
                        ' btnOK opens the selected found mail in a window titled with its subject.
                        f.btnOK.PerformClick()
                        f.返信RToolStripMenuItem.PerformClick()
                        f.転送FToolStripMenuItem.PerformClick()
                        Pump()
                        ' The reply to 雑談 was already recorded above, so it is left out here.
                        windows.AddRange(Opened().Where(Function(w) w.txtSubject.Text <> "Re:雑談").Select(Function(w) w.Text & "|" & w.txtSubject.Text))
                        f.プロパティPToolStripMenuItem.PerformClick()
                        Pump()
                        prop = Application.OpenForms.OfType(Of frmProperty).Single().lvwProperty.Items.Cast(Of ListViewItem).Single(Function(i) i.Text = "件名").SubItems(1).Text
                        Answers.Enqueue(DialogResult.Yes)
                        f.削除DToolStripMenuItem.PerformClick()
                    End Sub)
                main.検索FToolStripMenuItem1.PerformClick()
                ' Only the two subjects that contain 会議 are found, compared in ordinal order.
                Assert.Equal({"Re: 会議", "会議の案内"}, bySubject.OrderBy(Function(s) s, StringComparer.Ordinal))
                Assert.Equal({"雑談"}, bySender)
                Assert.Equal({"会議の案内"}, byAttach)
                ' After the results close, the list is read again without the deleted mail.
                Assert.Equal(3, Grid(main).RowCount)
            End Sub)
        Assert.Equal({"メールを完全に削除しますか？"}, Boxes)
        Assert.Equal("agenda.txt", Path.GetFileName(attachOpened.Single()))
        ' A viewed mail's window is titled with its subject, a reply window with 返信 and Re:
        ' without a space, and a forward window with 転送 and Fwd:.
        Assert.Equal({"会議の案内|会議の案内", "転送|Fwd:会議の案内", "返信|Re:会議の案内", "返信|Re:雑談"}, windows.OrderBy(Function(s) s, StringComparer.Ordinal))
        Assert.Equal("会議の案内", prop)
        Assert.False(File.Exists(Path.Combine(Root, "acc1", "受信", names(0))))
        ' The remaining lines keep their order, and the copy is still listed.
        Assert.Equal({names(1), names(2), "copy-" & names(0)}, Index("\acc1\受信").Select(Function(l) l(4)))
    End Sub

    <Fact>
    Public Sub RelatedMailsListThreadAcrossFoldersAndOpenWithAttachmentAndProperties()
        App.Fresh()
        Dim listed As String() = Nothing, again As String() = Nothing, prop As String = Nothing
        RunUI(
            Sub()
                Dim main = StartMain()
                NewAccount(main, "acc1")
                ' The thread: t1 starts it, t2 answers t1 in 受信, and t3 in 送信 references both; z
                ' is unrelated.
                PutMails(main, "\acc1\送信", Mail("返事2", headers:="Message-ID: <t3@x>" & vbCrLf & "References: <t1@x> <t2@x>" & vbCrLf))
                PutMails(main, "\acc1\受信", Mail("最初", headers:="Message-ID: <t1@x>" & vbCrLf),
                         Mail("返事1", headers:="Message-ID: <t2@x>" & vbCrLf & "In-Reply-To: <t1@x>" & vbCrLf & "References: <t1@x>" & vbCrLf, attach:="memo.txt"),
                         Mail("無関係", headers:="Message-ID: <z@x>" & vbCrLf))
                Click(Grid(main), 0)
                main.関連メール表示SToolStripMenuItem.PerformClick()
                Pump()
                Dim r = Application.OpenForms.OfType(Of frmReferences).Single()
                Dim g = Grid(r)
                listed = g.Rows.Cast(Of DataGridViewRow).Select(Function(x) CStr(x.Cells("clmSubject").Value)).ToArray()
                ' The reply is found by subject, since the order of the list is not checked.
                Dim reply = g.Rows.Cast(Of DataGridViewRow).Single(Function(x) CStr(x.Cells("clmSubject").Value) = "返事1").Index
                Click(g, reply)
                SelectAttach(r.lvwAttach, "memo.txt")
                WhenShown(Of frmAlertAttach)(Sub(a) a.btnYes.PerformClick())
                r.開くOToolStripMenuItem.PerformClick()
                Assert.Equal("memo.txt", Path.GetFileName(Shelled().Single()))
                ' btnOK opens the selected related mail.
                r.btnOK.PerformClick()
                Pump()
                Assert.Equal({"返事1"}, Opened().Select(Function(f) f.txtSubject.Text))
                r.プロパティPToolStripMenuItem.PerformClick()
                Pump()
                prop = Application.OpenForms.OfType(Of frmProperty).Single().lvwProperty.Items.Cast(Of ListViewItem).Single(Function(i) i.Text = "件名").SubItems(1).Text
                r.Close()
                ' From the last mail of the thread through 操作>関連メール表示.
                main.treFolders.SelectedNode = Node(main, "\acc1\送信")
                Pump()
                Click(Grid(main), 0)
                ' tsmReferences is the 操作 menu's way to the same list, started here from the last
                ' mail of the thread.
                main.tsmReferences.PerformClick()
                Pump()
                again = Grid(Application.OpenForms.OfType(Of frmReferences).Single()).Rows.Cast(Of DataGridViewRow).Select(Function(x) CStr(x.Cells("clmSubject").Value)).ToArray()
            End Sub)
        Assert.Empty(Boxes)
        Assert.Equal({"最初", "返事1", "返事2"}, listed.OrderBy(Function(s) s, StringComparer.Ordinal))
        ' Both starting points list the same three mails, and the unrelated one is left out.
        Assert.Equal({"最初", "返事1", "返事2"}, again.OrderBy(Function(s) s, StringComparer.Ordinal))
        Assert.Equal("返事1", prop)
    End Sub

    ''' <summary>
    ''' The HTML part opened from frmReferences' attachment list gets its inline image linked, as it
    ''' does in the main window: AttachFileOpen looked at the main window's list for temp.html.
    ''' </summary>
    <Fact>
    Public Sub HtmlPartOpenedFromRelatedMailsLinksItsImage()
        App.Fresh()
        ' The img refers by cid to the Content-ID of the image part below.
        Dim html As String = "<p>画像<img src=""cid:pic1@x""></p>"
        Dim m As String = "From: a@example.com" & vbCrLf & "To: acc1@localhost" & vbCrLf & "Subject: html" & vbCrLf & "Message-ID: <h1@x>" & vbCrLf &
            "MIME-Version: 1.0" & vbCrLf & "Content-Type: multipart/mixed; boundary=""b1""" & vbCrLf & vbCrLf &
            "--b1" & vbCrLf & "Content-Type: text/html; charset=UTF-8" & vbCrLf & "Content-Transfer-Encoding: base64" & vbCrLf & vbCrLf &
            Convert.ToBase64String(Encoding.UTF8.GetBytes(html)) & vbCrLf &
            "--b1" & vbCrLf & "Content-Type: image/png; name=""pic.png""" & vbCrLf & "Content-ID: <pic1@x>" & vbCrLf &
            "Content-Transfer-Encoding: base64" & vbCrLf & vbCrLf & "iVBORw0KGgo=" & vbCrLf & "--b1--" & vbCrLf
        RunUI(
            Sub()
                Dim main = StartMain()
                NewAccount(main, "acc1")
                PutMails(main, "\acc1\受信", m)
                Click(Grid(main), 0)
                main.関連メール表示SToolStripMenuItem.PerformClick()
                Pump()
                Dim r = Application.OpenForms.OfType(Of frmReferences).Single()
                Click(Grid(r), 0)
                SelectAttach(r.lvwAttach, "temp.html")
                WhenShown(Of frmAlertAttach)(Sub(a) a.btnYes.PerformClick())
                r.開くOToolStripMenuItem.PerformClick()
                Shelled()
            End Sub)
        Assert.Empty(Boxes)
        Dim opened As String = Shelled().Single()
        Assert.Equal("temp.html", Path.GetFileName(opened))
        ' The cid reference is replaced with the image's file name, and that file is written next
        ' to temp.html.
        Assert.Contains("<img src=""pic.png"">", File.ReadAllText(opened))
        Assert.True(File.Exists(Path.Combine(Path.GetDirectoryName(opened), "pic.png")))
    End Sub

    ''' <summary>Types name into the tree's label editor that BeginEdit opened and ends the edit.</summary>
    Private Shared Sub TypeLabel(tree As TreeView, name As String)
        ' edit_text_box is a private field of Mono's TreeView; EndEdit(False) commits the typed
        ' text instead of cancelling.
        Dim box = CType(GetType(TreeView).GetField("edit_text_box", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(tree), TextBox)
        box.Text = name
        tree.SelectedNode.EndEdit(False)
        Pump()
    End Sub

    ''' <summary>Ctrl+key as it reaches the tree: Mono takes the held Ctrl from its X11 keyboard state.</summary>
    Private Shared Sub PressCtrl(c As Control, key As Keys)
        ' The high bit of the Ctrl entry in Mono's X11 key state table makes Ctrl read as held
        ' during Press, and the entry is reset afterwards.
        Dim kb As Object = Type.GetType("System.Windows.Forms.XplatUIX11, System.Windows.Forms").GetField("Keyboard", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).GetValue(Nothing)
        Dim state = CType(kb.GetType.GetField("key_state_table", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(kb), Byte())
        state(Keys.ControlKey) = &H80
        Press(c, Keys.Control Or key)
        state(Keys.ControlKey) = 0
    End Sub

    Private Shared Function Children(n As TreeNode) As String()
        Return n.Nodes.Cast(Of TreeNode).Select(Function(c) c.Text).ToArray()
    End Function

    <Fact>
    Public Sub FoldersRebuildFromDiskRenameMoveAndOpenInShell()
        App.Fresh()
        Dim order As String() = Nothing
        RunUI(
            Sub()
                Dim main = StartMain()
                NewAccount(main, "acc1")
                ' Folders made outside the program come in with フォルダーファイルの再構成.
                For Each d In {"a", "b", "b/c"}
                    Directory.CreateDirectory(Path.Combine(Root, "acc1", "受信", d))
                    File.WriteAllText(Path.Combine(Root, "acc1", "受信", d, "index.txt"), "")
                Next
                main.フォルダーファイルの再構成QToolStripMenuItem.PerformClick()
                Pump()
                Dim acc = Node(main, "\acc1")
                ' The rebuilt tree takes the order of the disk.
                Assert.Equal({"ごみ箱", "保存", "受信", "送信"}, Children(acc).OrderBy(Function(s) s, StringComparer.Ordinal))
                Assert.Equal({"a", "b"}, Children(Node(main, "\acc1\受信")).OrderBy(Function(s) s))
                Assert.NotNull(Node(main, "\acc1\受信\b\c"))
                ' Each rebuilt folder gets a line "path,0" in folders.txt.
                Assert.Contains("\acc1\受信\b\c,0", ReadSjis("folders.txt"))
                ' Rename by menu and by F2; special folders are refused.
                main.treFolders.SelectedNode = Node(main, "\acc1\受信\a")
                main.フォルダー名の変更NToolStripMenuItem.PerformClick()
                ' The menu item starts the label edit that TypeLabel completes.
                TypeLabel(main.treFolders, "a2")
                main.treFolders.SelectedNode = Node(main, "\acc1\受信\b")
                Press(main.treFolders, Keys.F2)
                TypeLabel(main.treFolders, "b2")
                main.treFolders.SelectedNode = Node(main, "\acc1\送信")
                ' For 送信, both F2 and the menu item are refused, which gives the two boxes checked
                ' at the end.
                Press(main.treFolders, Keys.F2)
                main.フォルダー名の変更NToolStripMenuItem.PerformClick()
                Assert.True(Directory.Exists(Path.Combine(Root, "acc1", "受信", "a2")))
                Assert.True(Directory.Exists(Path.Combine(Root, "acc1", "受信", "b2", "c")))
                Assert.NotNull(Node(main, "\acc1\受信\b2\c"))
                ' Up and down by menu and by Ctrl+arrow: the third folder of the account goes to 2nd, 4th, 3rd, 4th place.
                Dim moved As String = acc.Nodes(2).Text
                Dim others = Children(acc).Where(Function(c) c <> moved).ToArray()
                Dim placed = Function(i As Integer) others.Take(i).Concat({moved}).Concat(others.Skip(i)).ToArray()
                main.treFolders.SelectedNode = acc.Nodes(2)
                ' Up once moves the folder from index 2 to 1.
                main.上へUToolStripMenuItem.PerformClick()
                Assert.Equal(placed(1), Children(acc))
                ' Two Ctrl+Down presses move it from 1 to 3.
                PressCtrl(main.treFolders, Keys.Down)
                PressCtrl(main.treFolders, Keys.Down)
                Assert.Equal(placed(3), Children(acc))
                PressCtrl(main.treFolders, Keys.Up)
                Assert.Equal(placed(2), Children(acc))
                ' Back from 2 to 3, and the moved folder stays selected.
                main.フォルダーを下へ移動LToolStripMenuItem.PerformClick()
                Assert.Equal(placed(3), Children(acc))
                Assert.Equal(moved, main.treFolders.SelectedNode.Text)
                order = Children(acc)
                main.treFolders.SelectedNode = Node(main, "\acc1\受信\b2")
                main.エクスプローラで開くXToolStripMenuItem.PerformClick()
                ' The folder's disk path is handed to the shell.
                Assert.Equal({Path.Combine(Root, "acc1", "受信", "b2")}, Shelled())
            End Sub)
        Assert.Equal({"このフォルダーの名前は変更できません。" & vbCrLf & "画面設定から変更してください。"}, Boxes.Distinct())
        Assert.Equal(2, Boxes.Count)
        Dim lines = ReadSjis("folders.txt").Where(Function(l) l.StartsWith("\acc1\")).Select(Function(l) l.Split(","c)(0)).ToArray()
        ' Lines with exactly two backslashes are the account's own folders, and they must follow
        ' the final order of the tree.
        Assert.Equal(order.Select(Function(c) "\acc1\" & c), lines.Where(Function(l) l.Count(Function(c) c = "\"c) = 2))
        Assert.Contains("\acc1\受信\b2\c", lines)
        Assert.Contains("\acc1\受信\a2", lines)
    End Sub
End Class
