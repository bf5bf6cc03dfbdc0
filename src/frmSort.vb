' Edits one account's mail sorting rules. The rules are kept one per line in sort.txt under
' ROOTPATH and the account name, and a Sort flag is kept in receive.txt. The constructor copies
' the caller's folder tree, loads the rule lines into lstResults and sets the radio buttons from
' the flag. Nothing is written until OK, which saves the flag and rewrites sort.txt from the list.
' A rule is built in two stages: CreateString turns the input controls into one condition, and
' btnAdd joins the collected conditions and appends the action chosen in cmbSyori. The
' double-click handlers parse the same text back into the controls with regular expressions, so
' the builder and the parsers must keep one format. Option Compare Text makes the = and Select
' Case string comparisons below case-insensitive.
Option Compare Text

Public Class frmSort
    Dim PVIndex As Integer
    ''' <summary>
    ''' Account folder name, used to build the paths of sort.txt and receive.txt under ROOTPATH.
    ''' </summary>
    Dim PvAccount As String
    Dim PvFirstPath As String

    Public Sub New(strAccount As String, strPath As String, treFoldersP As TreeView)

        ' この呼び出しは、デザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

        PvAccount = strAccount
        Dim FirstNode As New TreeNode
        ' Only the first root node of the caller's tree is copied, so the passed TreeView must
        ' have at least one node.
        CopyTree(strPath, treFoldersP.Nodes(0))


        Dim strGyo As String = ""
        ' The reader is opened outside the Try, so the Catch below covers only reading lines and
        ' the Sort setting.
        Dim stmReader As IO.StreamReader = New IO.StreamReader(ROOTPATH & "\" & PvAccount & "\sort.txt", System.Text.Encoding.GetEncoding("Shift-jis"))
        Try
            ' 最後まで繰り返す
            Do Until stmReader.Peek() < 0
                ' テキストファイルの内容を一行ずつ読み取る
                strGyo = stmReader.ReadLine()
                ' Each line becomes one rule item after its outer spaces are trimmed, and a blank
                ' line becomes an empty item.
                lstResults.Items.Add(Trim(strGyo))
            Loop

            stmReader.Close()
            stmReader = Nothing


            Dim Sort As String
            ' Any value other than "0", including an empty one, selects rdo1.
            Sort = ReadSetting(ROOTPATH & "\" & PvAccount & "\receive.txt", "Sort")
            If Sort = "0" Then
                rdo0.Checked = True
            Else
                rdo1.Checked = True
            End If


        Catch ex As Exception
            Try
                stmReader.Close()
                stmReader = Nothing
            Catch

            End Try
            MsgBox("振り分けファイル(sort.txt)読み込みエラー" & vbCrLf & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds nodP and all its descendants under treFolders by copying only the text, not tags or
    ''' images. It also selects the copied node whose FullPath equals strPath. The new node is added
    ''' to its parent before FullPath is read, because FullPath is built from the node's ancestors
    ''' in treFolders. The top-level copy is never compared, so it cannot become the selection.
    ''' </summary>
    Private Sub CopyTree(strPath As String, nodP As TreeNode, Optional nodC As TreeNode = Nothing)
        Dim nodReg As New TreeNode
        nodReg.Text = nodP.Text

        If IsNothing(nodC) = True Then
            treFolders.Nodes.Add(nodReg)
        Else
            nodC.Nodes.Add(nodReg)
            If nodReg.FullPath = strPath Then
                treFolders.SelectedNode = nodReg
            End If
        End If

        For Each tr As TreeNode In nodP.Nodes
            CopyTree(strPath, tr, nodReg)
        Next
    End Sub

    Private Sub btmAdd_Click(sender As Object, e As EventArgs) Handles btmAdd.Click
        Dim strSearch As String = ""
        ' A condition word may not contain a space because the double-click parser splits a rule
        ' at its first space, and it may not contain < or > because those delimit the fields.
        If txtWo.Text.IndexOf("&") > -1 Then
            MsgBox("条件に「&」を使用することはできません。")
            Exit Sub
        ElseIf txtWo.Text.IndexOf(" ") > -1 Then
            MsgBox("条件に「スペース」を使用することはできません。")
            Exit Sub
        ElseIf txtWo.Text.IndexOf("<") > -1 Or txtWo.Text.IndexOf(">") > -1 Then
            MsgBox("条件に「>」又は「<」を使用することはできません。")
            Exit Sub
        ElseIf cmbSyori.Text = "" Then
            MsgBox("処理を選択してください。")
            Exit Sub
        End If

        ' Collected conditions take priority, and the word currently typed is not added. For
        ' example, items A and B become "A<かつ>B".
        If lstJouken.Items.Count > 0 Then
            For intIndex = 0 To lstJouken.Items.Count - 1
                If intIndex < lstJouken.Items.Count - 1 Then
                    strSearch = strSearch & lstJouken.Items(intIndex).ToString & "<かつ>"
                Else
                    strSearch = strSearch & lstJouken.Items(intIndex)
                End If
            Next
        Else
            ' With no collected conditions, the current input controls form a single condition.
            strSearch = CreateString()
        End If

        ' An empty result means CreateString has already shown its message.
        If strSearch = "" Then
            Exit Sub
        End If

        Select Case cmbSyori.Text
            Case "移動"
                If IsNothing(treFolders.SelectedNode) = True Then
                    MsgBox("フォルダを選択してください")
                    Exit Sub
                Else
                    ' Rejects a node with an empty path, a top-level node, and a node whose
                    ' parent's path is empty.
                    If treFolders.SelectedNode.FullPath = "" OrElse IsNothing(treFolders.SelectedNode.Parent) OrElse treFolders.SelectedNode.Parent.FullPath = "" Then
                        MsgBox("アカウントルートフォルダには移動できません")
                        Exit Sub
                    End If
                    ' ROOTPATH is put directly before the node's FullPath, and
                    ' lstResults_MouseDown removes ROOTPATH again to find the node.
                    strSearch = strSearch & " <" & cmbSyori.Text & "><" & ROOTPATH & treFolders.SelectedNode.FullPath & ">"
                End If
            Case "受信せずに削除"
                strSearch = strSearch & " <" & cmbSyori.Text & ">"
            Case "文字色変更", "背景色変更"
                ' Each of R, G and B must be filled in and lie in 0 to 255, so "256" is rejected.
                ' Val returns 0 for text that is not a number.
                If txtR1.Text = "" Or txtG1.Text = "" Or txtB1.Text = "" Or Val(txtR1.Text) > 255 Or Val(txtG1.Text) > 255 Or Val(txtB1.Text) > 255 Or Val(txtR1.Text) < 0 Or Val(txtG1.Text) < 0 Or Val(txtB1.Text) < 0 Then
                    MsgBox("色の指定が正しくありません")
                    Exit Sub
                End If
                ' The color is stored as "R-G-B", for example "<文字色変更><255-0-0>", and the parser
                ' splits it on "-".
                strSearch = strSearch & " <" & cmbSyori.Text & "><" & txtR1.Text & "-" & txtG1.Text & "-" & txtB1.Text & ">"
        End Select


        ' Final form: conditions, one space, then "<action>" or "<action><argument>". After the
        ' rule is added, the builder is reset for the next rule.
        lstResults.Items.Add(strSearch)
        lstJouken.Items.Clear()
        txtWo.Text = ""

    End Sub
    ''' <summary>
    ''' Enables only the inputs that the chosen action uses: the folder tree for a move, the color
    ''' fields for the two color actions, and neither for deletion. It also runs when
    ''' lstResults_MouseDown sets cmbSyori.SelectedItem.
    ''' </summary>
    Private Sub cmbSyori_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbSyori.SelectedIndexChanged

        Select Case cmbSyori.Text
            Case "移動"
                treFolders.Enabled = True
                txtR1.Enabled = False
                txtG1.Enabled = False
                txtB1.Enabled = False
                btnColor1.Enabled = False
            Case "受信せずに削除"
                treFolders.Enabled = False
                txtR1.Enabled = False
                txtG1.Enabled = False
                txtB1.Enabled = False
                btnColor1.Enabled = False
            Case "文字色変更", "背景色変更"
                treFolders.Enabled = False
                txtR1.Enabled = True
                txtG1.Enabled = True
                txtB1.Enabled = True
                btnColor1.Enabled = True
        End Select
    End Sub
    ''' <summary>
    ''' Builds "&lt;flags&gt;&lt;field&gt;が&lt;word&gt;&lt;kind&gt;時" from the input controls, or
    ''' returns an empty string after a message if the field, word or kind is missing.
    ''' </summary>
    Private Function CreateString() As String

        If txtWo.Text = "" Or cmbSelect.Text = "" Or cmbFukumu.Text = "" Then
            MsgBox("条件を指定してください")
            Return ""
        End If

        Dim strWork As String
        ' Flags: both boxes give "<大小半全>", only chkUL gives "<大小>", only chkWN gives "<半全>", and
        ' neither leaves "<>". The parsers below recognise the same three values.
        strWork = "<>"
        If chkUL.Checked = True Then
            If chkWN.Checked = True Then
                strWork = "<大小半全>"
            Else
                strWork = "<大小>"
            End If
        ElseIf chkWN.Checked = True Then
            strWork = "<半全>"
        End If

        Dim strResult As String = ""
        Dim wc As New System.Text.StringBuilder()
        wc.Append(strWork)
        wc.Append("<")
        wc.Append(cmbSelect.Text)
        wc.Append(">が<")
        wc.Append(txtWo.Text)
        wc.Append("><")
        wc.Append(cmbFukumu.Text)
        wc.Append(">時")
        Return wc.ToString()

    End Function
    ''' <summary>
    ''' Validates the word the same way btnAdd does, then adds the current inputs as one more
    ''' condition to lstJouken.
    ''' </summary>
    Private Sub btnAnd_Click(sender As Object, e As EventArgs) Handles btnAnd.Click
        If txtWo.Text.IndexOf("&") > -1 Then
            MsgBox("条件に「&」を使用することはできません。")
            Exit Sub
        ElseIf txtWo.Text.IndexOf(" ") > -1 Then
            MsgBox("条件に「スペース」を使用することはできません。")
            Exit Sub

        ElseIf txtWo.Text.IndexOf(" ") > -1 Then
            MsgBox("条件に「スペース」を使用することはできません。")
            Exit Sub

        ElseIf txtWo.Text.IndexOf("<") > -1 Or txtWo.Text.IndexOf(">") > -1 Then
            MsgBox("条件に「>」又は「<」を使用することはできません。")
            Exit Sub

        End If
        Dim strSearch As String = CreateString()
        If strSearch <> "" Then
            lstJouken.Items.Add(strSearch)
        End If

    End Sub

    Private Sub btnOR_Click(sender As Object, e As EventArgs) Handles btnOR.Click

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Dim SortData As New System.Text.StringBuilder()

        Dim strReceive As String
        If rdo0.Checked = True Then
            strReceive = "0"
        Else
            strReceive = "1"
        End If

        ' The Sort flag is written before sort.txt, so it is kept even if the rule file write
        ' fails.
        WriteSettings(ROOTPATH & "\" & PvAccount & "\receive.txt", "Sort", strReceive)

        '受信メイン情報の保存
        For Each ListData As Object In lstResults.Items
            ' Each rule is followed by CRLF, so reading the file back gives one item per rule.
            SortData.Append(ListData.ToString() & vbCrLf)
        Next

        Try

            'ファイルを開く
            Dim f As Integer = FreeFile()
            ' OpenMode.Output replaces the whole file with the current list contents.
            FileOpen(f, ROOTPATH & "\" & PvAccount & "\sort.txt", OpenMode.Output)
            '内容を書き込む
            Print(f, SortData.ToString())
            'ファイルを閉じる
            FileClose()

            SortData = Nothing
        Catch ex As Exception
            MsgBox("振り分けファイル(sort.txt)の更新に失敗しました。" & vbCrLf & ex.Message)
            SortData = Nothing
        End Try
        ' The form closes even after a failed write, so unsaved edits are lost.
        Me.Close()
    End Sub

    Private Sub btnColor1_Click(sender As Object, e As EventArgs) Handles btnColor1.Click
        Dim cd As New ColorDialog
        Dim strText As String = ""
        If cd.ShowDialog() = DialogResult.OK Then
            lblColor.BackColor = cd.Color
            ' The Byte components become the decimal text of each field, the same form that btnAdd
            ' validates.
            txtR1.Text = cd.Color.R
            txtG1.Text = cd.Color.G
            txtB1.Text = cd.Color.B
        End If

        cd = Nothing
    End Sub

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        If IsNothing(lstResults.SelectedItem) = True Then
        Else
            lstResults.Items.RemoveAt(lstResults.SelectedIndex)
        End If
    End Sub

    ''' <summary>
    ''' SelectedIndex is -1 with no selection, so the test skips both that case and the first item.
    ''' The moved item is reselected, so repeated clicks keep moving it.
    ''' </summary>
    Private Sub btnUP_Click(sender As Object, e As EventArgs) Handles btnUP.Click
        Dim intCount As Integer = lstResults.SelectedIndex
        If intCount > 0 Then
            Dim strItem As String = lstResults.SelectedItem.ToString
            lstResults.Items.RemoveAt(intCount)
            lstResults.Items.Insert(intCount - 1, strItem)
            lstResults.SelectedIndex = intCount - 1
        End If


    End Sub

    Private Sub btnDown_Click(sender As Object, e As EventArgs) Handles btnDown.Click
        If IsNothing(lstResults.SelectedItem) = True Then
        Else
            Dim intCount As Integer = lstResults.SelectedIndex
            ' The last item has nowhere to go, so it stays put.
            If intCount < lstResults.Items.Count - 1 Then
                Dim strItem As String = lstResults.SelectedItem.ToString
                lstResults.Items.RemoveAt(intCount)
                lstResults.Items.Insert(intCount + 1, strItem)
                lstResults.SelectedIndex = intCount + 1
            End If
        End If
    End Sub

    Private Sub lstResults_DisplayMemberChanged(sender As Object, e As EventArgs) Handles lstResults.DisplayMemberChanged

    End Sub

    ''' <summary>
    ''' A left double-click loads the selected rule back into the builder for editing, but the rule
    ''' itself stays in the list.
    ''' </summary>
    Private Sub lstResults_MouseDown(sender As Object, e As MouseEventArgs) Handles lstResults.MouseDown
        If e.Clicks = 2 And e.Button = MouseButtons.Left Then
            Dim intFukumu As Integer = -1
            Dim intSyori As Integer = -1
            Dim intKanma As Integer = -1
            Dim strSearch As String = ""
            Dim strJouken As String = ""
            Dim strSyori As String = ""
            Dim strDou As String = ""
            Dim strItem As String = ""
            Dim intHairetu As Integer = 0
            If lstResults.SelectedItems.Count > 0 Then
                strItem = lstResults.SelectedItems(0).ToString

                ' The first space separates the conditions from the action, since words are not
                ' allowed to contain spaces. A rule without a space is ignored.
                intKanma = strItem.IndexOf(" "c)

                If intKanma < 0 Then

                    Exit Sub
                End If

                strSearch = strItem.Substring(0, intKanma)
                strJouken = strItem.Substring(intKanma + 1, strItem.Length - (intKanma + 1))
                ' Replacing <かつ> with a space lets one Split separate the joined conditions. For
                ' example, "A<かつ>B" gives two parts.
                strSearch = strSearch.Replace("<かつ>", " ")

                Dim m As System.Text.RegularExpressions.Match
                Dim astrSearch() As String = strSearch.Split(" "c)

                lstJouken.Items.Clear()
                ' Several conditions go into lstJouken as they are, and the input fields and color
                ' preview are reset to blank and white.
                If astrSearch.Length > 1 Then
                    For Each strWork As String In astrSearch
                        lstJouken.Items.Add(strWork)
                        txtWo.Text = ""
                        lblColor.BackColor = Color.Transparent
                        txtR1.Text = "255"
                        txtG1.Text = "255"
                        txtB1.Text = "255"
                    Next

                Else

                    ' Lazy groups split "<flags><field>が<word><kind>時". The trailing 時 is
                    ' optional, and fields that do not match come back empty.
                    m = System.Text.RegularExpressions.Regex.Match(strSearch,
                        "^<(?<ULWN>.*?)><(?<select>.*?)>が<(?<wo>.*?)><(?<fukumu>.*?)>時?$",
                        System.Text.RegularExpressions.RegexOptions.Singleline)

                    chkUL.Checked = False
                    chkWN.Checked = False

                    Select Case m.Groups("ULWN").Value
                        Case "大小"
                            chkUL.Checked = True
                        Case "半全"
                            chkWN.Checked = True
                        Case "大小半全"
                            chkUL.Checked = True
                            chkWN.Checked = True
                    End Select

                    cmbSelect.SelectedItem = m.Groups("select").Value
                    txtWo.Text = m.Groups("wo").Value
                    cmbFukumu.SelectedItem = m.Groups("fukumu").Value


                End If

                ' For "<受信せずに削除>" the action is the whole bracket and the argument is empty. For
                ' "<移動><path>" the argument is the path without brackets.
                m = System.Text.RegularExpressions.Regex.Match(strJouken,
                    "^<(?<syori>.*?)><?(?<dou>.*?)>?$",
                    System.Text.RegularExpressions.RegexOptions.Singleline)

                strSyori = m.Groups("syori").Value
                cmbSyori.SelectedItem = strSyori
                strDou = m.Groups("dou").Value
                m = Nothing
            Else
                Exit Sub
            End If

            Select Case strSyori
                Case "移動"
                    SearchNode(treFolders.Nodes(0), strDou.Replace(ROOTPATH, ""))
                Case "文字色変更", "背景色変更"
                    ' Expects exactly three parts, as written by btnAdd.
                    Dim astrDou() As String = strDou.Split("-"c)
                    txtR1.Text = astrDou(0)
                    txtG1.Text = astrDou(1)
                    txtB1.Text = astrDou(2)
                    lblColor.BackColor = Color.FromArgb(CInt(astrDou(0)), CInt(astrDou(1)), CInt(astrDou(2)))
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Depth-first search of nodeP's descendants for the node whose FullPath equals strPath,
    ''' selecting it when found. nodeP itself is never compared.
    ''' </summary>
    Private Sub SearchNode(nodeP As TreeNode, strPath As String)
        '指定フォルダの検索
        For Each nodeC As TreeNode In nodeP.Nodes
            If nodeC.FullPath = strPath Then
                treFolders.SelectedNode = nodeC
                Exit For
            Else
                SearchNode(nodeC, strPath)
            End If
        Next
    End Sub
    Private Sub btnDel_Click(sender As Object, e As EventArgs) Handles btnDel.Click
        If IsNothing(lstJouken.SelectedItem) = True Then
        Else
            ' After removal, the item above becomes selected. Removing the first item leaves
            ' nothing selected.
            Dim intCount As Integer = lstJouken.SelectedIndex - 1
            lstJouken.Items.RemoveAt(lstJouken.SelectedIndex)
            If intCount > -1 Then
                lstJouken.SelectedIndex = intCount
            End If
        End If
    End Sub

    Private Sub btnClear_Click(sender As Object, e As EventArgs) Handles btnClear.Click
        lstJouken.Items.Clear()
    End Sub

    ''' <summary>
    ''' Double-clicking a collected condition copies it into the input controls with the same
    ''' pattern as lstResults_MouseDown, and the item stays in the list.
    ''' </summary>
    Private Sub lstJouken_MouseDown(sender As Object, e As MouseEventArgs) Handles lstJouken.MouseDown
        If e.Clicks = 2 And e.Button = MouseButtons.Left Then
            Dim strItem As String = ""
            If lstJouken.SelectedItems.Count > 0 Then
                strItem = lstJouken.SelectedItems(0).ToString
            Else
                Exit Sub
            End If

            Dim ml As System.Text.RegularExpressions.Match
            ml = System.Text.RegularExpressions.Regex.Match(strItem,
                "^<(?<ULWN>.*?)><(?<select>.*?)>が<(?<wo>.*?)><(?<fukumu>.*?)>時?$",
                System.Text.RegularExpressions.RegexOptions.Singleline)

            chkUL.Checked = False
            chkWN.Checked = False

            Select Case ml.Groups("ULWN").Value
                Case "大小"
                    chkUL.Checked = True
                Case "半全"
                    chkWN.Checked = True
                Case "大小半全"
                    chkUL.Checked = True
                    chkWN.Checked = True
            End Select

            cmbSelect.SelectedItem = ml.Groups("select").Value
            txtWo.Text = ml.Groups("wo").Value
            cmbFukumu.SelectedItem = ml.Groups("fukumu").Value

            ml = Nothing
        End If

    End Sub
    ''' <summary>
    ''' Only ASCII digits and Backspace get through, and any other key is cancelled by replacing it
    ''' with character 0. The G and B handlers below do the same.
    ''' </summary>
    Private Sub txtR1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtR1.KeyPress
        If e.KeyChar <> ControlChars.Back Then
            If Not System.Text.RegularExpressions.Regex.IsMatch(e.KeyChar, "[0-9]") Then
                e.KeyChar = ChrW(0)
            End If
        End If
    End Sub
    Private Sub txtG1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtG1.KeyPress
        If e.KeyChar <> ControlChars.Back Then
            If Not System.Text.RegularExpressions.Regex.IsMatch(e.KeyChar, "[0-9]") Then
                e.KeyChar = ChrW(0)
            End If
        End If
    End Sub
    Private Sub txtB1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtB1.KeyPress
        If e.KeyChar <> ControlChars.Back Then
            If Not System.Text.RegularExpressions.Regex.IsMatch(e.KeyChar, "[0-9]") Then
                e.KeyChar = ChrW(0)
            End If
        End If
    End Sub
End Class
