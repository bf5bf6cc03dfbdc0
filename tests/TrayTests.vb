' Job 25: minimising puts the window into the tray (env Minimize:0); the tray's 開く brings it back, rebuilds the
' tree and shows the status bar.
Public Class TrayTests

    <Fact>
    Public Sub MinimiseGoesToTrayAndOpenRestoresWithNewTree()
        App.Fresh()
        ' Minimising needs a window manager; xvfb-run gives none, so icewm is started on the test's display.
        Dim wm = Diagnostics.Process.Start(New Diagnostics.ProcessStartInfo("icewm") With {.UseShellExecute = False, .RedirectStandardError = True})
        Try
            Threading.Thread.Sleep(1500)
            RunUI(
                Sub()
                    Dim main = StartMain()
                    NewAccount(main, "acc1")
                    Dim icon = Function() CType(GetType(frmMain).GetField("PvNotifyIcon", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(main), NotifyIcon)
                    For Each folder As String In {"new1", "new2"}
                        ' Iconified through the window manager, as its minimise button does (WindowState is
                        ' not read here: reading it is not the user's path under Mono).
                        Xdo("search --name ""^PuffMailer"" windowminimize")
                        WaitFor(Function() icon() IsNot Nothing AndAlso icon().Visible AndAlso Not main.ShowInTaskbar, 10)
                        Dim oldRoot As TreeNode = main.treFolders.Nodes(0)
                        Directory.CreateDirectory(Path.Combine(Root, "acc1", "保存", folder))
                        File.WriteAllText(Path.Combine(Root, "acc1", "保存", folder, "index.txt"), "")
                        File.AppendAllText(Path.Combine(Root, "folders.txt"), "\acc1\保存\" & folder & ",0" & vbCrLf, Encoding.GetEncoding("Shift_JIS"))

                        main.開くOToolStripMenuItem3.PerformClick()
                        WaitFor(Function() main.ShowInTaskbar, 10)
                        ' NotifyBack rebuilt the tree from folders.txt and kept the selected folder.
                        Assert.NotSame(oldRoot, main.treFolders.Nodes(0))
                        Assert.Equal(folder, main.treFolders.Nodes(0).Nodes(0).Nodes(2).LastNode.Text)
                        Assert.Equal("\acc1", main.treFolders.SelectedNode.FullPath)
                        ' The status bar shows NotifyBack's text on screen (under Mono it stayed blank, stacked
                        ' under the split container of the recreated window).
                        Dim r = main.StatusStrip1.RectangleToScreen(main.tbsUnder1.Bounds)
                        Using bmp As New Drawing.Bitmap(r.Width, r.Height)
                            WaitFor(Function()
                                        Using g = Drawing.Graphics.FromImage(bmp)
                                            g.CopyFromScreen(r.Location, Drawing.Point.Empty, r.Size)
                                        End Using
                                        Return (From x In Enumerable.Range(0, r.Width) From y In Enumerable.Range(0, r.Height) Select bmp.GetPixel(x, y)).Distinct().Count() > 1
                                    End Function, 5)
                        End Using
                    Next
                End Sub)
        Finally
            wm.Kill()
        End Try
        Assert.Empty(Boxes)
    End Sub
End Class
