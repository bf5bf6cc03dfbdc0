Public Class StartTests

    <Fact>
    Public Sub MainWindowShowsFolderTreeFromFoldersTxt()
        App.Fresh()
        RunUI(
            Sub()
                Dim main = StartMain()
                NewAccount(main, "acc1")
                main.Close()
                Pump()
            End Sub)
        Assert.Contains(ReadSjis("folders.txt"), Function(l) l.StartsWith("\acc1,"))
        RunUI(
            Sub()
                Dim main = StartMain()
                Assert.True(main.Visible)
                Dim acc = main.treFolders.Nodes(0).Nodes.Cast(Of TreeNode).Single(Function(n) n.Text = "acc1")
                Assert.Equal(4, acc.Nodes.Count)
            End Sub)
        Assert.Empty(Boxes)
    End Sub
End Class
