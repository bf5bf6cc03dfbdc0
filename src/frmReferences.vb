' Finds the mails related to one message and lists them in a grid, with a preview pane and open,
' reply, forward and attachment actions. The constructor stores the account, Message-ID and
' References, then calls CreateList. CreateList normalises the References into bare IDs and has
' SearchMail walk every folder under the account, reading each index.txt and collecting matching
' rows into arrMails. The collected rows are sorted and loaded into dgvMain, and the event
' handlers read the grid's clmFileName cell to preview or open a mail through frmMain. PvHTML
' holds the text/HTML view mode, which the constructor, the toggle button and every preview or
' open call share.
Option Compare Text
Option Explicit On

Imports System.IO

Public Class frmReferences

    ''' <summary>
    ''' Account folder name; SearchMail and CreateList join it under ROOTPATH to find the account's
    ''' mail tree, and the open handlers pass it to ShowMail3.
    ''' </summary>
    Private PvAccount As String
    ''' <summary>
    ''' Current view mode: True shows webMain1 (HTML), False shows txtMain1. It is seeded from the
    ''' global HTML setting and flipped only by btnHTML_Click.
    ''' </summary>
    Private PvHTML As Boolean
    ''' <summary>
    ''' Exists only while CreateList runs. Each entry is one comma-joined record built in
    ''' SearchMail, and CreateList sets it to Nothing after loading the grid.
    ''' </summary>
    Private arrMails As ArrayList
    Private PvMessageID As String
    Private PvReferences As String


    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="strAccount"></param>
    ''' <param name="strMessageID"></param>
    ''' <param name="strReferences"></param>
    Public Sub New(ByVal strAccount As String, ByVal strMessageID As String, ByVal strReferences As String)

        ' この呼び出しは、Windows フォーム デザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

        PvAccount = strAccount
        ' The list is built before the view is set up, so the first-row preview below has rows to
        ' read.
        PvMessageID = strMessageID
        PvReferences = strReferences

        CreateList()

        'ビュー初期化
        PvHTML = HTML
        If PvHTML = True Then
            txtMain1.Visible = False
            webMain1.Visible = True
            btnHTML.Text = "テキストメール表示"
        Else
            txtMain1.Visible = True
            webMain1.Visible = False
            btnHTML.Text = "HTMLメール表示"
        End If

        'プレビュー中のみHTMLボタンを有効にする
        If (PREVIEW = False) Then btnHTML.Enabled = False


        ' When previewing is on, the first row is previewed at once. With no related mails the
        ' grid stays empty and nothing is previewed.
        If dgvMain.Rows.Count > 0 And PREVIEW = True Then
            frmMain.PreviewMail(dgvMain, lvwAttach, txtMain1, webMain1, PvHTML, dgvMain.Item("clmFileName", 0).Value, 0, False)
        End If

    End Sub

    ''' <summary>
    ''' MessageIDとReferencesで関連するメールを検索する
    ''' </summary>
    ''' <param name="strPath"></param>
    ''' <param name="strMessageID"></param>
    ''' <param name="strRef1"></param>
    Private Sub SearchMail(ByVal strPath As String, ByVal strMessageID As String, ByVal strRef1() As String)

        Dim objRead As StreamReader = Nothing   'indexファイルのStreamReader
        Dim objRead2 As StreamReader = Nothing  'フォルダ一覧取得排除用
        Dim strLine As String = ""              'indexファイルの行
        Dim strData() As String                 'indexファイルのカンマ区切り
        Dim strFolder As String = ""            'フォルダ名
        Dim blnFound As Boolean = False         '判定済みフラグ

        '各フォルダのindex.txtを読み込む
        'ルートディレクトリは飛ばす
        If strPath = ROOTPATH & "\" & PvAccount Then
        Else
            Try
                ' Each folder's index.txt is read as UTF-8, one mail per line. An exception while
                ' reading shows a message box and abandons the rest of that folder only; the
                ' recursion below still runs.
                objRead = New StreamReader(strPath & "\" & "index.txt", System.Text.Encoding.GetEncoding("UTF-8"))
                Do Until objRead.Peek() < 0
                    strLine = objRead.ReadLine()
                    ' Blank lines are skipped. Lines with fewer than 12 comma fields are skipped
                    ' too, because fields 5 and 11 are read below.
                    If strLine = "" Then Continue Do

                    strData = strLine.Split(",")
                    If strData.Count < 12 Then Continue Do
                    ' Field 11 holds the mail's References. Splitting on ">" and stripping "<"
                    ' gives bare IDs: "<a@x> <b@y>" becomes "a@x", "b@y" and a trailing "". The
                    ' empty entries are ignored by the checks below.
                    Dim strData2() As String = strData(11).Split(">")
                    For intNowRow = 0 To strData2.Length - 1
                        strData2(intNowRow) = Trim(strData2(intNowRow).Replace("<", ""))
                    Next

                    'In Reply To == Message ID
                    If Trim(strData(5)) <> "" And strMessageID <> "" Then
                        ' A substring test: the row matches if its field 5 contains the Message-ID
                        ' anywhere, brackets included. IndexOf is case-sensitive, unlike the =
                        ' comparisons in this file, which Option Compare Text makes
                        ' case-insensitive.
                        If strData(5).IndexOf(strMessageID) > -1 Then
                            blnFound = True
                            GoTo NEXT_MAIL
                        End If
                    End If

                    '①Message ID == References
                    If Trim(strData(11)) <> "" And strRef1.Count > 0 Then
                        ' Matches when any non-empty ID in the row's References equals any ID in
                        ' this mail's References. The empty check keeps a trailing "" on both
                        ' sides from counting as a match.
                        For Each strItem In strData2
                            If strItem <> "" Then
                                For Each strRef In strRef1
                                    If strRef = strItem Then
                                        blnFound = True
                                        GoTo NEXT_MAIL
                                    End If
                                Next
                            End If

                        Next
                    End If

                    '②Message ID == References
                    If Trim(strData(11)) <> "" And strMessageID <> "" Then
                        ' Matches when the row's References lists this mail's own Message-ID. The
                        ' Message-ID is stripped of both brackets so "<m@x>" compares equal to the
                        ' stored "m@x".
                        For Each strItem In strData2
                            strItem = Trim(strItem.Replace("<", ""))
                            If strItem <> "" Then
                                If strItem = strMessageID.Replace("<", "").Replace(">", "") Then
                                    blnFound = True
                                    GoTo NEXT_MAIL
                                End If
                            End If

                        Next
                    End If

                    'References == Message ID
                    If Trim(strData(5)) <> "" Then
                        ' Matches when the row's field 5 equals one of this mail's References IDs.
                        ' This case leaves the loop with Exit For and falls through to NEXT_MAIL,
                        ' while the other cases jump there with GoTo.
                        For Each strRef In strRef1

                            If strRef = Trim(strData(5).Replace("<", "").Replace(">", "")) Then
                                blnFound = True
                                Exit For
                            End If
                        Next
                    End If

NEXT_MAIL:
                    ' Each matching line adds exactly one record, so a mail that satisfies several
                    ' of the tests above is still listed once per folder.
                    If blnFound = True Then
                        'メール発見

                        'フォルダ一覧に追加　当該フォルダは排除
                        If strPath.ToLower <> ROOTPATH.ToLower Then
                            strFolder = strPath.Substring(ROOTPATH.Length + 1, strPath.Length - ROOTPATH.Length - 1)
                            If strFolder.IndexOf("\") < 0 Then
                            Else
                                strFolder = strFolder.Substring(0, strFolder.IndexOf("\"))
                            End If
                            strFolder = Trim(strFolder)
                        End If

                        ' Record layout: field 3, field 0, field 1, field 2, field 4, folder path,
                        ' field 10. Field 3 comes first so that arrMails.Sort orders by it. Commas
                        ' in the path become <COMMA> so that CreateList's Split(",") stays
                        ' aligned. Example: "C:\a,b" is stored as "C:\a<COMMA>b".
                        arrMails.Add(strData(3) & "," & strData(0) & "," & strData(1) & "," & strData(2) & "," & strData(4) & "," & strPath.Replace(",", "<COMMA>") & "," & strData(10))

                        ' The flag is reset only after a match. A line that didn't match leaves it
                        ' False already, so the next line starts clean.
                        blnFound = False

                    End If

                Loop
            Catch ex As Exception
                MsgBox("関連メールを検索中にエラーが発生しました。" & vbCrLf & ex.Message)
            End Try
            Try
                objRead.Close()
                objRead = Nothing
            Catch ex As Exception

            End Try
        End If

        '再帰処理呼び出し
        Dim ary As String() = Directory.GetDirectories(strPath, "*",
        System.IO.SearchOption.TopDirectoryOnly)
        ' Recurses depth-first into every subfolder, so every index.txt under the account is read.
        ' The account root itself is skipped above, but its subfolders are not.
        For Each dir As String In ary

            SearchMail(dir, strMessageID, strRef1)

        Next

    End Sub

    ''' <summary>
    ''' 選択フォルダを読み込む
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click

        ' Opens only the first selected row; any other selected rows are ignored.
        If dgvMain.SelectedRows.Count = 0 Then Exit Sub

        ' The temp path is derived from the mail file name minus ".txt". Example: "...\0001.txt"
        ' maps to "%TEMP%\<app folder>\0001\temp.html". If HTML mode is on and that file doesn't
        ' exist yet, the preview is rendered first so the mail window can use it.
        Dim index As Integer = dgvMain.SelectedRows(0).Index

        'HTMLのプレビュー作成
        Dim strTempHTML As String = IO.Path.GetTempPath() & "PuffMailer" & "\" & Path.GetFileName(dgvMain.Item("clmFileName", index).Value).ToString.Replace(".txt", "") & "\temp.html"

        If PvHTML = True And Not File.Exists(strTempHTML) Then
            frmMain.PreviewMail(dgvMain, lvwAttach, txtMain1, webMain1, PvHTML, dgvMain.Item("clmFileName", index).Value, index, False)
        End If

        ' Opens the mail with ShowMail3, passing 5 as the first argument and empty strings for all
        ' encoding arguments.
        frmMain.ShowMail3(5, dgvMain, PvAccount, dgvMain.Item("clmFileName", index).Value, PvHTML, "", "", "", "", "", "", False)


    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' Handles selection by hand so that right-clicking keeps an existing multi-row selection for
    ''' the context menu. Left-clicking selects one row and previews it, and double-clicking opens
    ''' the mail.
    ''' </summary>
    Private Sub dgvMain_MouseDown(sender As Object, e As MouseEventArgs) Handles dgvMain.MouseDown

        ' sender を DataGridView 型にキャストする
        Dim dgv As DataGridView = CType(sender, DataGridView)
        ' クリックされた場所の情報を取得する
        Dim hti As DataGridView.HitTestInfo = dgv.HitTest(e.X, e.Y)

        '選択の促進 複数選択対応
        If hti.Type <> DataGridViewHitTestType.ColumnHeader Then
            If e.Clicks = 1 Then
                If e.Button = MouseButtons.Right Then
                    '右クリック
                    If hti.RowIndex > -1 Then
                        ' A right-click on an unselected row replaces the selection. A right-click
                        ' on an already selected row keeps all the selected rows.
                        If dgvMain.Rows.Item(hti.RowIndex).Selected = False Then
                            dgvMain.ClearSelection()
                        End If
                        Try
                            dgvMain.Rows.Item(hti.RowIndex).Selected = True
                            'ダミー処理
                            Try
                                ' Moving CurrentCell can throw, for example if column 0 can't take
                                ' focus. The error is swallowed so that selection and preview
                                ' still happen.
                                dgvMain.CurrentCell = dgvMain.Item(0, hti.RowIndex)
                            Catch ex As Exception
                            End Try

                            If PREVIEW = True Then
                                frmMain.PreviewMail(dgvMain, lvwAttach, txtMain1, webMain1, PvHTML, dgvMain.Item("clmFileName", hti.RowIndex).Value, hti.RowIndex, False)
                            End If
                        Catch ex As Exception
                            MsgBox("RowIndexエラー" & vbCrLf & ex.Message)
                        End Try
                    End If
                ElseIf e.Button = MouseButtons.Left Then
                    'シフトキーまたはコントロールキーが押されているときは複数選択なので処理しない
                    If Not (Control.ModifierKeys And Keys.Shift) = Keys.Shift And Not (Control.ModifierKeys And Keys.Control) = Keys.Control Then
                        ' A left click inside a multi-row selection leaves it unchanged and doesn't
                        ' preview.
                        If dgvMain.SelectedRows.Count > 1 AndAlso hti.RowIndex > -1 AndAlso dgvMain.Rows(hti.RowIndex).Selected Then
                            '複数選択時は何もしない
                        Else
                            If hti.RowIndex > -1 Then
                                ' The selection is cleared only when the clicked row wasn't
                                ' selected. CurrentCell is moved before the row is marked
                                ' selected.
                                If dgvMain.Rows.Item(hti.RowIndex).Selected = False Then
                                    dgvMain.ClearSelection()
                                    'ダミー処理
                                    Try
                                        dgvMain.CurrentCell = dgvMain.Item(0, hti.RowIndex)
                                    Catch ex As Exception
                                    End Try

                                    dgvMain.Rows.Item(hti.RowIndex).Selected = True
                                End If

                                Try
                                    If PREVIEW = True Then
                                        frmMain.PreviewMail(dgvMain, lvwAttach, txtMain1, webMain1, PvHTML, dgvMain.Item("clmFileName", hti.RowIndex).Value, hti.RowIndex, False)
                                    End If
                                Catch ex As Exception
                                    MsgBox("RowIndexエラー" & vbCrLf & ex.Message)
                                End Try
                            End If
                        End If
                    End If
                End If
            ElseIf e.Clicks = 2 Then
                If e.Button = MouseButtons.Left Then

                    '左ダブルクリック
                    If dgvMain.SelectedRows.Count = 0 Then Exit Sub
                    ' A double-click opens the first selected row, which the preceding single
                    ' click has already selected.
                    Dim index As Integer = dgvMain.SelectedRows(0).Index

                    'HTMLのプレビュー作成
                    Dim strTempHTML As String = IO.Path.GetTempPath() & "PuffMailer" & "\" & Path.GetFileName(dgvMain.Item("clmFileName", index).Value).ToString.Replace(".txt", "") & "\temp.html"

                    If PvHTML = True And Not File.Exists(strTempHTML) Then
                        frmMain.PreviewMail(dgvMain, lvwAttach, txtMain1, webMain1, PvHTML, dgvMain.Item("clmFileName", index).Value, index, False)
                    End If
                    frmMain.ShowMail3(5, dgvMain, PvAccount, dgvMain.Item("clmFileName", index).Value, PvHTML, "", "", "", "", "", "", False)

                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Toggles the view mode and swaps which of the two viewers is visible, then re-previews the
    ''' selected row in the new mode.
    ''' </summary>
    Private Sub btnHTML_Click(sender As Object, e As EventArgs) Handles btnHTML.Click

        If PvHTML = True Then
            PvHTML = False
            btnHTML.Text = "HTMLメール表示"
            txtMain1.Visible = True
            webMain1.Visible = False
        Else
            'HTMLアラート
            If ALERTOPENHTML = True Then
                Dim frmAlertHTML1 As New frmAlertHTML
                frmAlertHTML1.ShowDialog()
                If (frmAlertHTML1.YesNo = False) Then
                    frmAlertHTML1.Dispose()
                    Exit Sub
                Else
                    '今後この通知を表示しない
                    If frmAlertHTML1.NeverShow = True Then
                        ALERTOPENHTML = False
                        ' "Never show again" clears the in-memory flag and also writes "0" to
                        ' ENVFILE, so the setting persists.
                        WriteSettings(ENVFILE, "AlertOpenHTML", "0")
                    End If
                End If
                frmAlertHTML1.Dispose()
            End If

            btnHTML.Text = "テキストメール表示"
            PvHTML = True
            txtMain1.Visible = False
            webMain1.Visible = True
        End If

        If dgvMain.SelectedRows.Count > 0 Then
            Dim index As Integer = dgvMain.SelectedRows(0).Index
            ' The re-preview happens only while previewing is enabled. With no selection the view
            ' switches but nothing is reloaded.
            If index > -1 And PREVIEW = True Then
                frmMain.PreviewMail(dgvMain, lvwAttach, txtMain1, webMain1, PvHTML, dgvMain.Item("clmFileName", index).Value, index, False)
            End If
        End If

    End Sub

    ''' <summary>
    ''' 添付ファイル起動
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub lvwAttach_DoubleClick(sender As Object, e As EventArgs) Handles lvwAttach.DoubleClick

        ' The attachment list belongs to the first selected mail, so that mail's file is passed
        ' along with the list to AttachFileOpen.
        Dim index As Integer = dgvMain.SelectedRows(0).Index
        frmMain.AttachFileOpen(lvwAttach, dgvMain.Item("clmFileName", index).Value, "", "", "")

    End Sub


    Private Sub 開くOToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 開くOToolStripMenuItem.Click

        Dim index As Integer = dgvMain.SelectedRows(0).Index
        frmMain.AttachFileOpen(lvwAttach, dgvMain.Item("clmFileName", index).Value, "", "", "")

    End Sub

    Private Sub エンコードを指定して開くEToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles エンコードを指定して開くEToolStripMenuItem2.Click

        Dim frmEncodingA As New frmEncodingA
        frmEncodingA.ShowDialog()

        ' The dialog signals with "9999" that nothing should be opened, and the dialog is disposed
        ' in either case.
        If frmEncodingA.Code_Attach <> "9999" Then
            Dim index As Integer = dgvMain.SelectedRows(0).Index
            frmMain.AttachFileOpen(lvwAttach, dgvMain.Item("clmFileName", index).Value, "", frmEncodingA.MIME_Attach, frmEncodingA.Code_Attach)
        End If

        frmEncodingA.Dispose()

    End Sub

    Private Sub プログラムをから開くQToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles プログラムをから開くQToolStripMenuItem.Click

        Dim Result As DialogResult = OpenFileDialog1.ShowDialog()
        If Result = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If
        ' The chosen program path is passed to AttachFileOpen as the application that opens the
        ' attachment.
        Dim strApp As String = OpenFileDialog1.FileName

        Dim index As Integer = dgvMain.SelectedRows(0).Index
        frmMain.AttachFileOpen(lvwAttach, dgvMain.Item("clmFileName", index).Value, strApp, "", "")


    End Sub

    Private Sub 保存SToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 保存SToolStripMenuItem.Click

        Dim index As Integer = dgvMain.SelectedRows(0).Index
        ' Saves the selected attachment of the first selected mail through SaveFileDialogAttach.
        SaveAttach(lvwAttach, dgvMain.Item("clmFileName", index).Value, SaveFileDialogAttach)

    End Sub

    Private Sub Tag8TToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Tag8TToolStripMenuItem.Click

        ' Shows the raw Tag of the first selected attachment item.
        MsgBox(lvwAttach.SelectedItems(0).Tag.ToString)

    End Sub

    Private Sub 開くOToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles 開くOToolStripMenuItem2.Click

        If dgvMain.SelectedRows.Count = 0 Then Exit Sub

        Dim index As Integer = dgvMain.SelectedRows(0).Index

        'HTMLのプレビュー作成
        Dim strTempHTML As String = IO.Path.GetTempPath() & "PuffMailer" & "\" & Path.GetFileName(dgvMain.Item("clmFileName", index).Value).ToString.Replace(".txt", "") & "\temp.html"

        If PvHTML = True And Not File.Exists(strTempHTML) Then
            frmMain.PreviewMail(dgvMain, lvwAttach, txtMain1, webMain1, PvHTML, dgvMain.Item("clmFileName", index).Value, index, False)
        End If
        ' Does the same as btnOK_Click: prepares the HTML temp file if needed, then calls
        ' ShowMail3 with 5.
        frmMain.ShowMail3(5, dgvMain, PvAccount, dgvMain.Item("clmFileName", index).Value, PvHTML, "", "", "", "", "", "", False)


    End Sub

    Private Sub エンコードを指定して開くEToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles エンコードを指定して開くEToolStripMenuItem.Click

        Dim frmEncoding2 As New frmEncoding
        frmEncoding2.ShowDialog()

        ' Opens only when the dialog didn't return "9999" and a row is selected. The chosen header
        ' and body codes and MIME values are passed to ShowMail3.
        If frmEncoding2.Code_Header <> "9999" And dgvMain.SelectedRows.Count > 0 Then
            Dim index As Integer = dgvMain.SelectedRows(0).Index

            'HTMLのプレビュー作成
            Dim strTempHTML As String = IO.Path.GetTempPath() & "PuffMailer" & "\" & Path.GetFileName(dgvMain.Item("clmFileName", index).Value).ToString.Replace(".txt", "") & "\temp.html"

            If PvHTML = True And Not File.Exists(strTempHTML) Then
                frmMain.PreviewMail(dgvMain, lvwAttach, txtMain1, webMain1, PvHTML, dgvMain.Item("clmFileName", index).Value, index, False)
            End If

            frmMain.ShowMail3(5, dgvMain, PvAccount, dgvMain.Item("clmFileName", index).Value, PvHTML, frmEncoding2.Code_Header, frmEncoding2.Code_Body, "", frmEncoding2.MIME_Header, frmEncoding2.MIME_Body, "", False)
        End If

        frmEncoding2.Dispose()

    End Sub

    Private Sub 返信RToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 返信RToolStripMenuItem.Click

        If dgvMain.SelectedRows.Count = 0 Then Exit Sub

        Dim index As Integer = dgvMain.SelectedRows(0).Index

        'HTMLのプレビュー作成
        Dim strTempHTML As String = IO.Path.GetTempPath() & "PuffMailer" & "\" & Path.GetFileName(dgvMain.Item("clmFileName", index).Value).ToString.Replace(".txt", "") & "\temp.html"

        If PvHTML = True And Not File.Exists(strTempHTML) Then
            frmMain.PreviewMail(dgvMain, lvwAttach, txtMain1, webMain1, PvHTML, dgvMain.Item("clmFileName", index).Value, index, False)
        End If

        ' Follows the same steps as the open handlers, but passes 6 as the first argument to
        ' ShowMail3.
        frmMain.ShowMail3(6, dgvMain, PvAccount, dgvMain.Item("clmFileName", index).Value, PvHTML, "", "", "", "", "", "", False)

    End Sub

    Private Sub 転送FToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 転送FToolStripMenuItem.Click

        If dgvMain.SelectedRows.Count = 0 Then Exit Sub

        Dim index As Integer = dgvMain.SelectedRows(0).Index

        'HTMLのプレビュー作成
        Dim strTempHTML As String = IO.Path.GetTempPath() & "PuffMailer" & "\" & Path.GetFileName(dgvMain.Item("clmFileName", index).Value).ToString.Replace(".txt", "") & "\temp.html"

        If PvHTML = True And Not File.Exists(strTempHTML) Then
            frmMain.PreviewMail(dgvMain, lvwAttach, txtMain1, webMain1, PvHTML, dgvMain.Item("clmFileName", index).Value, index, False)
        End If
        ' Follows the same steps as the open handlers, but passes 7 as the first argument to
        ' ShowMail3.
        frmMain.ShowMail3(7, dgvMain, PvAccount, dgvMain.Item("clmFileName", index).Value, PvHTML, "", "", "", "", "", "", False)

    End Sub

    Private Sub ファイルを開くOToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ファイルを開くOToolStripMenuItem.Click

        If dgvMain.SelectedRows.Count > 0 Then
            Dim index As Integer = dgvMain.SelectedRows(0).Index
            Dim MailFile As String = dgvMain.Item("clmFileName", index).Value
            Try

                ' Hands the mail file itself to the shell to open with its associated program. Any
                ' failure is shown in a message box.
                ShellProcess.Start(MailFile)
            Catch ex As Exception
                MsgBox("ファイルを開けませんでした。" + vbCrLf + ex.Message)
            End Try
        Else
            MsgBox("メールが選択されていません。")
        End If
    End Sub

    Private Sub プロパティPToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles プロパティPToolStripMenuItem.Click

        If dgvMain.SelectedRows.Count > 0 Then
            Dim index As Integer = dgvMain.SelectedRows(0).Index
            Dim MailFile As String = dgvMain.Item("clmFileName", index).Value
            Dim Type As String = ""
            ' Passes an empty Type with the file and row index, and shows the property window
            ' modelessly.
            Dim frmProperty As New frmProperty(MailFile, Type, index)
            frmProperty.Show()
        End If
    End Sub

    ''' <summary>
    ''' 検索・リスト作成メイン
    ''' </summary>
    Private Sub CreateList()

        ' Splits PvReferences into bare IDs the same way SearchMail splits field 11, so both sides
        ' compare without brackets.
        Dim strRef() As String = Trim(PvReferences).Split(">")
        For ii = 0 To strRef.Length - 1
            strRef(ii) = Trim(strRef(ii).Replace("<", ""))
        Next

        arrMails = New ArrayList
        ' The search starts at the account root, and SearchMail fills arrMails as it recurses.
        SearchMail(ROOTPATH & "\" & PvAccount, Trim(PvMessageID), strRef)

        'ソート
        arrMails.Sort()

        'dgvMainに追加
        dgvMain.Rows.Clear()

        For Each obj In arrMails
            Dim strArrMail() As String = obj.ToString.Split(",")
            dgvMain.Rows.Add()
            ' Subject, sender, recipient and folder path are decoded from <COMMA> back to ",". The
            ' receive-day and attachment fields are copied as they are.
            dgvMain.Rows(dgvMain.Rows.Count - 1).Cells("clmSubject").Value = strArrMail(1).Replace("<COMMA>", ",")
            dgvMain.Rows(dgvMain.Rows.Count - 1).Cells("clmSender").Value = strArrMail(2).Replace("<COMMA>", ",")
            dgvMain.Rows(dgvMain.Rows.Count - 1).Cells("clmTo").Value = strArrMail(3).Replace("<COMMA>", ",")
            dgvMain.Rows(dgvMain.Rows.Count - 1).Cells("clmReceiveDay").Value = strArrMail(0)
            ' The full file path is the folder path joined with the index's file-name field. Every
            ' open, preview and attachment handler reads this cell.
            dgvMain.Rows(dgvMain.Rows.Count - 1).Cells("clmFileName").Value = strArrMail(5).Replace("<COMMA>", ",") & "\" & strArrMail(4)
            dgvMain.Rows(dgvMain.Rows.Count - 1).Cells("clmFolderName").Value = strArrMail(5).Replace("<COMMA>", ",")
            dgvMain.Rows(dgvMain.Rows.Count - 1).Cells("clmAttach").Value = strArrMail(6)
        Next

        arrMails = Nothing

    End Sub

    Private Sub btnUpdate_Click(sender As Object, e As EventArgs) Handles btnUpdate.Click

        ' Rebuilds the list from disk, picking up mails added since the form opened.
        CreateList()

    End Sub
End Class
