' frmPass, frmVersion, frmProperty, frmSettingFont2 and frmHTMLLink, each reached the way
' a user reaches it.
Public Class DialogWindowTests

    ''' <summary>A font the chooser offers whose name Shift_JIS env.txt keeps as it is.</summary>
    Private Shared Function AsciiFont(f As frmSettingFont2) As String
        Return f.cmbFont.Items.Cast(Of String).First(Function(n) n.All(Function(c) AscW(c) < 128))
    End Function

    <Fact>
    Public Sub StartupPasswordRefusesWrongOneAndLetsRightOneIn()
        ' The right password is stored below under LP as the Base64 of its UTF-8 bytes, and both
        ' attempts then start from this same settings file.
        App.Fresh()
        WriteSettings(Path.Combine(Root, "env.txt"), "LP", Convert.ToBase64String(Encoding.UTF8.GetBytes("Pa55word")))
        ' opened starts as True, so the first Assert.False can only pass if the UI run really
        ' reached the line that sets it.
        Dim opened As Boolean = True
        RunUI(
            Sub()
                ' Differs only in case: Option Compare Text must not let it through.
                WhenShown(Of frmPass)(
                    Sub(f)
                        ' The typed password differs from the stored one only in letter case.
                        f.txtPass.Text = "pa55word"
                        f.btnOK.PerformClick()
                    End Sub)
                Dim main = StartMain()
                ' A refused login counts if main is either disposed or left hidden.
                opened = Not main.IsDisposed AndAlso main.Visible
            End Sub)
        Assert.False(opened)
        RunUI(
            Sub()
                WhenShown(Of frmPass)(
                    Sub(f)
                        f.txtPass.Text = "Pa55word"
                        f.btnOK.PerformClick()
                    End Sub)
                Dim main = StartMain()
                ' The accepted login also has to leave main enabled, so a window that is shown but
                ' still blocked does not pass.
                opened = Not main.IsDisposed AndAlso main.Visible AndAlso main.Enabled
            End Sub)
        Assert.True(opened)
        ' Boxes stays empty: neither the refusal nor the accepted login recorded a message box.
        Assert.Empty(Boxes)
    End Sub

    <Fact>
    Public Sub VersionWindowShowsNameAndVersionAndCloses()
        App.Fresh()
        RunUI(
            Sub()
                Dim main = StartMain()
                main.バージョン情報VToolStripMenuItem.PerformClick()
                ' The lookup comes after Pump, and Single fails if the menu click left no
                ' frmVersion open or more than one.
                Pump()
                Dim v = Application.OpenForms.OfType(Of frmVersion).Single()
                Assert.Equal("PuffMailer", v.lblName.Text)
                ' The version label only has to contain the assembly version, so text around it is
                ' allowed.
                Assert.Contains(GetType(frmMain).Assembly.GetName().Version.ToString, v.lblVersion.Text)
                v.btnOK.PerformClick()
                Pump()
                ' OK has to dispose the window, not just hide it.
                Assert.True(v.IsDisposed)
            End Sub)
        Assert.Empty(Boxes)
    End Sub

    <Fact>
    Public Sub PropertyWindowShowsHeadersOfStoredMail()
        App.Fresh()
        RunUI(
            Sub()
                Dim main = StartMain()
                NewAccount(main, "acc1")
                Dim folder As String = Path.Combine(Root, "acc1", "受信")
                ' The subject is written as a UTF-8 B encoded word, so reading plain テスト under 件名
                ' shows that the property window decodes the header.
                File.WriteAllText(Path.Combine(folder, "m1.txt"),
                    "Message-ID: <m1@example.jp>" & vbCrLf & "From: a@example.jp" & vbCrLf & "To: b@example.jp" & vbCrLf &
                    "Subject: =?UTF-8?B?" & Convert.ToBase64String(Encoding.UTF8.GetBytes("テスト")) & "?=" & vbCrLf &
                    "Date: Tue, 15 Dec 2026 10:00:00 +0900" & vbCrLf & vbCrLf & "body" & vbCrLf)
                ' index.txt fields are comma separated: subject, sender, recipient, time, file
                ' name, Message-ID, UID and so on. UID-1 appears only here, so the UID entry has
                ' to come from the index, not from the mail file.
                File.WriteAllText(Path.Combine(folder, "index.txt"),
                    "テスト,a@example.jp,b@example.jp,2026/12/15 10:00:00,m1.txt,<m1@example.jp>,UID-1,,,1,," & vbCrLf)
                ' Nodes(0) is the tree's root, and the account's first child is its 受信 folder,
                ' which the mail above was written into.
                main.treFolders.SelectedNode = main.treFolders.Nodes(0).Nodes.Cast(Of TreeNode).Single(Function(n) n.Text = "acc1").Nodes(0)
                Pump()
                ' The grid is found by name, searching child controls recursively, and row 0 is
                ' selected so that プロパティ has a mail to show.
                CType(main.Controls.Find("dgvMain", True)(0), DataGridView).Rows(0).Selected = True
                main.プロパティPToolStripMenuItem.PerformClick()
                Pump()
                Dim p = Application.OpenForms.OfType(Of frmProperty).Single()
                Dim items = p.lvwProperty.Items.Cast(Of ListViewItem).ToDictionary(Function(i) i.Text, Function(i) i.SubItems(1).Text)
                Assert.Equal("テスト", items("件名"))
                Assert.Equal("UID-1", items("UID"))
                Assert.Equal("<m1@example.jp>", items("Message-ID"))
                Assert.Contains("From: a@example.jp", p.txtHeader.Text)
                ' The raw header is shown for reading only.
                Assert.True(p.txtHeader.ReadOnly)
            End Sub)
        Assert.Empty(Boxes)
    End Sub

    <Fact>
    Public Sub FontChoiceReachesPrintSettingAndScreenFontLabel()
        App.Fresh()
        ' A first choice of print font: both values are empty in env.txt.
        WriteSettings(Path.Combine(Root, "env.txt"), "PrintFont,PrintFontSize", ",")
        ' name and label are set inside the UI run and checked only after it has returned.
        Dim name As String = ""
        Dim label As String = ""
        RunUI(
            Sub()
                Dim main = StartMain()
                ' This handler answers the frmSettingFont2 that 印刷フォント設定 opens, so it is
                ' registered before that menu click.
                WhenShown(Of frmSettingFont2)(
                    Sub(f)
                        name = AsciiFont(f)
                        f.cmbFont.SelectedItem = name
                        f.cmbSize.Text = "10.5"
                        f.btnOK.PerformClick()
                    End Sub)
                main.印刷フォント設定FToolStripMenuItem.PerformClick()
                Pump()
                ' frmSettingFont's btnChange2 opens a second frmSettingFont2, answered by the
                ' inner handler with size 12, and lblF2 is read after that chooser has closed.
                WhenShown(Of frmSettingFont)(
                    Sub(s)
                        WhenShown(Of frmSettingFont2)(
                            Sub(f)
                                f.cmbFont.SelectedItem = name
                                f.cmbSize.Text = "12"
                                f.btnOK.PerformClick()
                            End Sub)
                        s.btnChange2.PerformClick()
                        label = s.lblF2.Text
                        s.btnOK.PerformClick()
                    End Sub)
                main.フォントFToolStripMenuItem1.PerformClick()
                Pump()
            End Sub)
        Assert.Empty(Boxes)
        ' The label joins the font name and the size with a comma, for example name followed by
        ' ",12".
        Assert.Equal(name & ",12", label)
        Dim env = ReadSjis("env.txt")
        ' Only the print size 10.5 is checked in env.txt; for the screen font only the name
        ' written under FontMain is checked.
        Assert.Contains("PrintFont:" & name, env)
        Assert.Contains("PrintFontSize:10.5", env)
        Assert.Contains("FontMain:" & name, env)
    End Sub

    <Fact>
    Public Sub LinkChosenInLinkDialogWrapsComposeSelection()
        App.Fresh()
        Dim text As String = ""
        RunUI(
            Sub()
                Dim main = StartMain()
                NewAccount(main, "acc1")
                ' The account node itself is selected before 新規メール作成, not one of its folders.
                main.treFolders.SelectedNode = main.treFolders.Nodes(0).Nodes.Cast(Of TreeNode).Single(Function(n) n.Text = "acc1")
                Pump()
                main.新規メール作成NToolStripMenuItem.PerformClick()
                Pump()
                Dim m = Application.OpenForms.OfType(Of frmNewMail).Single()
                m.txtMain.Text = "ここ"
                ' The whole body is selected, so the link has to wrap all of it.
                m.txtMain.SelectAll()
                ' tsbTag opens frmHTML, and its btnL opens the frmHTMLLink that the handler below
                ' answers.
                m.tsbTag.PerformClick()
                Pump()
                WhenShown(Of frmHTMLLink)(
                    Sub(f)
                        f.txtURL.Text = "http://example.jp/"
                        f.btnOK.PerformClick()
                    End Sub)
                Application.OpenForms.OfType(Of frmHTML).Single().btnL.PerformClick()
                Pump()
                text = m.txtMain.Text
            End Sub)
        Assert.Empty(Boxes)
        ' The selection ends up wrapped in an upper-case A tag, with the chosen address as its
        ' href.
        Assert.Equal("<A href=""http://example.jp/"">ここ</A>", text)
    End Sub
End Class
