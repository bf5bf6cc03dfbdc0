' A dialog for picking To, Cc and Bcc recipients. The constructor loads the incoming
' comma-separated lists into three list boxes. Load builds a group tree from addressf.txt and
' fills the address grid from address.txt, reading both as Shift-JIS. Choosing a tree node filters
' the grid by group, and the add buttons or a double-click copy entries into a list. OK joins each
' list back into a comma-terminated string for the caller to read through the properties. Option
' Compare Text makes the = and <> string tests below case-insensitive.
Option Compare Text
Option Explicit On

Imports System.Text.Encoding
Imports System.IO

Public Class frmAddressSelect

    Private retAddress As String          '返すアドレス
    Private retCc As String             '返すCc
    Private retBcc As String            '返すBcc
    ''' <summary>
    ''' Left at its default False unless OK is clicked, so closing the window any other way also
    ''' reports False.
    ''' </summary>
    Private retOKCancel As Boolean      '返すOKCancel値
    ''' <summary>
    ''' Used only by the grid double-click; any value other than 0, 1 or 2 makes a double-click add
    ''' nothing.
    ''' </summary>
    Private intType As Integer          '送信先：0=宛先　1=Cc　2=Bcc

    Public Sub New(ByVal strAddress As String, ByVal strCc As String, ByVal strBcc As String, Optional ByVal intT As Integer = 0)

        'リストボックスの初期化
        InitializeComponent()

        'カンマ区切りの文字列を配列にしてリストボックスに追加
        Dim strAds() As String
        Dim strCcs() As String
        Dim strBccs() As String

        ' All three arguments must be non-Nothing, because EndsWith is called on them. The
        ' trailing comma matches the format btnOK produces, and the empty last element it creates
        ' is skipped below: "a@x,b@y" becomes "a@x,b@y," and splits into {"a@x","b@y",""}, which
        ' adds two items.
        If Not strAddress.EndsWith(",") Then
            strAddress = strAddress & ","
        End If
        If Not strCc.EndsWith(",") Then
            strCc = strCc & ","
        End If
        If Not strBcc.EndsWith(",") Then
            strBcc = strBcc & ","
        End If

        strAds = Split(strAddress, ",")
        strCcs = Split(strCc, ",")
        strBccs = Split(strBcc, ",")

        ' Empty pieces, such as those from ",,", are dropped, but entries are not trimmed, so a
        ' space after a comma stays in the item.
        For Each v As String In strAds
            If v <> "" Then
                lstAddress.Items.Add(v)
            End If
        Next

        For Each v As String In strCcs
            If v <> "" Then
                lstCc.Items.Add(v)
            End If
        Next

        For Each v As String In strBccs
            If v <> "" Then
                lstBcc.Items.Add(v)
            End If
        Next

        intType = intT

    End Sub

    Private Sub frmAddessSelect_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim fs As StreamReader = Nothing
        Dim strWk As String = ""

        Try
            ' Every folder line is placed under this root node, so the FullPath of every tree node
            ' begins with its text, which the filter and add handlers strip off later.
            Dim tp As New TreeNode
            tp.Text = "全てのアドレス"
            treAddress.Nodes.Add(tp)            '追加

            fs = New StreamReader(ROOTPATH & "\addressf.txt", GetEncoding("Shift-jis"))

            ' Each non-empty line is a backslash-separated group path handed to GroupNode, which
            ' merges it into the tree.
            Do While fs.Peek() >= 0             'アドレスフォルダファイル読み込み
                strWk = fs.ReadLine()

                If strWk <> "" Then
                    Call GroupNode(strWk, tp)    'ノードの追加
                End If
            Loop

            fs.Close()
            fs = Nothing

            treAddress.ExpandAll()              '全てのノードの展開

        Catch ex As Exception
            ' If opening the file failed, fs is still Nothing; this inner Try absorbs the Close
            ' error so that the message below is still shown. Loading the address book continues
            ' afterwards.
            Try
                fs.Close()
                fs = Nothing
            Catch
            End Try

            MsgBox("アドレスフォルダファイル(addressf.txt)の読み込みに失敗しました。" & vbCrLf & ex.Message)
        End Try

        '--- アドレス帳の読み込み

        Dim intWk As Integer = 0

        Try
            dgvAddress.Rows.Clear()

            fs = New StreamReader(ROOTPATH & "\address.txt", GetEncoding("Shift-jis"))

            Do While fs.Peek() >= 0
                strWk = fs.ReadLine()

                If strWk <> "" Then
                    ' A line is used only when its last comma is past position 0. For example,
                    ' "x,y" is added, while "abc" and ",abc" are skipped. The split fields fill
                    ' the grid columns in order.
                    intWk = strWk.LastIndexOf(",")

                    If intWk > 0 Then
                        dgvAddress.Rows.Add(Split(strWk, ","))
                    End If
                End If
            Loop

            fs.Close()
            fs = Nothing

        Catch ex As Exception
            Try
                fs.Close()
                fs = Nothing
            Catch
            End Try

            MsgBox("アドレス帳表示エラー" & vbCrLf & ex.Message)
        End Try
    End Sub

    'ノードの追加
    Private Sub GroupNode(ByVal strPath As String, ByVal nodParent As TreeNode)

        ' Recursively walks a path one segment at a time. It reuses an existing child whose text
        ' matches the segment, or else creates one, and then recurses on the rest. For "A\B", it
        ' finds or adds "A" under the parent and then handles "B" under "A". Repeated lines
        ' therefore create no duplicate nodes.
        Dim strDisplay As String = ""
        Dim strRoot As String = ""

        '全てのアドレスは除く
        If strPath = "全てのアドレス" Then
            Exit Sub
        End If

        '最上位root名
        If strPath.IndexOf("\") > 0 Then
            strRoot = strPath.Substring(0, strPath.IndexOf("\"))
        Else
            strRoot = strPath
        End If

        '全てのアドレスの時には、削除してルートを探す
        If strRoot = "全てのアドレス" Then
            ' The exact root text already exited above, so a backslash follows it here. A path
            ' starting with the root is stripped of it and placed under the same parent.
            strDisplay = strPath.Substring(strRoot.Length + 1, strPath.Length - (strRoot.Length + 1))
            Call GroupNode(strDisplay, nodParent)
            Exit Sub
        End If

        '最上位Rootでなければ探す
        Dim tp As TreeNode
        For Each v As TreeNode In nodParent.Nodes
            If v.Text = strRoot Then
                '同じグループが見つかった
                If strPath.Length > strRoot.Length Then
                    strDisplay = strPath.Substring(strRoot.Length + 1, strPath.Length - (strRoot.Length + 1))
                    Call GroupNode(strDisplay, v)
                Else
                    Exit Sub
                End If
                Exit Sub
            End If
        Next

        '同じグループが見つからない／最上位の場合

        tp = New TreeNode
        tp.Text = strRoot
        nodParent.Nodes.Add(tp)            '追加

        If strPath.Length > strRoot.Length Then
            strDisplay = strPath.Substring(strRoot.Length + 1, strPath.Length - (strRoot.Length + 1))
            Call GroupNode(strDisplay, tp)
        End If

    End Sub

    '指定されたグループのアドレス選択
    Private Sub SelectedAddress(ByVal strPath As String)

        Dim strDisplay As String = ""

        If strPath = "全てのアドレス" Then
            For Each v As DataGridViewRow In dgvAddress.Rows
                strDisplay = CType(dgvAddress.Item("clmGroup", v.Index).Value, String)
                v.Visible = True
            Next

        Else
            ' Removes the root prefix so the path matches the stored group values. For example,
            ' "全てのアドレス\A\B" becomes "A\B".
            Dim strWk As String = strPath.Replace("全てのアドレス\", "")

            Dim strAds() As String
            For Each v As DataGridViewRow In dgvAddress.Rows
                ' A group cell can list several groups separated by spaces. The row stays visible
                ' if any of them equals the selected group or lies beneath it. With "A" selected,
                ' "A\B" matches through the "A\" prefix, while "AB" does not.
                strAds = System.Convert.ToString(dgvAddress.Item("clmGroup", v.Index).Value).Split(New Char(0) {" "c})
                For Each w As String In strAds
                    If Trim(w) = Trim(strWk) Or Trim(w).StartsWith(Trim(strWk) & "\") Then
                        v.Visible = True
                        Exit For
                    End If
                    ' Each non-matching entry hides the row, but a later match shows it again and
                    ' exits, so the row ends up visible only if some entry matched.
                    v.Visible = False
                Next
            Next
        End If
    End Sub

    'アドレスグループ選択
    Private Sub treAddress_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles treAddress.AfterSelect
        '選択されたアドレスを表示
        Call SelectedAddress(treAddress.SelectedNode.FullPath)
    End Sub

    '選択されたアドレス帳を解除
    Private Sub treAddress_GotFocus(sender As Object, e As EventArgs) Handles treAddress.GotFocus
        ' With the grid selection cleared, the add buttons take their tree branch and add the
        ' selected group path instead of individual rows.
        dgvAddress.ClearSelection()
    End Sub

    '宛先削除
    Private Sub btnDelAd_Click(sender As Object, e As EventArgs) Handles btnDelAd.Click
        ' SelectedIndex returns the lowest selected index, so the loop removes one selected item
        ' at a time until none remain. This supports multi-select.
        Do While lstAddress.SelectedItems.Count > 0
            lstAddress.Items.RemoveAt(lstAddress.SelectedIndex)
        Loop
    End Sub

    '宛先Cc削除
    Private Sub btnDelCc_Click(sender As Object, e As EventArgs) Handles btnDelCc.Click
        Do While lstCc.SelectedItems.Count > 0
            lstCc.Items.RemoveAt(lstCc.SelectedIndex)
        Loop
    End Sub

    '宛先Bcc削除
    Private Sub BtnDelBcc_Click(sender As Object, e As EventArgs) Handles BtnDelBcc.Click
        Do While lstBcc.SelectedItems.Count > 0
            lstBcc.Items.RemoveAt(lstBcc.SelectedIndex)
        Loop
    End Sub

    'OK
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' Each entry is followed by a comma. Items "a" and "b" give "a,b,", and an empty list
        ' gives "". The constructor accepts this format back.
        Dim wkAd As New System.Text.StringBuilder
        Dim wkCc As New System.Text.StringBuilder
        Dim wkBcc As New System.Text.StringBuilder

        For Each v In lstAddress.Items
            wkAd.Append(v.ToString & ",")
        Next
        For Each v In lstCc.Items
            wkCc.Append(v.ToString & ",")
        Next
        For Each v In lstBcc.Items
            wkBcc.Append(v.ToString & ",")
        Next

        retAddress = wkAd.ToString
        retCc = wkCc.ToString
        retBcc = wkBcc.ToString

        wkAd = Nothing
        wkCc = Nothing
        wkBcc = Nothing

        retOKCancel = True
        ' Close of a modal dialog keeps the form alive so the caller can read the properties. After Cancel, Address,
        ' Cc and Bcc stay Nothing.
        Me.Close()
    End Sub

    '宛先追加
    Private Sub btnAddAddress_Click(sender As Object, e As EventArgs) Handles btnAddAddress.Click
        Dim strWk As String = ""

        ' Only visible selected rows are added, so rows hidden by the group filter are skipped
        ' even if they stay selected. The result has the form name<address>; for example, name
        ' "Sales" and address "s@x" give "Sales<s@x>".
        If dgvAddress.SelectedRows.Count > 0 Then
            For Each v As DataGridViewRow In dgvAddress.SelectedRows
                If v.Visible Then
                    strWk = v.Cells("clmName").Value & "<" & v.Cells("clmAddress").Value & ">"
                    lstAddress.Items.Add(strWk)
                End If
            Next
        Else
            ' With no rows selected, the selected group path is added without the root prefix. The
            ' root node itself is never added.
            If treAddress.SelectedNode IsNot Nothing AndAlso treAddress.SelectedNode.Text <> "" AndAlso treAddress.SelectedNode.FullPath <> "全てのアドレス" Then
                lstAddress.Items.Add(treAddress.SelectedNode.FullPath.Replace("全てのアドレス\", ""))
            End If
        End If
    End Sub

    'Cc追加
    Private Sub btnAddCc_Click(sender As Object, e As EventArgs) Handles btnAddCc.Click
        Dim strWk As String = ""

        ' This works like the To button, but the entries go into the Cc list.
        If dgvAddress.SelectedRows.Count > 0 Then
            For Each v As DataGridViewRow In dgvAddress.SelectedRows
                If v.Visible Then
                    strWk = v.Cells("clmName").Value & "<" & v.Cells("clmAddress").Value & ">"
                    lstCc.Items.Add(strWk)
                End If
            Next
        Else
            If treAddress.SelectedNode IsNot Nothing AndAlso treAddress.SelectedNode.Text <> "" AndAlso treAddress.SelectedNode.FullPath <> "全てのアドレス" Then
                lstCc.Items.Add(treAddress.SelectedNode.FullPath.Replace("全てのアドレス\", ""))
            End If
        End If
    End Sub

    'Bcc追加
    Private Sub btnAddBcc_Click(sender As Object, e As EventArgs) Handles btnAddBcc.Click
        Dim strWk As String = ""

        ' This works like the To button, but the entries go into the Bcc list.
        If dgvAddress.SelectedRows.Count > 0 Then
            For Each v As DataGridViewRow In dgvAddress.SelectedRows
                If v.Visible Then
                    strWk = v.Cells("clmName").Value & "<" & v.Cells("clmAddress").Value & ">"
                    lstBcc.Items.Add(strWk)
                End If
            Next
        Else
            If treAddress.SelectedNode IsNot Nothing AndAlso treAddress.SelectedNode.Text <> "" AndAlso treAddress.SelectedNode.FullPath <> "全てのアドレス" Then
                lstBcc.Items.Add(treAddress.SelectedNode.FullPath.Replace("全てのアドレス\", ""))
            End If
        End If
    End Sub

    'キャンセル
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Address, Cc and Bcc are left unassigned, so the caller should check OKCancel before
        ' reading them.
        retOKCancel = False
        Me.Close()
    End Sub

    'listクリック時、アドレス選択を解除
    Private Sub lstAddress_Click(sender As Object, e As EventArgs) Handles lstAddress.Click
        ' Clearing the grid selection makes the next add button use the selected tree group.
        dgvAddress.ClearSelection()
    End Sub

    Private Sub lstCc_Click(sender As Object, e As EventArgs) Handles lstCc.Click
        dgvAddress.ClearSelection()
    End Sub

    Private Sub lstBcc_Click(sender As Object, e As EventArgs) Handles lstBcc.Click
        dgvAddress.ClearSelection()
    End Sub


    Private Sub dgvAddress_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvAddress.CellContentClick

    End Sub

    ''' <summary>
    ''' Only a left-button double-click continues. Every selected row is then added as
    ''' name&lt;address&gt; to the list that intType chose in the constructor.
    ''' </summary>
    Private Sub dgvAddress_MouseDown(sender As Object, e As MouseEventArgs) Handles dgvAddress.MouseDown

        If e.Button = MouseButtons.Right Then
            Return
        End If

        If e.Clicks <> 2 Then
            Return
        End If

        If e.Button <> MouseButtons.Left Then
            Return
        End If

        Dim strWk As String = ""
        For Each v As DataGridViewRow In dgvAddress.SelectedRows
            strWk = v.Cells("clmName").Value & "<" & v.Cells("clmAddress").Value & ">"
            Select Case intType
                Case 0
                    lstAddress.Items.Add(strWk)
                Case 1
                    lstCc.Items.Add(strWk)
                Case 2
                    lstBcc.Items.Add(strWk)
            End Select
        Next
    End Sub

    ''' <summary>
    ''' This is True only after OK. The caller reads it once the dialog has closed to decide whether
    ''' to use Address, Cc and Bcc.
    ''' </summary>
    Public ReadOnly Property OKCancel() As Boolean
        Get
            Return retOKCancel
        End Get
    End Property

    Public ReadOnly Property Address() As String
        Get
            Return retAddress
        End Get
    End Property

    Public ReadOnly Property Cc() As String
        Get
            Return retCc
        End Get
    End Property

    Public ReadOnly Property Bcc() As String
        Get
            Return retBcc
        End Get
    End Property
End Class
