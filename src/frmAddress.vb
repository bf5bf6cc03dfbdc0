' Address book window that keeps contacts in a grid and groups in a tree, loading both from
' Shift-JIS text files under ROOTPATH and writing them back when asked. Each contact stores its
' groups as space-separated paths relative to the root node, joined with the tree's backslash
' separator, so tree edits (rename, delete, drag-drop) rewrite those path strings in the grid
' rows. Selecting a tree node hides grid rows outside that group and its subgroups, and adding or
' editing a contact reapplies that filter. The folder tree is written to addressf.txt before
' adding or editing and on save, while address.txt is written only by the btnEditAddress handler.
' Option Compare Text makes every = and <> string test in this file case-insensitive.
Option Compare Text
Imports System.IO
Imports System.Text
Public Class frmAddress
    ''' <summary>
    ''' Account name used to build the paths of account.txt and signature.txt under ROOTPATH, and
    ''' passed on to frmNewMail.
    ''' </summary>
    Dim PvAccount As String
    Sub New(ByVal strAccount As String)
        InitializeComponent()
        PvAccount = strAccount
    End Sub
    ''' <summary>
    ''' Builds the group tree from addressf.txt first, then fills the grid from address.txt. Each
    ''' file has its own Try, so a missing folder file still leaves the root node in place and the
    ''' contacts still load.
    ''' </summary>
    Private Sub frmAddress_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim sr As StreamReader = Nothing
        Dim strLine As String = ""
        Dim intLastComma As Integer
        Dim strAddress() As String
        Dim strItem() As String
        Dim strBuf As String
        Dim nodTop As TreeNode
        Try

            ' The root node is added before the file is opened, so the tree always has this single
            ' top node even when reading fails.
            nodTop = New TreeNode
            nodTop.Text = "全てのアドレス"
            treGroup.Nodes.Add(nodTop)
            sr = New StreamReader(ROOTPATH & "\addressf.txt", System.Text.Encoding.GetEncoding("Shift-jis"))
            Do While sr.Peek() >= 0
                'Read 1 line
                strLine = sr.ReadLine
                If strLine <> "" Then
                    ' Each line is a full node path as written by UpdateFolders; GroupNode creates
                    ' whatever part of it is not yet in the tree.
                    GroupNode(strLine, nodTop)
                End If

            Loop
            sr.Close()
            sr = Nothing
            treGroup.ExpandAll()
        Catch ex As Exception
            ' The inner Try covers the case where the StreamReader was never created and sr is
            ' still Nothing.
            Try
                sr.Close()
                sr = Nothing
            Catch
                '空実行
            End Try
            MsgBox("アドレスフォルダーファイル(addressf.txt)の読み込みに失敗しました。" & vbCrLf & ex.Message)
        End Try
        ' Each address.txt line is name,address,memo,groups, where groups is a space-separated
        ' list of group paths.
        intLastComma = 0
        Dim strGroupAddress As String = ""
        Try

            'アドレスファイル読み込み
            With dgvAddress
                .Rows.Clear()
            End With
            sr = New StreamReader(ROOTPATH & "\address.txt", System.Text.Encoding.GetEncoding("Shift-jis"))
            Do While sr.Peek() >= 0
                'Read 1 line
                strLine = sr.ReadLine
                If strLine <> "" Then
                    intLastComma = strLine.LastIndexOf(",")
                    ' The line must contain a comma after position 0. A line with fewer than four
                    ' fields makes strItem(3) throw, which ends loading through the Catch and
                    ' keeps the rows added so far.
                    If intLastComma > 0 Then
                        strItem = strLine.Split(","c)
                        strAddress = strItem(3).Split(" "c)
                        strGroupAddress = ""
                        ' Strips the root label from each path so cells hold relative paths only.
                        ' For example "<root>\Friends  Work" becomes "Friends Work ", because
                        ' empty tokens are dropped and each kept token gets a trailing space.
                        For Each strBuf In strAddress
                            strBuf = Trim(strBuf).Replace("全てのアドレス\", "")
                            strBuf = strBuf.Replace("全てのアドレス", "")

                            If strBuf <> "" Then
                                strGroupAddress &= strBuf & " "
                            End If
                        Next
                        dgvAddress.Rows.Add()
                        dgvAddress.Rows(dgvAddress.Rows.Count - 1).Cells("clmName").Value = strItem(0)
                        dgvAddress.Rows(dgvAddress.Rows.Count - 1).Cells("clmAddress").Value = strItem(1)
                        dgvAddress.Rows(dgvAddress.Rows.Count - 1).Cells("clmMemo").Value = strItem(2)
                        dgvAddress.Rows(dgvAddress.Rows.Count - 1).Cells("clmGroup").Value = strGroupAddress
                    End If
                End If
            Loop
            sr.Close()
            sr = Nothing
        Catch ex As Exception
            Try
                sr.Close()
                sr = Nothing
            Catch
                '空実行
            End Try
            MsgBox("アドレスファイル(address.txt)の読み込みに失敗しました。" & vbCrLf & ex.Message)
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Recursively matches a backslash path against the tree one segment at a time, reusing
    ''' existing children and creating missing ones. For "&lt;root&gt;\Friends\School" the root
    ''' segment is skipped with the same parent, "Friends" is found or added under it, and "School"
    ''' is then resolved under "Friends".
    ''' </summary>
    Private Sub GroupNode(ByVal strPath As String, ByVal nodParent As TreeNode)
        Dim nodChild As TreeNode
        Dim strNextPath As String = ""
        Dim strChildName As String = ""

        ' A bare root label adds nothing, because the root node already exists.
        If strPath = "全てのアドレス" Then Exit Sub
        ' Takes the first segment. Without a backslash the whole remaining path is the last
        ' segment.
        If strPath.IndexOf("\") > 0 Then
            strChildName = strPath.Substring(0, strPath.IndexOf("\"))
        Else
            strChildName = strPath
        End If

        If strChildName = "全てのアドレス" Then
            ' Skips the root label plus its separator and keeps the same parent, so paths written
            ' by GetChildNode attach under the existing root node.
            strNextPath = strPath.Substring(strChildName.Length + 1, strPath.Length - (strChildName.Length + 1))
            GroupNode(strNextPath, nodParent)
            Exit Sub
        End If

        ' The Text comparison is case-insensitive under Option Compare Text, so "friends" and
        ' "Friends" resolve to the same node.
        For Each nodChild In nodParent.Nodes
            'Find data
            If nodChild.Text = strChildName Then
                ' Recurse only when segments remain after this one. The +1 skips the backslash.
                If strPath.Length > strChildName.Length Then
                    strNextPath = strPath.Substring(strChildName.Length + 1, strPath.Length - (strChildName.Length + 1))
                    GroupNode(strNextPath, nodChild)
                End If
                Exit Sub
            End If
        Next

        ' No sibling matched, so the segment becomes a new child, appended after the existing
        ' siblings.
        Dim myTreeNode As New TreeNode()
        myTreeNode.Text = strChildName
        nodParent.Nodes.Add(myTreeNode)
        If strPath.Length > strChildName.Length Then
            strNextPath = strPath.Substring(strChildName.Length + 1, strPath.Length - (strChildName.Length + 1))
            GroupNode(strNextPath, myTreeNode)
        End If
    End Sub
    ''' <summary>
    ''' Shows or hides grid rows for a tree path. The root shows every row. Any other path keeps a
    ''' row visible when one of its group tokens equals the relative path or lies below it.
    ''' </summary>
    Private Sub SelectedAddress(ByVal strPath As String)
        Dim drvAddress As DataGridViewRow
        Dim strFind As String = ""
        Dim strFindBuf As String
        Dim strItem() As String
        If strPath = "全てのアドレス" Then
            ' Root selected: every row is made visible, clearing any earlier filter.
            For Each drvAddress In dgvAddress.Rows
                strFind = System.Convert.ToString(dgvAddress.Item("clmGroup", drvAddress.Index).Value)
                drvAddress.Visible = True
            Next
        Else
            'ルートフォルダーを省略する
            strFindBuf = strPath.Replace("全てのアドレス\", "")
            'データグリッド検索
            For Each drvAddress In dgvAddress.Rows
                strItem = dgvAddress.Item("clmGroup", drvAddress.Index).Value.ToString.Split(" "c)
                ' Each token is tested in turn. A match sets Visible and stops, while a miss sets
                ' it hidden and moves to the next token, so the row ends visible exactly when some
                ' token matched. Selecting "Friends" shows "Friends" and "Friends\School" but not
                ' "Friendship".
                For Each strFind In strItem
                    If Trim(strFind) = Trim(strFindBuf) Or Trim(strFind).StartsWith(Trim(strFindBuf) & "\") Then
                        drvAddress.Visible = True
                        Exit For
                    Else
                        drvAddress.Visible = False
                    End If
                Next

            Next
        End If

    End Sub
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Depth-first, pre-order walk that appends the FullPath of every node below nodeP, one per
    ''' line. Parents come before children and siblings keep tree order, which lets the file rebuild
    ''' the same order on load.
    ''' </summary>
    Private Sub GetChildNode(ByVal nodeP As TreeNode, ByRef sbdFolder As StringBuilder)
        Dim objNode As TreeNode
        For Each objNode In nodeP.Nodes
            sbdFolder.Append(objNode.FullPath & vbCrLf)
            GetChildNode(objNode, sbdFolder)
        Next
    End Sub

    ''' <summary>
    ''' Adds a child group under the selected node with the first free name of the form
    ''' "新しいグループ(n)", starting at n = 1. The new node is selected but not saved until UpdateFolders
    ''' runs.
    ''' </summary>
    Private Sub 新規フォルダNToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 新規フォルダNToolStripMenuItem.Click
        If treGroup.SelectedNode Is Nothing Then
            Exit Sub
        End If
        Dim strNewFolder As String = ""
        Dim blnIsFolder As Boolean = False
        Dim objNode As TreeNode
        Dim iAdd As Integer = 1
' If children (1) and (2) exist, the first pass matches (1) and sets n to 2, the GoTo restarts the
' scan, the second pass matches (2) and sets n to 3, and the third pass finds no match, so "(3)"
' is created.
CheckF:
        Do
            strNewFolder = "新しいグループ(" & iAdd & ")"
            For Each objNode In treGroup.SelectedNode.Nodes
                If objNode.Text = strNewFolder Then
                    blnIsFolder = True
                    iAdd = iAdd + 1
                    ' After 999 taken names the handler gives up without adding anything.
                    If iAdd > 999 Then
                        Exit Sub
                    End If

                    Exit For
                End If
            Next

            ' Exit for statement exit this loop
            ' So if it is aleady exist, Execute next loop
            If blnIsFolder = True Then
                ' The flag is reset before jumping back so the next scan starts clean.
                blnIsFolder = False
                GoTo CheckF
            End If
            '２重フォルダーがなければexit
            Exit Do
        Loop

        'フォルダーの作成　ツリー再描画
        Dim nSubNode As TreeNode
        nSubNode = New TreeNode
        nSubNode.Text = strNewFolder
        treGroup.SelectedNode.Nodes.Add(nSubNode)
        treGroup.SelectedNode = nSubNode

    End Sub

    ''' <summary>
    ''' Removes the selected group from the tree, then drops that exact path from every contact's
    ''' group cell.
    ''' </summary>
    Private Sub フォルダ削除DToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles フォルダ削除DToolStripMenuItem.Click
        If treGroup.SelectedNode Is Nothing Then
            Exit Sub
        End If
        ' The root stands for all contacts and cannot be removed.
        If treGroup.SelectedNode.FullPath = "全てのアドレス" Then
            MsgBox("このグループフォルダーは削除できません。")
            Exit Sub
        End If

        Dim strGroupName As String
        ' The relative path is computed before Remove, while FullPath still includes the parent
        ' chain.
        strGroupName = Trim(treGroup.SelectedNode.FullPath.Replace("全てのアドレス\", ""))

        Dim stbGroup As System.Text.StringBuilder = New System.Text.StringBuilder()

        treGroup.SelectedNode.Remove()

        Dim clmGroup As DataGridViewRow
        For Each clmGroup In dgvAddress.Rows
            ' The substring test is only a quick filter. The split below removes only tokens
            ' exactly equal to the path, so memberships in subgroups such as "Friends\School"
            ' stay.
            If clmGroup.Cells(3).Value.IndexOf(strGroupName) > -1 Then
                Dim srtArrayGroup As String() = clmGroup.Cells(3).Value.Split(" "c)
                Dim strFindGroup As String
                For Each strFindGroup In srtArrayGroup
                    If strFindGroup <> strGroupName Then
                        stbGroup.Append(strFindGroup & " ")
                    End If
                Next
                clmGroup.Cells(3).Value = stbGroup.ToString
                ' The builder is reused for each row, so it is cleared after each assignment.
                stbGroup.Clear()
            End If
        Next
        stbGroup = Nothing
    End Sub

    ''' <summary>
    ''' A right click selects only the clicked row when fewer than two rows are selected, so the
    ''' context menu acts on that row, and it keeps a multi-row selection as it is. A left double
    ''' click edits the clicked row.
    ''' </summary>
    Private Sub dgvAddress_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgvAddress.CellMouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            If dgvAddress.SelectedRows.Count < 2 Then
                If e.RowIndex > -1 Then
                    dgvAddress.ClearSelection()
                    dgvAddress.Rows(e.RowIndex).Selected = True
                End If
            End If
        ElseIf e.Clicks = 2 Then
            If e.Button = Windows.Forms.MouseButtons.Left AndAlso e.RowIndex > -1 Then
                Dim frmNewAddress As New frmAddressEdit(dgvAddress.Rows(e.RowIndex).Cells("clmName").Value, dgvAddress.Rows(e.RowIndex).Cells("clmAddress").Value, dgvAddress.Rows(e.RowIndex).Cells("clmMemo").Value, dgvAddress.Rows(e.RowIndex).Cells("clmGroup").Value, True)
                Dim strField() As String
                frmNewAddress.Text = "アドレス編集"
                frmNewAddress.ShowDialog()
                ' An empty NewRow after the modal dialog closes leaves the row unchanged.
                ' Otherwise NewRow is split on commas into the four cell values.
                If frmNewAddress.NewRow <> "" Then
                    strField = frmNewAddress.NewRow.Split(","c)
                    dgvAddress.Rows(e.RowIndex).Cells("clmName").Value = strField(0)
                    dgvAddress.Rows(e.RowIndex).Cells("clmAddress").Value = strField(1)
                    dgvAddress.Rows(e.RowIndex).Cells("clmMemo").Value = strField(2)
                    dgvAddress.Rows(e.RowIndex).Cells("clmGroup").Value = strField(3)
                End If
                frmNewAddress.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' A plain left click on a row begins a drag of the string "draging", which treGroup_DragOver
    ''' accepts and treGroup_DragDrop turns into group assignment for the selected rows.
    ''' </summary>
    Private Sub dgvAddress_MouseDown(sender As Object, e As MouseEventArgs) Handles dgvAddress.MouseDown
        If e.Button = MouseButtons.Left Then
            Dim dgv As DataGridView = CType(sender, DataGridView)

            'どのセルにマウスが降りたかを取得する
            Dim hti As DataGridView.HitTestInfo = dgv.HitTest(e.X, e.Y)
            If hti.Type = DataGridViewHitTestType.ColumnHeader Then
                Exit Sub
            End If

            ' With Shift or Ctrl held, the grid's own multi-select handling runs instead of a
            ' drag.
            If (Not (Control.ModifierKeys And Keys.Shift) = Keys.Shift) And Not (Control.ModifierKeys And Keys.Control) = Keys.Control Then
                'クリックされたセルがある行が選択されていないなら
                If hti.RowIndex > -1 Then

                    'すでに選択されている行をクリックしたときは、
                    '選択状態が解除されないようにする
                    If Not dgvAddress.Rows(hti.RowIndex).Selected Then
                        'クリックされた行のみを選択する
                        dgvAddress.ClearSelection()
                    End If
                    ' DoDragDrop blocks until the drop finishes. Any exception during the drag is
                    ' ignored.
                    Try
                        dgvAddress.Rows(hti.RowIndex).Selected = True
                        'ドラッグ＆ドロップをはじめる
                        Dim eff As DragDropEffects = dgv.DoDragDrop("draging", DragDropEffects.All)

                    Catch ex As Exception

                    End Try
                End If
            End If
        End If
    End Sub

    Private Sub 追加AToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 追加AToolStripMenuItem.Click
        CreateNewAddress()
    End Sub

    Private Sub 編集EToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 編集EToolStripMenuItem.Click
        EditAddress()
    End Sub

    Private Sub 削除DToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 削除DToolStripMenuItem.Click
        DeleteAddress()
    End Sub

    ''' <summary>
    ''' Saves the tree to addressf.txt, then rewrites address.txt in the same four-field comma
    ''' format that frmAddress_Load reads.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles btnEditAddress.Click
        UpdateFolders()
        Dim stbAddress As System.Text.StringBuilder = New System.Text.StringBuilder()
        Dim intFileHandle As Integer
        Dim clmAddress As DataGridViewRow
        Try
            For Each clmAddress In dgvAddress.Rows
                ' The group cell is trimmed to drop its trailing space. Fields are joined by bare
                ' commas, and group names are kept free of commas by treGroup_AfterLabelEdit.
                stbAddress.Append(clmAddress.Cells("clmName").Value & "," & clmAddress.Cells("clmAddress").Value & "," & clmAddress.Cells("clmMemo").Value & "," & Trim(clmAddress.Cells("clmGroup").Value) & vbCrLf)
            Next
            intFileHandle = FreeFile()
            FileOpen(intFileHandle, ROOTPATH & "\address.txt", OpenMode.Output)
            Print(intFileHandle, stbAddress.ToString)
            ' FileClose with no arguments closes every file opened through FileOpen.
            FileClose()
        Catch ex As Exception
            MsgBox("アドレスファイル(address.txt)の更新に失敗しました。" & vbCrLf & ex.Message)
        End Try
        stbAddress = Nothing

    End Sub

    Private Sub tsbAdd_Click(sender As Object, e As EventArgs) Handles tsbAdd.Click
        CreateNewAddress()
    End Sub

    Private Sub tsbEdit_Click(sender As Object, e As EventArgs) Handles tsbEdit.Click
        ' Saves the folder tree before editing, the same order CreateNewAddress and the Enter key
        ' use.
        UpdateFolders()
        EditAddress()
    End Sub

    Private Sub tsbDelete_Click(sender As Object, e As EventArgs) Handles tsbDelete.Click
        DeleteAddress()
    End Sub

    Private Sub 新規アドレス追加AToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 新規アドレス追加AToolStripMenuItem.Click
        CreateNewAddress()
    End Sub
    ''' <summary>
    ''' Opens the edit dialog with the selected group preset as a relative path, or the root label
    ''' when the root is selected. A non-empty result is split on commas and added as a new row,
    ''' filling the columns in order.
    ''' </summary>
    Private Sub CreateNewAddress()
        If treGroup.SelectedNode Is Nothing Then
            Exit Sub
        End If
        UpdateFolders()
        Dim folder As String = treGroup.SelectedNode.FullPath
        If folder <> "全てのアドレス" Then
            folder = folder.Replace("全てのアドレス\", "")
        End If

        Dim frmNewAddress As New frmAddressEdit("", "", "", folder, True)

        frmNewAddress.Text = "新規アドレス作成"
        frmNewAddress.ShowDialog()
        If frmNewAddress.NewRow <> "" Then
            dgvAddress.Rows.Add(frmNewAddress.NewRow.Split(","c))
        End If
        frmNewAddress.Close()
        ' Reapplies the filter so the new row is hidden when its groups fall outside the selected
        ' node.
        SelectedAddress(treGroup.SelectedNode.FullPath)
    End Sub
    ''' <summary>
    ''' Edits only the first visible selected row, because the loop exits after one dialog. Hidden
    ''' rows that are still selected are skipped.
    ''' </summary>
    Private Sub EditAddress()
        Dim clmAddress As DataGridViewRow
        For Each clmAddress In dgvAddress.SelectedRows
            If clmAddress.Visible Then
                Dim frmNewAddress As New frmAddressEdit(clmAddress.Cells("clmName").Value, clmAddress.Cells("clmAddress").Value, clmAddress.Cells("clmMemo").Value, clmAddress.Cells("clmGroup").Value, True)

                Dim strField() As String
                frmNewAddress.Text = "アドレス編集"
                frmNewAddress.ShowDialog()
                If frmNewAddress.NewRow <> "" Then
                    strField = frmNewAddress.NewRow.Split(","c)
                    clmAddress.Cells("clmName").Value = strField(0)
                    clmAddress.Cells("clmAddress").Value = strField(1)
                    clmAddress.Cells("clmMemo").Value = strField(2)
                    clmAddress.Cells("clmGroup").Value = strField(3)
                End If
                frmNewAddress.Close()
                Exit For
            End If
        Next
        ' The groups may have changed, so the current filter is applied again.
        If treGroup.SelectedNode IsNot Nothing Then SelectedAddress(treGroup.SelectedNode.FullPath)
    End Sub
    ''' <summary>
    ''' Asks once, then removes the selected rows that are visible. Rows hidden by the group filter
    ''' stay even if selected.
    ''' </summary>
    Private Sub DeleteAddress()
        Dim msgDelete As DialogResult
        Dim clmAddress As DataGridViewRow
        msgDelete = MessageBox.Show("選択されたアドレスをアドレス帳から削除しますか？", "アドレスの削除", MessageBoxButtons.YesNo)
        If msgDelete = Windows.Forms.DialogResult.Yes Then
            For Each clmAddress In dgvAddress.SelectedRows
                If clmAddress.Visible Then
                    dgvAddress.Rows.RemoveAt(clmAddress.Index)
                End If
            Next
        End If

    End Sub

    Private Sub tsbNewmail_Click(sender As Object, e As EventArgs) Handles tsbNewmail.Click
        CreateNewMail()
    End Sub
    ''' <summary>
    ''' Opens a new mail window. Recipients are each visible selected row as "Name&lt;address&gt;,"
    ''' and the text is joined with no separator. With no row selected, the selected group's path plus
    ''' "," is used instead.
    ''' </summary>
    Private Sub CreateNewMail()
        Dim frmMail As frmNewMail = New frmNewMail("", Nothing, PvAccount)
        Dim clmAddress As DataGridViewRow
        Dim strAddress As System.Text.StringBuilder = New System.Text.StringBuilder()
        Dim strDefault() As String

        ' ReadSettings returns the requested values joined by commas. A first field of "-1" leaves
        ' the sender labels as they are.
        strDefault = ReadSettings(ROOTPATH & "\" & PvAccount & "\account.txt", "SenderName,ReplyTo").Split(","c)
        If strDefault(0) <> "-1" Then
            frmMail.lblFrom1.Text = strDefault(0)
            frmMail.lblFrom2.Text = strDefault(1)
        End If

        'Select from address book
        If dgvAddress.SelectedRows.Count > 0 Then
            For Each clmAddress In dgvAddress.SelectedRows
                If clmAddress.Visible Then
                    strAddress.Append(clmAddress.Cells("clmName").Value & "<" & clmAddress.Cells("clmAddress").Value & ">" & ",")
                End If
            Next
            frmMail.txtAddress.Text = strAddress.ToString
        ElseIf treGroup.SelectedNode IsNot Nothing Then
            'Select from group folder
            frmMail.txtAddress.Text = treGroup.SelectedNode.FullPath.Replace("全てのアドレス\", "") & ","
        End If
        strAddress = Nothing

        '----署名を追加する----
        Dim srdSignature As StreamReader = Nothing
        Dim strSignature As String = ""
        Dim strSignatureName As String = ROOTPATH & "\" & PvAccount & "\signature.txt"
        ' When the signature file exists, its whole text goes into the body after two blank lines.
        ' The Peek loop runs only once, because ReadToEnd consumes everything.
        Try
            If File.Exists(strSignatureName) Then
                srdSignature = New StreamReader(strSignatureName, System.Text.Encoding.GetEncoding("Shift-jis"))
                Do While srdSignature.Peek() >= 0
                    strSignature = srdSignature.ReadToEnd
                Loop
                frmMail.txtMain.Text = vbCrLf & vbCrLf & strSignature
            End If
            ' When the file does not exist, srdSignature is still Nothing here, so the outer Catch
            ' and its inner Try absorb that path.
            srdSignature.Close()
            srdSignature = Nothing
        Catch
            Try
                srdSignature.Close()
                srdSignature = Nothing

            Catch
                '空実行
            End Try
        End Try

        frmMail.lblDatetime.Text = ""
        ' Show is modeless, so the mail window stays open independently of this form.
        frmMail.Show()
    End Sub

    Private Sub メール作成NToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles メール作成NToolStripMenuItem.Click
        CreateNewMail()
    End Sub

    ''' <summary>
    ''' Imports contacts from a text file laid out as three lines per contact: name, address, memo.
    ''' It has no Handles clause in this file.
    ''' </summary>
    Private Sub tsbImport_Click_1(sender As Object, e As EventArgs)
        Dim openResult As DialogResult
        openResult = OpenFileDialog1.ShowDialog()
        If openResult <> Windows.Forms.DialogResult.Cancel Then
            Dim strFile As String
            strFile = OpenFileDialog1.FileName
            Dim sr As StreamReader = Nothing
            Dim strGroupAddress As String = ""
            Dim strLine As String = ""
            Dim intRow As Integer = 0
            Try
                sr = New StreamReader(strFile, System.Text.Encoding.GetEncoding("Shift-jis"))
                'Read 1 line 
                'Data structure
                '1  ... name
                '2  ... address
                Do While sr.Peek() >= 0
                    strLine = sr.ReadLine
                    ' intRow counts 0, 1, 2 within each group of three lines. On the third line
                    ' the row is added and the counter resets.
                    Select Case intRow
                        Case 0
                            strGroupAddress = Trim(strLine) & ","
                            intRow = intRow + 1
                        Case 1
                            strGroupAddress = strGroupAddress & Trim(strLine) & ","
                            intRow = intRow + 1
                        Case 2
                            strGroupAddress = strGroupAddress & Trim(strLine) & ","
                            ' "N,A,M," splits into "N", "A", "M" and an empty fourth item, so the
                            ' group cell stays empty. Take limits the values to the grid's column
                            ' count. One or two leftover lines at the end of the file are never
                            ' added.
                            dgvAddress.Rows.Add(strGroupAddress.Split(","c).Take(dgvAddress.ColumnCount).ToArray())
                            intRow = 0
                            strGroupAddress = ""
                    End Select
                Loop
                sr.Close()
                sr = Nothing
            Catch ex As Exception
                Try
                    sr.Close()
                    sr = Nothing
                Catch
                    '空実行
                End Try
                MsgBox("Importファイル読み込みエラー" & vbCrLf & ex.Message)
                Exit Sub
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Writes every node below the root to addressf.txt as full paths in pre-order. The root itself
    ''' is not written, because frmAddress_Load always recreates it.
    ''' </summary>
    Private Sub UpdateFolders()
        Dim stbFolder As System.Text.StringBuilder = New System.Text.StringBuilder()
        Dim intFileHandle As Integer
        intFileHandle = FreeFile()
        GetChildNode(treGroup.Nodes(0), stbFolder)
        Try
            FileOpen(intFileHandle, ROOTPATH & "\addressf.txt", OpenMode.Output)
            Print(intFileHandle, stbFolder.ToString)
            FileClose()

        Catch ex As Exception
            MsgBox("アドレスフォルダファイル(addressf.txt)の更新に失敗しました。" & vbCrLf & ex.Message)
        End Try
        stbFolder = Nothing
    End Sub

    Private Sub 名前の変更ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 名前の変更ToolStripMenuItem.Click
        If treGroup.SelectedNode Is Nothing Then
            Exit Sub
        End If
        treGroup.SelectedNode.BeginEdit()
    End Sub

    ''' <summary>
    ''' Clearing the selection first means later actions on SelectedRows start with no rows carried
    ''' over from the previous view.
    ''' </summary>
    Private Sub treGroup_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles treGroup.AfterSelect
        dgvAddress.ClearSelection()
        SelectedAddress(treGroup.SelectedNode.FullPath)
    End Sub

    ''' <summary>
    ''' The root node's label cannot be edited.
    ''' </summary>
    Private Sub treGroup_BeforeLabelEdit(sender As Object, e As NodeLabelEditEventArgs) Handles treGroup.BeforeLabelEdit
        If treGroup.SelectedNode.FullPath = "全てのアドレス" Then
            e.CancelEdit = True
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Assigns the dragged (selected) grid rows to the group dropped on. Drops on empty space or on
    ''' the root are ignored.
    ''' </summary>
    Private Sub treGroup_DragDrop(sender As Object, e As DragEventArgs) Handles treGroup.DragDrop
        Dim trv As TreeView = CType(sender, TreeView)
        Dim target As TreeNode = trv.GetNodeAt(
            trv.PointToClient(New Point(e.X, e.Y)))
        '選択されなかった時は終了
        If target Is Nothing OrElse target.FullPath = "全てのアドレス" Then
            Exit Sub
        End If

        Dim strGroupName As String
        ' The target is handled as a relative path, the same form as the tokens in the group
        ' cells.
        strGroupName = Trim(target.FullPath.Replace("全てのアドレス\", ""))
        Dim dgvRows As DataGridViewRow
        Dim GrpName() As String
        Dim strNewGroupName As String = ""
        Dim blnUpGroup As Boolean = False
        For Each dgvRows In dgvAddress.SelectedRows

            blnUpGroup = False
            strNewGroupName = ""
            ' Each token is compared case-insensitively. An exact match or a subgroup of the
            ' target skips the row with a message. A token that is an ancestor of the target is
            ' replaced by the target, so the row moves down into the subgroup instead of holding
            ' both.
            GrpName = dgvRows.Cells("clmGroup").Value.ToString.Split(" "c)
            For Each strGrp As String In GrpName
                If Trim(strGrp).ToLower = strGroupName.ToLower Then
                    MsgBox(dgvRows.Cells("clmName").Value.ToString & "はすでに同じグループに登録されています。")
                    GoTo SKIP_ADD
                End If
                If Trim(strGrp).ToLower.StartsWith(strGroupName.ToLower & "\") Then
                    MsgBox(dgvRows.Cells("clmName").Value.ToString & "はすでに下位のグループに登録されています。")
                    GoTo SKIP_ADD
                End If
                ' For groups "Friends Work" dropped on "Friends\School", "Friends" becomes
                ' "Friends\School" and the result is "Friends\School Work ". Dropped on "Club",
                ' nothing is replaced and the result is "Friends Work Club".
                If strGroupName.ToLower.StartsWith(Trim(strGrp).ToLower & "\") Then
                    strGrp = strGroupName
                    blnUpGroup = True
                End If
                If Trim(strGrp) <> "" Then
                    strNewGroupName &= strGrp & " "
                End If
            Next
            ' Only visible rows are changed, but hidden selected rows can still show the messages
            ' above.
            If dgvRows.Visible Then
                If Not blnUpGroup Then
                    'In case downward on group
                    dgvRows.Cells("clmGroup").Value = strNewGroupName & strGroupName
                Else
                    'In case upward on group
                    dgvRows.Cells("clmGroup").Value = strNewGroupName
                End If

            End If
SKIP_ADD:
        Next

    End Sub

    ''' <summary>
    ''' Drop is allowed only for string data, which is what dgvAddress_MouseDown starts dragging.
    ''' </summary>
    Private Sub treGroup_DragOver(sender As Object, e As DragEventArgs) Handles treGroup.DragOver
        '型を調べて、Stringとは異なる場合はドロップできないようにする
        If e.Data.GetDataPresent(GetType(String)) Then
            e.Effect = DragDropEffects.Move

        End If

    End Sub

    Private Sub treGroup_KeyDown(sender As Object, e As KeyEventArgs) Handles treGroup.KeyDown
        Select Case e.KeyCode
            ' Delete removes only the tree node. Group cells in the grid are left as they are,
            ' unlike the menu delete handler.
            Case Keys.Delete
                treGroup.SelectedNode.Remove()
            Case Keys.F2
                treGroup.SelectedNode.BeginEdit()
            Case Keys.Up
                If e.Control Then
                    GroupUp()
                    Exit Sub
                End If
            Case Keys.Down
                If e.Control Then
                    GroupDown()
                    Exit Sub
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Validates a new group label, then rewrites every contact's group paths that start at the
    ''' renamed node. e.Label is Nothing when the edit ended without a new label.
    ''' </summary>
    Private Sub treGroup_AfterLabelEdit(sender As Object, e As NodeLabelEditEventArgs) Handles treGroup.AfterLabelEdit
        Dim strGroup() As String
        Dim strGrp As String

        If Not e.Label Is Nothing Then
            'If same group, exit sub
            If treGroup.SelectedNode.Text = e.Label Then
                Exit Sub
            End If

            'Check of null group
            If Trim(e.Label) = "" Then
                MsgBox("グループ名を入力してください。")
                e.CancelEdit = True
                Exit Sub
            End If

            'Check duplicate group
            Dim nodSibling As TreeNode
            ' Checks siblings under the same parent. The = test is case-insensitive under Option
            ' Compare Text.
            For Each nodSibling In treGroup.SelectedNode.Parent.Nodes
                If nodSibling.Text = e.Label Then
                    MsgBox("同じ名前のグループが同じ階層にすでに存在します。")
                    e.CancelEdit = True
                    Exit Sub
                End If
            Next
            'Check using charactor
            Dim myInvalidChars() As Char = System.IO.Path.GetInvalidFileNameChars()
            If e.Label.IndexOfAny(myInvalidChars) > -1 Then
                MsgBox("グループ名に使用できない文字が使われています。")
                e.CancelEdit = True
                Exit Sub
            End If
            If e.Label.IndexOf("@"c) > -1 Then
                MsgBox("グループ名に「@」は使えません。")
                e.CancelEdit = True
                Exit Sub
            End If
            ' Comma and space are blocked because they are the field and group separators in
            ' address.txt.
            If e.Label.IndexOf(","c) > -1 Then
                MsgBox("グループ名に「,」は使えません。")
                e.CancelEdit = True
                Exit Sub
            End If
            If e.Label.IndexOf(" "c) > -1 Then
                MsgBox("グループ名に「 」(スペース）は使えません。")
                e.CancelEdit = True
                Exit Sub
            End If
            ' The root label is blocked because it is stripped from paths with Replace throughout
            ' this form.
            If e.Label.IndexOf("全てのアドレス") > -1 Then
                MsgBox("グループ名に「全てのアドレス」を含む名前は使用できません。")
                e.CancelEdit = True
                Exit Sub
            End If

            Dim clmAddress As DataGridViewRow
            Dim strNewGroup As String
            Dim strOldGroup As String
            strNewGroup = ""
            ' Renaming "School" under "Friends" to "Club" gives old "Friends\School" and new
            ' "Friends\Club". A token "Friends\School\Art" then becomes "Friends\Club\Art".
            strOldGroup = treGroup.SelectedNode.FullPath.Replace("全てのアドレス\", "")
            If treGroup.SelectedNode.Parent.FullPath = "全てのアドレス" Then
                strGrp = Trim(e.Label)
            Else
                strGrp = treGroup.SelectedNode.Parent.FullPath.Replace("全てのアドレス\", "") & "\" & Trim(e.Label)
            End If
            For Each clmAddress In dgvAddress.Rows
                ' Every row is rebuilt token by token with trailing spaces. Tokens outside the
                ' renamed branch are copied as they are.
                strGroup = clmAddress.Cells("clmGroup").Value.ToString.Split(" "c)
                strNewGroup = ""
                For Each strGrp2 As String In strGroup
                    If strGrp2 = strOldGroup Then
                        strNewGroup &= strGrp & " "
                    ElseIf strGrp2.StartsWith(strOldGroup & "\") Then
                        strNewGroup &= strGrp & strGrp2.Substring(strOldGroup.Length) & " "
                    Else
                        strNewGroup &= strGrp2 & " "
                    End If
                Next
                If strNewGroup <> "" Then
                    clmAddress.Cells("clmGroup").Value = strNewGroup
                End If
            Next

        End If
    End Sub

    Private Sub frmAddress_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' Sets the group column width from the grid width and the other three column widths.
        dgvAddress.Columns("clmGroup").Width = dgvAddress.Width - dgvAddress.Columns("clmName").Width - dgvAddress.Columns("clmAddress").Width - -(dgvAddress.Columns("clmMemo").Width)
    End Sub

    Private Sub dgvAddress_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvAddress.KeyDown
        Select Case e.KeyCode
            Case Keys.Delete
                DeleteAddress()
            Case Keys.Insert
                CreateNewAddress()
            ' Enter saves the folder tree, then edits the first visible selected row.
            Case Keys.Enter
                UpdateFolders()
                EditAddress()
        End Select
    End Sub

    Private Sub 上へUToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 上へUToolStripMenuItem.Click
        GroupUp()
    End Sub
    Private Sub 下へDToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 下へDToolStripMenuItem.Click
        GroupDown()

    End Sub
    ''' <summary>
    ''' Moves the selected group one place up among its siblings by inserting a rebuilt copy at
    ''' index - 1 and removing the original. For index 2, the copy goes to 1, the original shifts to
    ''' 3, and it is then removed.
    ''' </summary>
    Private Sub GroupUp()
        If treGroup.SelectedNode Is Nothing Then
            Exit Sub
        End If
        ' Checked by text because the root has no Parent.
        If treGroup.SelectedNode.Text = "全てのアドレス" Then
            Exit Sub
        End If

        Dim nodCurrent As TreeNode
        Dim intIndex As Integer
        intIndex = treGroup.SelectedNode.Index
        If intIndex > 0 Then
            nodCurrent = New TreeNode
            nodCurrent.Text = treGroup.SelectedNode.Text
            ' The copy carries only the Text of the node and its descendants. Other node
            ' properties are not copied.
            ChildNodsAdd(treGroup.SelectedNode, nodCurrent)
            treGroup.SelectedNode.Parent.Nodes.Insert(intIndex - 1, nodCurrent)
            treGroup.SelectedNode.Remove()
            treGroup.SelectedNode = nodCurrent
        End If
    End Sub
    ''' <summary>
    ''' Moves the selected group one place down among its siblings. The last sibling stays where it
    ''' is.
    ''' </summary>
    Private Sub GroupDown()
        If treGroup.SelectedNode Is Nothing Then
            Exit Sub
        End If
        ' This guard matters here, because Parent is Nothing for the root and the Count test below
        ' would otherwise fail.
        If treGroup.SelectedNode.Text = "全てのアドレス" Then
            Exit Sub
        End If


        Dim nodCurrent As TreeNode
        Dim intIndex As Integer
        intIndex = treGroup.SelectedNode.Index
        If intIndex < treGroup.SelectedNode.Parent.Nodes.Count - 1 Then
            nodCurrent = New TreeNode
            nodCurrent.Text = treGroup.SelectedNode.Text
            ChildNodsAdd(treGroup.SelectedNode, nodCurrent)
            ' The +2 is needed because the original still occupies its slot. For index 1 of 4, the
            ' copy is inserted at 3, after the next sibling, and removing the original leaves the
            ' copy at 2.
            treGroup.SelectedNode.Parent.Nodes.Insert(intIndex + 2, nodCurrent)
            treGroup.SelectedNode.Remove()
            treGroup.SelectedNode = nodCurrent
        End If
    End Sub
    ''' <summary>
    ''' Recursively rebuilds the subtree of nodOld under nodNew, copying only node texts and keeping
    ''' child order.
    ''' </summary>
    Private Sub ChildNodsAdd(ByVal nodOld As TreeNode, ByVal nodNew As TreeNode)
        Dim nodChild As TreeNode
        For Each nodChild In nodOld.Nodes
            Dim nodTmp As New TreeNode
            nodTmp.Text = nodChild.Text
            nodNew.Nodes.Add(nodTmp)
            ChildNodsAdd(nodChild, nodTmp)
        Next
    End Sub

    ''' <summary>
    ''' A single right click selects the node under the cursor, or Nothing over empty space, so
    ''' context menu actions apply to it. The menu handlers return early when no node is selected.
    ''' </summary>
    Private Sub treGroup_MouseDown(sender As Object, e As MouseEventArgs) Handles treGroup.MouseDown
        If e.Clicks = 1 Then
            If e.Button = Windows.Forms.MouseButtons.Right Then
                If dgvAddress.SelectedRows.Count < 2 Then
                    treGroup.SelectedNode = treGroup.GetNodeAt(e.X, e.Y)
                End If
            End If
        End If
    End Sub
End Class
