' The data files a first start needs (src/data, copied beside the exe by the build).
Public Class FirstStartDataTests

    <Fact>
    Public Sub FirstStartOpensWithoutErrorBoxAndSettingsSave()
        App.Fresh()
        RunUI(
            Sub()
                ' StartMain on a freshly emptied root is the first start that these data files
                ' have to support.
                StartMain()
                Assert.Empty(Boxes)
                ' The folder constants must match the four names that the account folders get on
                ' disk.
                Assert.Equal({"受信", "送信", "保存", "ごみ箱"}, {FOLDERRECEIVE, FOLDERSEND, FOLDERSAVE, FOLDERTRASH})
                Assert.Equal({"iso-2022-jp", "base64", "utf-8"}, {DEFAULTCHARSET, DEFAULTMIME, DEFAULTRECEIVECODE})
                ' 設定>環境設定 OK writes env.txt through WriteSettings, which needs the file to exist.
                WhenShown(Of frmSettingEnv)(Sub(f) f.btnOK.PerformClick())
                My.Forms.frmMain.環境設定EToolStripMenuItem.PerformClick()
                Pump()
            End Sub)
        Assert.Empty(Boxes)
        ' Each setting has to appear exactly once after saving, and the receive charset is written
        ' as UTF-8 in upper case, although DEFAULTRECEIVECODE holds lower-case utf-8.
        Assert.Single(ReadSjis("env.txt"), Function(l) l = "DefaultReceiveCharset:UTF-8")
        Assert.Single(ReadSjis("env.txt"), Function(l) l = "FolderTrash:ごみ箱")
    End Sub

    <Fact>
    Public Sub NewAccountGetsFourNamedFoldersAndStartsAgainCleanly()
        Dim names As String() = {"受信", "送信", "保存", "ごみ箱"}
        App.Fresh()
        RunUI(
            Sub()
                Dim main = StartMain()
                NewAccount(main, "acc1")
                main.Close()
                Pump()
            End Sub)
        For Each n As String In names
            ' Each of the four folders needs its own index.txt, and n is passed so that a failure
            ' names the folder.
            Assert.True(File.Exists(Path.Combine(Root, "acc1", n, "index.txt")), n)
        Next
        RunUI(
            Sub()
                Dim main = StartMain()
                Dim acc = main.treFolders.Nodes(0).Nodes.Cast(Of TreeNode).Single(Function(n) n.Text = "acc1")
                ' After the restart the tree has to list the folders in the same order as names.
                Assert.Equal(names, acc.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray())
            End Sub)
        Assert.Empty(Boxes)
    End Sub
End Class
