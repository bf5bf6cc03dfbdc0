' Searches the mails stored under a folder tree and hands the matches to a results window. The
' constructor rebuilds the main window's folder tree in this dialog and selects the node for the
' starting path. The parameterless SearchMail checks the options and resets the shared counters
' and result list. It then calls the recursive SearchMail overload, which reads each folder's
' index.txt, fills arrList and updates the found/total label. The results go to frmSearch2 after
' this dialog closes. With Option Compare Text, the = and <> string tests are case-insensitive,
' but IndexOf, StartsWith and EndsWith are not affected.
Option Compare Text

Public Class frmSearch
    Private FIRSTPATH As String '検索を開始するフォルダ
    ''' <summary>
    ''' One comma-joined string per matching mail, created fresh by each search and passed to
    ''' frmSearch2.
    ''' </summary>
    Private arrList As System.Collections.ArrayList
    ''' <summary>
    ''' Count of index lines read so far, blank ones included, shown after the slash in tbsSearch.
    ''' </summary>
    Private lngTotal As Long
    ''' <summary>
    ''' Count of matching lines, shown before the slash in tbsSearch.
    ''' </summary>
    Private lngFind As Long

    ''' <summary>
    ''' Only the first root node of the main window's tree is copied, and strPath decides which copy
    ''' ends up selected.
    ''' </summary>
    Public Sub New(strAccount As String, strPath As String, treFoldersP As TreeView)

        InitializeComponent()

        '上記の宣言
        Dim target As New TreeNode
        '選択されているノードのフルパス

        'ツリーをコピー
        CopyTree(strPath, treFoldersP.Nodes(0))
    End Sub

#Region "メインフォームの口座とフォルダリスト"
    Private Sub frmSearch_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    End Sub

    '===================================================================================
    ' プロシージャ名：ツリーコピー
    '（treFolders.Nodes(0)がメインフォームと同じにする）
    '===================================================================================
    Private Sub CopyTree(strPath As String, nodP As TreeNode, Optional nodC As TreeNode = Nothing)
        '上記の宣言
        Dim target As New TreeNode
        '選択されているノード

        '処理-----------------------------------------------------------

        target.Text = nodP.Text
        ' The first call has no parent copy, so the root goes in at top level. It is selected
        ' when the main window's root itself is the search path.
        If IsNothing(nodC) Then
            treFolders.Nodes.Add(target)
            If target.FullPath = strPath Then treFolders.SelectedNode = target
        Else
            ' Each node is added under the copy of its own parent, so a copy's FullPath matches
            ' its original's FullPath and can be tested against strPath.
            nodC.Nodes.Add(target)

            If target.FullPath = strPath Then
                treFolders.SelectedNode = target
            End If
        End If

        '子フォルダを列挙する
        For Each n As TreeNode In nodP.Nodes
            ' Depth-first recursion with the new copy as parent; if two copies share a FullPath,
            ' the one visited later stays selected.
            CopyTree(strPath, n, target)
        Next
    End Sub

    '===================================================================================
    ' プロシージャ名：サブフォルダを列挙
    '===================================================================================
    Private Sub GetSubfolders(strParentPath As String, nodParent As TreeNode)
    End Sub
#End Region

    '===================================================================================
    ' プロシージャ名：検索クリック
    '===================================================================================
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        ' The button and the Enter key in txtSearch both start the same search routine.
        SearchMail()
    End Sub

    '===================================================================================
    ' プロシージャ名：キャンセルクリック
    '===================================================================================
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Close of a modal dialog keeps the form and its choices, so the same instance can be shown again.
        Me.Close()
    End Sub

    Private Sub txtSearch_KeyDown(sender As Object, e As KeyEventArgs) Handles txtSearch.KeyDown
        If e.KeyCode = Keys.Enter Then
            SearchMail()
        End If

    End Sub
    '===================================================================================
    ' プロシージャ名：検索
    '===================================================================================
    Private Sub SearchMail()
        ' At least one field to search is required; returning here leaves the title, counters and
        ' results untouched.
        If chkSubject.Checked = False And chkSender.Checked = False And chkMain.Checked = False And chkAttach.Checked = False Then
            MsgBox("検索対象を指定してください。")
            Exit Sub
        End If
        If txtSearch.Text = "" Then
            MsgBox("検索する文字列を入力してください。")
            Exit Sub
        End If

        ' The title is not restored, because the dialog closes once the search finishes.
        Me.Text = "検索(検索中...)"

        Dim booSubject As Boolean
        Dim booSender As Boolean
        Dim booMain As Boolean
        Dim booAttach As Boolean
        Dim intSearchType As Integer
        Dim booFolder As Boolean
        Dim booUL As Boolean
        Dim booWN As Boolean

        '件名
        If chkSubject.Checked Then
            booSubject = True
        Else
            booSubject = False
        End If

        '差出人
        If chkSender.Checked Then
            booSender = True
        Else
            booSender = False
        End If

        '本文
        If chkMain.Checked Then
            booMain = True
        Else
            booMain = False
        End If

        '添付ファイル名
        If chkAttach.Checked Then
            booAttach = True
        Else
            booAttach = False
        End If

        '検索の種類
        If rdoType0.Checked Then
            ' Any state other than rdoType0 or rdoType1 falls through to "ends with", so
            ' intSearchType is always 0, 1 or 2.
            intSearchType = 0 'を含む
        ElseIf rdoType1.Checked Then
            intSearchType = 1 'から始まる
        Else
            intSearchType = 2 'で終わる
        End If

        '対象フォルダ
        If rdoFolder0.Checked Then
            booFolder = False
        Else
            ' True makes the recursive overload also descend into every subfolder of the selected
            ' one.
            booFolder = True
        End If

        '大文字小文字を区別する
        If chkUL.Checked Then
            booUL = True
        Else
            booUL = False
        End If

        '半角全角を区別する
        If chkWN.Checked Then
            booWN = True
        Else
            booWN = False
        End If

        ' Counters and list are reset here so that a second search in the same instance does not
        ' add to old results.
        lngTotal = 0
        lngFind = 0
        arrList = New Collections.ArrayList
        ' This needs a selected node. CopyTree selects one only when a copied node's FullPath
        ' equals strPath. Commas in the search text become <COMMA>, the same token that
        ' full-width commas in index lines are turned into before splitting.
        SearchMail(ROOTPATH & treFolders.SelectedNode.FullPath, CStr(txtSearch.Text.Replace(",", "<COMMA>").Replace("，", "<COMMA>")), intSearchType, booFolder, booSubject, booSender, booMain, booAttach, booUL, booWN)
        ' The results form receives the list by reference after the whole recursive search has
        ' filled it.
        Dim frm2 As New frmSearch2(arrList)
        ' With PREVIEW off, the results window hides its body and attachment preview controls.
        If PREVIEW = False Then
            frm2.txtMain1.Visible = False
            frm2.webMain1.Visible = False
            frm2.lvwAttach.Visible = False
            frm2.picAttach.Visible = False

        End If

        ' The fonts come from the main form's default instance, so both windows show mail text the
        ' same way.
        frm2.txtMain1.Font = frmMain.txtMain1.Font
        frm2.lvwAttach.Font = frmMain.lvwAttach.Font

        ' Closing first removes this dialog from view; ShowDialog then blocks here until the
        ' results window is closed.
        Me.Close()

        frm2.ShowDialog()
    End Sub

    ''' <summary>
    ''' Recursive worker that checks one folder and, when booFolder is set, each subfolder below it.
    ''' Fields are tested in the order subject, sender, attachments, body, and the first hit jumps
    ''' to GetOut. The costly body decode therefore runs only for lines that no cheaper field
    ''' matched.
    ''' </summary>
    Private Sub SearchMail(strPath As String, strSearchText As String, intSearchType As Integer, booFolder As Boolean, booSubject As Boolean, booSender As Boolean, booMain As Boolean, booAttach As Boolean, booUL As Boolean, booWN As Boolean)

        Dim strs As New System.Text.StringBuilder
        Dim sr As System.IO.StreamReader = Nothing
        Dim srMail As System.IO.StreamReader = Nothing
        Dim strBuf As String = ""
        Dim strMail As String = ""
        Dim mailOpen1 As MailOpen
        Dim decode1 As DecodeMail2
        Dim strColK() As String
        Dim strColL() As String
        Dim strCol() As String
        Dim strMailBody As String
        Dim booFind As Boolean = False
        Dim strFolder As String = ""

        ' When case is ignored, the text is upper-cased; when width is ignored, it is narrowed.
        ' For example, "ａｂｃ" with both boxes clear becomes "ＡＢＣ" and then "ABC". Index lines and
        ' bodies get the same treatment below, and repeating it on the already converted text in
        ' recursive calls changes nothing.
        If booUL = False Then
            If booWN = False Then
                strSearchText = StrConv(strSearchText.ToUpper(), VbStrConv.Narrow)
            Else
                strSearchText = strSearchText.ToUpper()
            End If
        Else
            If booWN = False Then
                strSearchText = StrConv(strSearchText, VbStrConv.Narrow)
            Else
                strSearchText = strSearchText
            End If
        End If

        ' The root and its direct children hold no index to read. For example, with ROOTPATH
        ' "C:\m", both "C:\m" and "C:\m\a1" are skipped, while "C:\m\a1\Inbox" is read. Their
        ' subfolders are still visited below when booFolder is set.
        If strPath.ToLower = ROOTPATH.ToLower Or System.IO.Directory.GetParent(strPath).FullName.ToLower = ROOTPATH.ToLower Then
        Else
            Try
                sr = New System.IO.StreamReader(strPath & "\index.txt", System.Text.Encoding.GetEncoding("UTF-8"))
                ' The label is updated and refreshed on every line because the loop runs on the UI
                ' thread and would otherwise show nothing until the end.
                While sr.Peek() >= 0
                    lngTotal += 1
                    tbsSearch.Text = lngFind.ToString & "/" & lngTotal.ToString
                    Me.StatusStrip1.Refresh()

                    strBuf = sr.ReadLine()

                    If strBuf = "" Then
                    Else

                        ' strCol keeps the raw fields for the result row, while strColL is the
                        ' converted copy used only for matching.
                        strCol = strBuf.Split(",")

                        If booUL = False Then
                            If booWN = False Then
                                ' Full-width commas are swapped for the token before narrowing,
                                ' because narrowing would turn them into "," and split one field
                                ' into two. For example, a subject "A，B" would otherwise become
                                ' columns "A" and "B".
                                strColL = StrConv(strBuf.Replace("，", "<COMMA>"), VbStrConv.Narrow).ToUpper().Split(",")
                            Else
                                strColL = strBuf.ToUpper().Split(",")
                            End If
                        Else
                            If booWN = False Then
                                strColL = StrConv(strBuf.Replace("，", "<COMMA>"), VbStrConv.Narrow).Split(",")
                            Else
                                strColL = strBuf.Split(",")
                            End If
                        End If

                        '件名
                        If booSubject And strColL(0) <> "" Then
                            Select Case intSearchType
                                Case 0 '含む
                                    If strColL(0).IndexOf(strSearchText) > -1 Then
                                        booFind = True
                                        GoTo GetOut
                                    End If
                                Case 1 '始まる
                                    If Trim(strColL(0)).StartsWith(strSearchText) Then
                                        booFind = True
                                        GoTo GetOut
                                    End If
                                Case 2 '終わる
                                    If Trim(strColL(0)).EndsWith(strSearchText) Then
                                        booFind = True
                                        GoTo GetOut
                                    End If
                            End Select
                        End If

                        '差出人
                        If booSender And strColL(1) <> "" Then
                            Select Case intSearchType
                                Case 0 '含む
                                    If Trim(strColL(1)).IndexOf(strSearchText) > -1 Then
                                        booFind = True
                                        GoTo GetOut
                                    End If
                                Case 1 '始まる
                                    If Trim(strColL(1)).StartsWith(strSearchText) Then
                                        booFind = True
                                        GoTo GetOut
                                    End If
                                Case 2 '終わる
                                    If Trim(strColL(1)).EndsWith(strSearchText) Then
                                        booFind = True
                                        GoTo GetOut
                                    End If
                            End Select
                        End If

                        '添付ファイル
                        If booAttach And strColL(10) <> "" Then
                            ' The attachment field holds names separated by single spaces; each
                            ' one passes through GetFileNameOnly before it is compared.
                            strColK = strColL(10).Split(" ")
                            For Each v In strColK
                                v = GetFileNameOnly(v)
                                Select Case intSearchType
                                    Case 0 '含む
                                        If Trim(v).IndexOf(strSearchText) > -1 Then
                                            booFind = True
                                            GoTo GetOut
                                        End If
                                    Case 1 '始まる
                                        If Trim(v).StartsWith(strSearchText) Then
                                            booFind = True
                                            GoTo GetOut
                                        End If
                                    Case 2 '終わる
                                        If Trim(v).EndsWith(strSearchText) Then
                                            booFind = True
                                            GoTo GetOut
                                        End If
                                End Select

                            Next
                        End If

                        '本文
                        If booMain Then
                            ' Field 4 names the mail file inside the current folder. The whole
                            ' file is read, parsed by MailOpen and DecodeMail2, and its body
                            ' converted in the same way as the search text.
                            srMail = New System.IO.StreamReader(strPath & "\" & strCol(4), System.Text.Encoding.GetEncoding("UTF-8"))
                            ' ReadToEnd consumes everything on the first pass, so this loop body
                            ' runs at most once.
                            While srMail.Peek() >= 0
                                strMail = srMail.ReadToEnd()
                            End While
                            srMail.Close()
                            srMail = Nothing

                            mailOpen1 = New MailOpen(strMail, "", "")
                            decode1 = New DecodeMail2(mailOpen1, "x")

                            If booUL = False Then
                                If booWN = False Then
                                    strMailBody = StrConv(decode1.MailBody, VbStrConv.Narrow).ToUpper
                                Else
                                    strMailBody = decode1.MailBody.ToUpper
                                End If
                            Else
                                If booWN = False Then
                                    strMailBody = StrConv(decode1.MailBody, VbStrConv.Narrow)
                                Else
                                    strMailBody = decode1.MailBody
                                End If
                            End If

                            Select Case intSearchType
                                Case 0 '含む
                                    If strMailBody.IndexOf(strSearchText) > -1 Then
                                        booFind = True
                                        GoTo GetOut
                                    End If
                                Case 1 '始まる
                                    If Trim(strMailBody).StartsWith(strSearchText) Then
                                        booFind = True
                                        GoTo GetOut
                                    End If
                                Case 2 '終わる
                                    If Trim(strMailBody).EndsWith(strSearchText) Then
                                        booFind = True
                                        GoTo GetOut
                                    End If
                            End Select

                            ' Reached only when the body did not match; a match jumps past this
                            ' cleanup to GetOut.
                            mailOpen1.Dispose()
                            decode1.Dispose()
                            mailOpen1 = Nothing
                            decode1 = Nothing
                            GC.Collect()
                        End If
' Target of every GoTo above; a line that matched nothing also falls through to here with booFind
' False.
GetOut:
                        If booFind Then

                            If strPath.ToLower <> ROOTPATH.ToLower Then
                                ' This takes the first path segment below ROOTPATH. For example,
                                ' ROOTPATH "C:\m" and strPath "C:\m\a1\Inbox" give "a1". Subfolders come from
                                ' GetDirectories, which on Mono joins with "/".
                                strFolder = strPath.Substring(ROOTPATH.Length + 1, strPath.Length - ROOTPATH.Length - 1).Replace("/", "\")
                                ' A direct child of ROOTPATH has no backslash left, so the whole
                                ' remainder is its folder name.
                                If strFolder.IndexOf("\") < 0 Then
                                Else
                                    strFolder = strFolder.Substring(0, strFolder.IndexOf("\"))
                                End If
                                strFolder = Trim(strFolder)

                            End If
                            ' The row holds subject, sender, field 3, full mail path, folder path,
                            ' attachments and top folder, each followed by a comma, all taken from
                            ' the raw fields. For example, folder "C:\m\a1\Inbox" and file "x"
                            ' give the path "C:\m\a1\Inbox\x".
                            strs.Clear()
                            strs.Append(strCol(0) & ",")
                            strs.Append(strCol(1) & ",")
                            strs.Append(strCol(3) & ",")
                            strs.Append(strPath & "\" & strCol(4) & ",")
                            strs.Append(strPath & ",")
                            strs.Append(strCol(10) & ",")
                            strs.Append(strFolder & ",")

                            arrList.Add(strs.ToString)
                            lngFind += 1
                            tbsSearch.Text = lngFind.ToString & "/" & lngTotal.ToString()
                            Me.StatusStrip1.Refresh()

                            ' Cleared so the next index line starts as not found.
                            booFind = False
                        End If
                    End If
                End While

            Catch ex As Exception
                ' Any failure, such as a missing index.txt or mail file, stops reading this folder
                ' only; rows already added are kept and subfolders are still searched.
                MsgBox("メールを検索中にエラーが発生しました。" & vbCrLf & ex.Message)
            End Try

            Try
                ' If opening the index failed, sr is still Nothing, and the error from Close is
                ' swallowed here.
                sr.Close()
                sr = Nothing
            Catch ex As Exception
            End Try
        End If

        ' A folder's own matches are collected before those of its subfolders, and each subfolder
        ' passes its own subfolders in turn.
        If booFolder Then
            Dim subdirectories() As String =
                System.IO.Directory.GetDirectories(strPath, "*", System.IO.SearchOption.TopDirectoryOnly)

            Dim dir As String
            For Each dir In subdirectories
                SearchMail(dir, strSearchText, intSearchType, booFolder, booSubject, booSender, booMain, booAttach, booUL, booWN)
            Next
        End If
    End Sub

End Class
