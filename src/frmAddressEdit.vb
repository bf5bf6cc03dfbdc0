' Edits one address entry in a dialog. The constructor fills the group list from a space-separated
' string and builds a group tree from the backslash paths in addressf.txt, all under a root node.
' The user moves tree groups into the list or removes them. OK validates the name and address,
' strips commas and stores a comma-joined row that NewRow exposes. Option Compare Text makes the =
' string comparisons here ignore case.
Option Compare Text

Public Class frmAddressEdit
    Private Ret As String

    Public Sub New(strName As String, strAddress As String, strMemo As String, strGroup As String, Optional booComment As Boolean = True)
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        Dim srdReader As IO.StreamReader = Nothing
        Dim strBuf As String = ""
        Dim strGroupArr As String()

        ' グループセットアップ
        strGroupArr = strGroup.Split(" ")
        ' Blank tokens and the root name are skipped, so "Work\A  Home" yields the items "Work\A"
        ' and "Home".
        For Each strItem As String In strGroupArr
            If Trim(strItem) <> "" And Trim(strItem) <> "全てのアドレス" Then lstGroup.Items.Add(strItem)
        Next

        ' グループのツリー構築
        Try
            Dim nodContainer As New TreeNode
            nodContainer.Text = "全てのアドレス"
            treAddress.Nodes.Add(nodContainer)
            ' Other nodes are selected inside GroupNode by comparing their FullPath to strGroup,
            ' which includes the root prefix such as "全てのアドレス\Work".
            If strGroup = "全てのアドレス" Then treAddress.SelectedNode = nodContainer

            srdReader = New IO.StreamReader(ROOTPATH & "\" & "addressf.txt", System.Text.Encoding.GetEncoding("Shift-jis"))

            ' Peek returns -1 at end of stream. Empty lines are skipped so they never become
            ' nameless nodes.
            While srdReader.Peek() >= 0
                strBuf = srdReader.ReadLine()
                If strBuf = "" Then Continue While
                Call GroupNode(strBuf, nodContainer, strGroup)
            End While

            srdReader.Close()
            srdReader = Nothing

            treAddress.ExpandAll()
        Catch ex As Exception
            ' The reader is still Nothing if opening the file failed, so errors from Close are
            ' swallowed here.
            Try
                srdReader.Close()
                srdReader = Nothing
            Catch
            End Try
            MsgBox("アドレスフォルダファイル(addressf.txt)の読み込みに失敗しました。" & vbCrLf & ex.Message)
        End Try

        txtName.Text = strName
        txtAddress.Text = strAddress
        txtMemo.Text = strMemo

        If Not booComment Then Label5.Visible = False
    End Sub

    ''' <summary>
    ''' Recursively inserts one path one segment at a time and reuses existing children so lines
    ''' merge. For example, "全てのアドレス\Work\A" skips the root segment, then finds or creates "Work"
    ''' under the root, then "A" under "Work".
    ''' </summary>
    Private Sub GroupNode(strPath As String, nodParent As TreeNode, strSelected As String)
        Dim strPathNext As String = ""
        Dim strNodePath As String = ""
        Dim nodChain As TreeNode

        If strPath = "全てのアドレス" Then Exit Sub

        ' A path starting with "\" has IndexOf 0 and is treated as one whole segment.
        If strPath.IndexOf("\") > 0 Then
            strNodePath = strPath.Substring(0, strPath.IndexOf("\"))
        Else
            strNodePath = strPath
        End If

        If strNodePath = "全てのアドレス" Then
            ' This branch only runs when a "\" follows the root name, because a path that is
            ' exactly the root name exited above, so the Substring stays in range.
            strPathNext = strPath.Substring(strNodePath.Length + 1, strPath.Length - (strNodePath.Length + 1))
            Call GroupNode(strPathNext, nodParent, strSelected)
        Else
            ' すでに追加されたノードはここから追加
            For Each nodChild As TreeNode In nodParent.Nodes
                If nodChild.Text = strNodePath Then
                    If strPath.Length > strNodePath.Length Then
                        strPathNext = strPath.Substring(strNodePath.Length + 1, strPath.Length - (strNodePath.Length + 1))
                        Call GroupNode(strPathNext, nodChild, strSelected)
                    Else
                        ' The path ends at a node that already exists, so nothing is added and its
                        ' selection is not checked again.
                        Exit Sub
                    End If
                    Exit Sub
                End If
            Next

            nodChain = New TreeNode
            nodChain.Text = strNodePath
            nodParent.Nodes.Add(nodChain)

            ' Only newly created nodes are compared to the requested group for selection.
            If nodChain.FullPath = strSelected Then treAddress.SelectedNode = nodChain

            If strPath.Length > strNodePath.Length Then
                strPathNext = strPath.Substring(strNodePath.Length + 1, strPath.Length - (strNodePath.Length + 1))
                Call GroupNode(strPathNext, nodChain, strSelected)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Close of a modal dialog keeps the form alive for NewRow; Ret stays as it was, so it is Nothing unless OK
    ''' succeeded.
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Dim strName As String = Trim(txtName.Text)
        Dim strAddress As String = Trim(txtAddress.Text)
        Dim strMemo As String = Trim(txtMemo.Text)
        Dim strGroup As String = ""
        ' Name and address may not contain characters that are invalid in file names.
        Dim chrPath() As Char = IO.Path.GetInvalidFileNameChars()

        ' チェック
        If strName = "" Then
            MsgBox("名前を入力してください。")
            Exit Sub
        End If
        If strName.IndexOfAny(chrPath) > -1 Then
            MsgBox("名前に使用できない文字が使われています。")
            Exit Sub
        End If
        If strAddress = "" Then
            MsgBox("アドレスを入力してください。")
            Exit Sub
        End If
        If strAddress.IndexOfAny(chrPath) > -1 Then
            MsgBox("アドレスに使用できない文字が使われています。")
            Exit Sub
        End If
        ' An "@" must be present and must not be the first character.
        If strAddress.IndexOf("@") <= 0 Then
            MsgBox("アドレスが正しくありません。")
            Exit Sub
        End If

        ' グループ作成
        For Each strItem As String In lstGroup.Items
            ' The root prefix is removed from each item and the items are space-joined, so
            ' "Work\A" and "Home" give "Work\A Home ".
            strGroup &= strItem.Replace("全てのアドレス\", "") & " "
        Next

        ' カンマのサニタイズ
        strName = strName.Replace(",", "、")
        ' Commas are removed so the row keeps exactly four comma-separated fields. The name and
        ' memo get an ideographic comma instead, and the address simply drops them.
        strAddress = strAddress.Replace(",", "")
        strMemo = strMemo.Replace(",", "、")

        Ret = strName & "," & strAddress & "," & strMemo & "," & strGroup
        Me.Close()
    End Sub

    ReadOnly Property NewRow As String
        Get
            Return Ret
        End Get
    End Property

    Private Sub txtAddress_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtAddress.KeyPress
        ' Character codes 3 and 22 (Ctrl+C and Ctrl+V) and backspace pass unfiltered. Pasted text
        ' skips the character check, so btnOK_Click validates again.
        If Asc(e.KeyChar) = 3 Or Asc(e.KeyChar) = 22 Then Exit Sub

        If e.KeyChar <> Chr(8) Then
            If Not System.Text.RegularExpressions.Regex.IsMatch(e.KeyChar, "[-_.a-zA-Z0-9@]") Then
                e.KeyChar = ""
            End If
        End If
    End Sub

    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click

        Dim strPath As String

        If treAddress.SelectedNode Is Nothing Then
            MsgBox("グループが選択されていません。")
            Exit Sub
        End If

        strPath = Trim(treAddress.SelectedNode.FullPath)

        If strPath = "全てのアドレス" Then
            MsgBox("「全てのアドレス」は登録する必要がありません。")
            Exit Sub
        End If

        ' List entries are stored without the root prefix, the same as in the constructor and
        ' btnOK_Click.
        strPath = Trim(strPath.Replace("全てのアドレス\", ""))

        ' The same group or a listed descendant is rejected. A listed ancestor is replaced by the
        ' deeper path: with "Work" listed, adding "Work\A" overwrites it.
        For i As Integer = 0 To lstGroup.Items.Count - 1
            If Trim(lstGroup.Items(i).ToString) = strPath Then
                MsgBox("すでに同じグループが登録されています。")
                Exit Sub
            End If
            If Trim(lstGroup.Items(i).ToString).StartsWith(strPath & "\") Then
                MsgBox("すでに下位のグループに登録されています。")
                Exit Sub
            End If
            If strPath.StartsWith(Trim(lstGroup.Items(i).ToString) & "\") Then
                lstGroup.Items(i) = strPath
                Exit Sub
            End If
        Next

        lstGroup.Items.Add(strPath)
    End Sub

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        ' SelectedIndex is the lowest selected index, so selected items are removed one by one
        ' until none remain.
        While lstGroup.SelectedItems.Count > 0
            lstGroup.Items.RemoveAt(lstGroup.SelectedIndex)
        End While
    End Sub

    Private Sub frmAddressEdit_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
End Class
