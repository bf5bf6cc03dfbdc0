' Opens a dialog that edits one mail account's settings, which are kept as "Key:value" lines in
' account.txt inside the account's folder under ROOTPATH. On load, the form fills its controls
' from that file, and the two passwords are Base64-decoded. On OK, the input is checked, the
' folder is renamed if the name changed, and account.txt is rewritten. The save then updates the
' account name in the AutoReceiveAccounts setting and the folder path in sort.txt. The caller
' reads NewAccount and NewAccountName after the dialog closes. Option Compare Text makes every =
' and <> on strings in this file case-insensitive.
Option Compare Text

Public Class frmAccountEdit
    ''' <summary>
    ''' Stays False unless OK finishes writing account.txt, so closing from the title bar also
    ''' reports False.
    ''' </summary>
    Private retAccount As Boolean                              'OK,Cancel選択
    ''' <summary>
    ''' Folder name of the account being edited, fixed at construction and used as the old name when
    ''' renaming.
    ''' </summary>
    Private PvAccount As String

    ''' <summary>
    ''' Set only after account.txt has been written, so it is Nothing after Cancel or a failed save.
    ''' </summary>
    Private PvNewAccountName As String

    Sub New(strAccount As String)
        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()
        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        PvAccount = strAccount
    End Sub

    ''' <summary>
    ''' Keys match case-insensitively, blank lines are skipped and unknown keys are ignored.
    ''' </summary>
    Private Sub frmAccount_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        '現在データ読込
        txtAccount.Text = PvAccount
        Dim strAccount As String = ROOTPATH & "\" & PvAccount & "\account.txt"
        Dim sr As System.IO.StreamReader = Nothing
        Dim Line As String = ""
        Dim Keyword As String = ""
        Dim EncodedStr As String

        Try
            sr = New System.IO.StreamReader(strAccount, System.Text.Encoding.GetEncoding("Shift-jis"))
            Do While sr.Peek() >= 0
                Line = sr.ReadLine()
                If Line <> "" Then
                    ' Only the first colon splits, so values may contain colons; a non-blank line
                    ' with no colon gives IndexOf -1, Substring throws, and the catch treats the
                    ' file as broken.
                    Keyword = Line.Substring(0, Line.IndexOf(":"))

                    Select Case Keyword.ToLower
                        Case "smtpserver"
                            ' Everything after "Keyword:" is taken and trimmed, e.g. "SMTPPort:
                            ' 587" gives Keyword length 8, Substring from 9 gives " 587", then
                            ' "587".
                            txtSMTP.Text = Trim(Line.Substring(Keyword.Length + 1, Line.Length - (Keyword.Length + 1)))
                        Case "smtpport"
                            txtSMTPPort.Text = Trim(Line.Substring(Keyword.Length + 1, Line.Length - (Keyword.Length + 1)))
                        Case "pop3server"
                            txtPOP.Text = Trim(Line.Substring(Keyword.Length + 1, Line.Length - (Keyword.Length + 1)))
                        Case "pop3port"
                            txtPOPPort.Text = Trim(Line.Substring(Keyword.Length + 1, Line.Length - (Keyword.Length + 1)))
                        Case "pop3user"
                            txtPOPUser.Text = Trim(Line.Substring(Keyword.Length + 1, Line.Length - (Keyword.Length + 1)))
                        Case "pop3pass"
                            EncodedStr = Trim(Line.Substring(Keyword.Length + 1, Line.Length - (Keyword.Length + 1)))
                            ' A value that is not valid Base64 throws here and leads to the
                            ' broken-file prompt; an empty value decodes to an empty password.
                            Dim bytes As Byte() = Convert.FromBase64String(EncodedStr)                      'Base64デコード
                            'バイナリデータをUTF8文字列へ変換
                            txtPOPPass.Text = System.Text.Encoding.GetEncoding("UTF-8").GetString(bytes)
                        Case "pop3ssl"
                            ' Any trimmed value other than "0" checks the box, an empty value
                            ' included.
                            If Trim(Line.Substring(Keyword.Length + 1, Line.Length - (Keyword.Length + 1))) <> "0" Then
                                chkSSLr.Checked = True
                            Else
                                chkSSLr.Checked = False
                            End If
                        Case "smtpuser"
                            txtSMTPUser.Text = Trim(Line.Substring(Keyword.Length + 1, Line.Length - (Keyword.Length + 1)))
                        Case "smtppass"
                            EncodedStr = Trim(Line.Substring(Keyword.Length + 1, Line.Length - (Keyword.Length + 1)))
                            Dim bytes As Byte() = Convert.FromBase64String(EncodedStr)                      'Base64デコード
                            'バイナリデータをUTF8文字列へ変換
                            txtSMTPPass.Text = System.Text.Encoding.GetEncoding("UTF-8").GetString(bytes)
                        Case "smtpssl"
                            If Trim(Line.Substring(Keyword.Length + 1, Line.Length - (Keyword.Length + 1))) <> "0" Then
                                chkSSL.Checked = True
                            Else
                                chkSSL.Checked = False
                            End If
                        Case "sendername"
                            txtSenderName.Text = Trim(Line.Substring(Keyword.Length + 1, Line.Length - (Keyword.Length + 1)))
                        Case "replyto"
                            txtFrom.Text = Trim(Line.Substring(Keyword.Length + 1, Line.Length - (Keyword.Length + 1)))
                        Case "replytolist"
                            ' The save writes each address followed by a space, so the trailing
                            ' and doubled spaces produce empty pieces, which are skipped.
                            Dim wkStr As String() = Trim(Line.Substring(Keyword.Length + 1, Line.Length - (Keyword.Length + 1))).Split(" "c)
                            For Each row As String In wkStr
                                If row <> "" Then
                                    lstReplyTo.Items.Add(row)
                                End If
                            Next
                    End Select
                End If
            Loop

            sr.Close()
            sr = Nothing

        Catch ex As Exception
            Try
                ' sr is still Nothing when the file could not be opened, so Close throws and the
                ' inner Try swallows it.
                sr.Close()
                sr = Nothing
            Catch
            End Try

            ' Controls filled from lines read before the failure keep their values.
            Dim res As DialogResult = MessageBox.Show("frmAccount-Load" & vbCrLf &
                                               "アカウントファイル(account.txt)が壊れています。" & vbCrLf &
                                               "再作成しますか？", "アカウント設定の破損",
                                               MessageBoxButtons.YesNo)
            If res = DialogResult.Yes Then
                Dim intFile As Integer
                intFile = FreeFile()
                ' Print of an empty string leaves account.txt empty; FileClose with no argument
                ' closes every file opened with FileOpen.
                FileOpen(intFile, ROOTPATH & "\" & PvAccount & "\account.txt", OpenMode.Output)
                Print(intFile, "")
                FileClose()
            End If
        End Try

    End Sub

    Private Sub btnCancel_Click_1(sender As Object, e As EventArgs) Handles btnCancel.Click
        retAccount = False
        Me.Close()
    End Sub

    Private Sub btnOK_Click_1(sender As Object, e As EventArgs) Handles btnOK.Click
        ' Commas and periods are rejected next as well, even though they are legal in file names.
        If txtAccount.Text.IndexOfAny(System.IO.Path.GetInvalidFileNameChars) > -1 Then
            MsgBox("アカウント名に使用できない文字が使われています。")
            Exit Sub
        End If

        If txtAccount.Text.IndexOf(",") > -1 Or txtAccount.Text.IndexOf(".") > -1 Then
            MsgBox("アカウント名に使用できない文字が使われています。")
            Exit Sub
        End If

        If Trim(txtAccount.Text) = "" Then
            MsgBox("アカウント名をを入力してください。")
            txtAccount.Focus()
            Exit Sub
        End If

        If txtSMTP.Text = "" Then
            MsgBox("SMTPサーバー名を入力してください。")
            txtSMTP.Focus()
            Exit Sub
        End If

        If txtSMTPPort.Text = "" Then
            MsgBox("SMTPサーバーのポート番号を入力してください。")
            txtSMTPPort.Focus()
            Exit Sub
        End If

        If txtPOP.Text = "" Then
            MsgBox("POPサーバー名を入力してください。")
            txtPOP.Focus()
            Exit Sub
        End If

        If txtPOPPort.Text = "" Then
            MsgBox("POPサーバーのポート番号を入力してください。")
            txtPOPPort.Focus()
            Exit Sub
        End If

        If txtPOPUser.Text = "" Then
            MsgBox("POPユーザー名を入力してください。")
            txtPOPUser.Focus()
            Exit Sub
        End If

        If txtSenderName.Text = "" Then
            MsgBox("送信者表示名を入力してください。")
            txtSenderName.Focus()
            Exit Sub
        End If

        If txtFrom.Text = "" Then
            MsgBox("送信者アドレスを入力してください。")
            txtFrom.Focus()
            Exit Sub
        End If

        ' Rejects both a missing "@" (-1) and a leading one (0), e.g. "a@b" passes with index 1;
        ' nothing after the "@" is checked.
        If txtFrom.Text.IndexOf("@"c) < 1 Then
            MsgBox("送信者アドレスが正しくありません。")
            txtFrom.Focus()
            Exit Sub
        End If

        Dim sb As System.Text.StringBuilder = New System.Text.StringBuilder

        Dim OldAccount As String = PvAccount
        ' The folder name is the trimmed text, while the character checks above ran on the untrimmed text.
        Dim NewAccount As String = Trim(txtAccount.Text)

        Dim oPath As String = ROOTPATH & "\" & OldAccount
        Dim nPath As String = ROOTPATH & "\" & NewAccount
        ' Writes "1"/"0", which the loader reads back as checked for anything but "0".
        Dim SMTPSLL As String = "0"
        If chkSSL.Checked Then
            SMTPSLL = "1"
        Else
            SMTPSLL = "0"
        End If
        Dim POP3SLL As String = "0"
        If chkSSLr.Checked Then
            POP3SLL = "1"
        Else
            POP3SLL = "0"
        End If

        Try
            '名前変更
            If OldAccount <> NewAccount Then    'アカウント名変更あり
                ' If the target folder exists or the source is missing, this throws to the outer
                ' catch before anything is written.
                System.IO.Directory.Move(oPath, nPath)
            End If
            Dim STR1 As String = ""
            Dim STR2 As String = ""

            'パスエンコード
            Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding("UTF-8")
            ' An empty password is written as an empty value, which the loader decodes back to
            ' empty.
            If txtPOPPass.Text <> "" Then
                STR1 = Convert.ToBase64String(enc.GetBytes(txtPOPPass.Text))
            End If
            If txtSMTPPass.Text <> "" Then
                STR2 = Convert.ToBase64String(enc.GetBytes(txtSMTPPass.Text))
            End If

            sb.Append("SMTPServer:" & Trim(txtSMTP.Text) & vbCrLf)
            sb.Append("SMTPPort:" & Trim(txtSMTPPort.Text) & vbCrLf)
            sb.Append("POP3Server:" & Trim(txtPOP.Text) & vbCrLf)
            sb.Append("POP3Port:" & Trim(txtPOPPort.Text) & vbCrLf)
            sb.Append("POP3User:" & Trim(txtPOPUser.Text) & vbCrLf)
            sb.Append("POP3Pass:" & Trim(STR1) & vbCrLf)
            sb.Append("POP3SSL:" & POP3SLL & vbCrLf)
            sb.Append("SMTPUser:" & Trim(txtSMTPUser.Text) & vbCrLf)
            sb.Append("SMTPPass:" & Trim(STR2) & vbCrLf)
            sb.Append("SMTPSSL:" & SMTPSLL & vbCrLf)
            ' Commas in the display name are replaced with the Japanese comma "、".
            sb.Append("SenderName:" & Trim(txtSenderName.Text).Replace(",", "、") & vbCrLf)
            sb.Append("ReplyTo:" & Trim(txtFrom.Text) & vbCrLf)

            ' Addresses are joined with a space after each one, the last included, on a single
            ' line.
            sb.Append("ReplyToList:")
            For Each row As String In lstReplyTo.Items
                If Trim(row) <> "" Then
                    sb.Append(Trim(row) & " ")
                End If
            Next
            sb.Append(vbCrLf)

            Dim intACC As Integer
            intACC = FreeFile()
            FileOpen(intACC, nPath & "\account.txt", OpenMode.Output)
            ' sb already ends with vbCrLf, and Print adds no newline of its own.
            Print(intACC, sb.ToString)
            FileClose()

            PvNewAccountName = NewAccount

            retAccount = True

            'アカウント名変更含め

            Dim aryACC As String() = ReadSettings(ENVFILE, "AutoReceiveAccounts").Split("/"c)
            Dim outACC As String = ""
            Dim fnACC As Integer

            For fnACC = 0 To aryACC.Count - 1
                If aryACC(fnACC) = OldAccount Then
                    aryACC(fnACC) = NewAccount
                End If
                outACC &= aryACC(fnACC) & "/"
            Next

            WriteSettings(ENVFILE, "AutoReceiveAccounts", outACC)

            '振り分けファイルの更新
            Dim sr As System.IO.StreamReader = Nothing
            Dim cline As String = ""
            Dim aline As String = ""
            Try
                ' sort.txt is read from the new folder because the move has already happened; this
                ' also runs when the name is unchanged, replacing the path with itself.
                sr = New System.IO.StreamReader(nPath & "\sort.txt", System.Text.Encoding.GetEncoding("Shift-jis"))
                Do While sr.Peek() >= 0
                    cline = sr.ReadLine()
                    ' Only the first case-insensitive occurrence per line is replaced, e.g. with
                    ' oPath "R\Old", "x,R\Old\in" becomes "x,R\New\in".
                    Dim idx As Integer = cline.IndexOf(oPath, StringComparison.OrdinalIgnoreCase)
                    If idx > -1 Then
                        Dim len As Integer = oPath.Length
                        Dim topStr As String = cline.Substring(0, idx)
                        Dim endStr As String = cline.Substring(idx + len, cline.Length - (idx + len))
                        aline &= topStr & nPath & endStr & vbCrLf
                    Else
                        aline &= cline & vbCrLf
                    End If
                Loop
                sr.Close()
                sr = Nothing
                intACC = FreeFile()
                FileOpen(intACC, nPath & "\sort.txt", OpenMode.Output)
                Print(intACC, aline)
                FileClose()
            Catch ex As Exception
                Try
                    sr.Close()
                    sr = Nothing
                Catch
                End Try
                ' A sort.txt failure, including a missing file, only shows a message; account.txt
                ' is already saved and retAccount stays True.
                MsgBox("振り分けファイル(sort.txt)の更新エラー" & vbCrLf & ex.Message)
            End Try
        Catch ex As Exception
            ' Steps finished before the failure, such as the folder move, stay in place while the
            ' result is reported as False.
            MsgBox("アカウントファイル(account.txt)の書き込み失敗しました。" & vbCrLf & ex.Message)
            retAccount = False
        End Try

        ' Close of a modal dialog only hides it, so the caller can still read NewAccount and NewAccountName.
        ' Validation failures exit earlier and keep the dialog open.
        Me.Close()

    End Sub

    ''' <summary>
    ''' True only after account.txt was written by OK.
    ''' </summary>
    Public ReadOnly Property NewAccount As Boolean
        Get
            Return retAccount
        End Get
    End Property

    Public ReadOnly Property NewAccountName As String
        Get
            Return PvNewAccountName
        End Get
    End Property

    Private Sub txtSMTPPort_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtSMTPPort.KeyPress
        If e.KeyChar <> ControlChars.Back Then              ' 入力された文字が
            ' The character is matched as a one-character string; [0-9] covers ASCII digits only,
            ' so full-width digits are refused too.
            If Not System.Text.RegularExpressions.Regex.IsMatch(e.KeyChar, "[0-9]") Then   ' 数字でない場合
                e.KeyChar = ""                                                      ' 入力された文字を消す
            End If
        End If
    End Sub

    Private Sub txtPOPPort_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtPOPPort.KeyPress
        If e.KeyChar <> ControlChars.Back Then              ' 入力された文字が
            If Not System.Text.RegularExpressions.Regex.IsMatch(e.KeyChar, "[0-9]") Then   ' 数字でない場合
                e.KeyChar = ""                                                      ' 入力された文字を消す
            End If
        End If
    End Sub

    Private Sub txtReplyto_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtFrom.KeyPress
        ' &H3 and &H16 are the characters Ctrl+C and Ctrl+V produce; other control keys such as
        ' Ctrl+X fall through and are refused by the pattern.
        If Asc(e.KeyChar) = &H3 Or Asc(e.KeyChar) = &H16 Then
            '[Ctrl]+'C','V'はOK
            Exit Sub
        End If
        If e.KeyChar <> ControlChars.Back Then                                 ' 入力された文字が
            ' Allows ASCII letters, digits, "-", "_", "." and "@"; this handler is wired to
            ' txtFrom.
            If Not System.Text.RegularExpressions.Regex.IsMatch(e.KeyChar, "[-_.a-zA-Z0-9@]") Then   ' 使用可能な文字でない場合
                e.KeyChar = ""                                                         ' 入力された文字を消す
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only a non-empty Address is added; the dialog is disposed explicitly because ShowDialog does
    ''' not dispose it on close.
    ''' </summary>
    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        Dim frmReplyto As New frmReplyto("")
        frmReplyto.ShowDialog()
        If frmReplyto.Address <> "" Then
            lstReplyTo.Items.Add(frmReplyto.Address)
        End If
        frmReplyto.Dispose()
    End Sub

    Private Sub btnDel_Click(sender As Object, e As EventArgs) Handles btnDel.Click
        ' Removal runs from the highest selected index down so earlier indices stay valid, e.g.
        ' with 1 and 3 selected, 3 is removed first, then 1.
        For i As Integer = lstReplyTo.SelectedIndices.Count - 1 To 0 Step -1
            lstReplyTo.Items.RemoveAt(lstReplyTo.SelectedIndices(i))
        Next
    End Sub

    Private Sub lstReplyTo_DoubleClick(sender As Object, e As EventArgs) Handles lstReplyTo.DoubleClick
        If lstReplyTo.SelectedItems.Count > 0 Then
            Dim frmReplyto As New frmReplyto(lstReplyTo.SelectedItems(0).ToString)
            ' The index is taken before the edit dialog opens; RemoveAt followed by Insert at that
            ' index keeps the list order, and an empty Address leaves the item unchanged.
            Dim idx As Integer = lstReplyTo.SelectedIndices(0)
            frmReplyto.ShowDialog()
            If frmReplyto.Address <> "" Then
                lstReplyTo.Items.RemoveAt(idx)
                lstReplyTo.Items.Insert(idx, frmReplyto.Address)
            End If
            frmReplyto.Dispose()
        Else
            ' With nothing selected, a double-click acts like the Add button.
            Dim frmReplyto As New frmReplyto("")
            frmReplyto.ShowDialog()
            If frmReplyto.Address <> "" Then
                lstReplyTo.Items.Add(frmReplyto.Address)
            End If
            frmReplyto.Dispose()
        End If
    End Sub

End Class
