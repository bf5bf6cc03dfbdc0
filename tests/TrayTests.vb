' Job 25: minimising puts the window into the tray (env Minimize:0); the tray's 開く brings it back and rebuilds the tree.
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
                    Dim icon = Function() CType(GetType(frmMain).GetField("PvNotifyIcon", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(main), NotifyIcon)
                    Dim oldRoot As TreeNode = main.treFolders.Nodes(0), rootPath As String = oldRoot.FullPath
                    main.WindowState = FormWindowState.Minimized
                    WaitFor(Function() icon() IsNot Nothing AndAlso Not main.ShowInTaskbar, 10)
                    Pump(1000)
                    Assert.True(icon().Visible)
                    Assert.Equal(FormWindowState.Minimized, main.WindowState)

                    main.開くOToolStripMenuItem3.PerformClick()
                    WaitFor(Function() main.WindowState = FormWindowState.Normal AndAlso main.ShowInTaskbar, 10)
                    ' NotifyBack rebuilt the tree (a new root node) from folders.txt.
                    Assert.NotSame(oldRoot, main.treFolders.Nodes(0))
                    Assert.Equal(rootPath, main.treFolders.Nodes(0).FullPath)
                End Sub)
        Finally
            wm.Kill()
        End Try
    End Sub
End Class
