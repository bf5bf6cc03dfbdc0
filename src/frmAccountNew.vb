Option Compare Text
Imports System.IO
Imports System.Text
''' <summary>
''' Dialog that creates a new mail account on disk. The caller shows it, and after it closes reads
''' NewAccount and NewAccountName to learn whether an account folder was made and what it is called.
''' </summary>
Public Class frmAccountNew

    ''' <summary>
    ''' Set to True only at the very end of the OK path, after account.txt has been written. Cancel,
    ''' or any early return, leaves it False.
    ''' </summary>
    Private retNewAccount As Boolean
    ''' <summary>
    ''' Holds the trimmed account name, assigned only on the successful OK path. Otherwise it is
    ''' left unset.
    ''' </summary>
    Private PvAccountName As String

    ''' <summary>
    ''' Checks run in a fixed order: characters in the name, the name being empty, each required
    ''' field, then the '@' position. Each failure shows a message and returns before anything
    ''' touches the disk. Failing to create the folders, the index files or account.txt aborts.
    ''' Failures writing send.txt, receive.txt, sort.txt or signature.txt only show a message and
    ''' the account is still reported as created.
    ''' </summary>
    Private Sub btnOK_Click_1(sender As Object, e As EventArgs) Handles btnOK.Click
        Dim acname As String
        Dim newfolder As String
        Dim Sw As Integer
        'アカウントフォルダ名に使用できない文字が使われていないかチェック
        Dim Invalid As Char() = Path.GetInvalidFileNameChars
        acname = Trim(txtAccount.Text)
        ' The path is built before validation but used only after every check has passed.
        newfolder = ROOTPATH & "\" & acname
        If acname.IndexOfAny(Invalid) > -1 Then
            MsgBox("アカウント名に使用できない文字が使われています。")
            Exit Sub
        End If
        ' Commas and periods are rejected on top of the file-name characters, so a name like
        ' "my.mail" is refused.
        If acname.IndexOf(",") > -1 Or acname.IndexOf(".") > -1 Then
            MsgBox("アカウント名に使用できない文字が使われています。")
            Exit Sub
        End If

        ' An empty name contains no forbidden characters, so it passes the checks above and is
        ' caught here.
        If acname = "" Then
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
        ' A result below 1 rejects both a missing '@' (-1) and a leading '@' (0). For "a@b" the
        ' index is 1, so it passes.
        If txtFrom.Text.IndexOf("@"c) < 1 Then
            MsgBox("送信者アドレスが正しくありません。")
            txtFrom.Focus()
            Exit Sub
        End If
        Try
            ' An existing folder with the same name stops the process, so no existing account
            ' files are overwritten.
            If Directory.Exists(newfolder) Then
                '同名のアカウントフォルダが存在する場合
                MsgBox("既に同名のアカウントが存在します。")
                Exit Sub
            Else
                'フォルダの作成
                Directory.CreateDirectory(newfolder)
                ' The four subfolders use the same constants as the index.txt paths below, so
                ' those names must stay in step.
                Directory.CreateDirectory(newfolder & "\" & FOLDERRECEIVE)
                Directory.CreateDirectory(newfolder & "\" & FOLDERSEND)
                Directory.CreateDirectory(newfolder & "\" & FOLDERSAVE)
                Directory.CreateDirectory(newfolder & "\" & FOLDERTRASH)
            End If
        Catch ex As Exception
            MsgBox("アカウントフォルダの作成に失敗しました。")
            Exit Sub
        End Try

        '新規アカウントの各フォルダにindex.txtを作成
        Try
            ' OpenMode.Output creates the file, or truncates it if present. Opening and closing
            ' immediately leaves each index.txt empty.
            Sw = FreeFile()
            FileOpen(Sw, newfolder & "\" & FOLDERRECEIVE & "\index.txt", OpenMode.Output)
            FileClose()
            Sw = FreeFile()
            FileOpen(Sw, newfolder & "\" & FOLDERSEND & "\index.txt", OpenMode.Output)
            FileClose()
            Sw = FreeFile()
            FileOpen(Sw, newfolder & "\" & FOLDERSAVE & "\index.txt", OpenMode.Output)
            FileClose()
            Sw = FreeFile()
            FileOpen(Sw, newfolder & "\" & FOLDERTRASH & "\index.txt", OpenMode.Output)
            FileClose()
        Catch ex As Exception
            MsgBox("index.txtの作成に失敗しました。" & vbCrLf & ex.Message)
            Exit Sub
        End Try
        ' SSL choices are stored as the text "1" or "0".
        Dim sssl As String
        sssl = "0"
        If chkSSL.Checked = True Then
            sssl = "1"
        Else
            sssl = "0"
        End If
        Dim srssl As String
        srssl = "0"
        If chkSSLr.Checked = True Then
            srssl = "1"
        Else
            srssl = "0"
        End If

        'アカウントファイルの作成
        Dim buf As New StringBuilder
        Dim buf64pop As String = ""
        Dim buf64smtp As String = ""
        Dim u8 As Encoding = Encoding.GetEncoding("UTF-8")
        'パスワードをBase64にエンコード
        If txtPOPPass.Text <> "" Then
            buf64pop = Convert.ToBase64String(u8.GetBytes(txtPOPPass.Text))
        End If
        If txtSMTPPass.Text <> "" Then
            buf64smtp = Convert.ToBase64String(u8.GetBytes(txtSMTPPass.Text))
        End If
        Try
            ' Each setting is one "Key:value" line ending in CRLF.
            buf.Append("SMTPServer:" & Trim(txtSMTP.Text) & vbCrLf)
            buf.Append("SMTPPort:" & Trim(txtSMTPPort.Text) & vbCrLf)
            buf.Append("POP3Server:" & Trim(txtPOP.Text) & vbCrLf)
            buf.Append("POP3Port:" & Trim(txtPOPPort.Text) & vbCrLf)
            buf.Append("POP3User:" & Trim(txtPOPUser.Text) & vbCrLf)
            buf.Append("POP3Pass:" & Trim(buf64pop) & vbCrLf)
            ' POP3SSL takes the chkSSLr flag, while SMTPSSL below takes chkSSL.
            buf.Append("POP3SSL:" & srssl & vbCrLf)
            buf.Append("SMTPUser:" & Trim(txtSMTPUser.Text) & vbCrLf)
            buf.Append("SMTPPass:" & Trim(buf64smtp) & vbCrLf)
            buf.Append("SMTPSSL:" & sssl & vbCrLf)
            ' Commas in the display name become the ideographic comma "、", so "Sales, Team" is
            ' stored as "Sales、 Team".
            buf.Append("SenderName:" & Trim(txtSenderName.Text).Replace(",", "、") & vbCrLf)
            buf.Append("ReplyTo:" & Trim(txtFrom.Text) & vbCrLf)
            '返信先リスト(Reply-To)
            buf.Append("ReplyToList:")
            For Each Str As String In Me.lstReplyTo.Items
                If Trim(Str) <> "" Then
                    buf.Append(Str & " ")
                End If
            Next
            buf.Append(vbCrLf)
            'ファイルの書き出し
            Sw = FreeFile()
            FileOpen(Sw, newfolder & "\account.txt", OpenMode.Output)
            Print(Sw, buf.ToString)
            FileClose()
        Catch ex As Exception
            MsgBox("アカウントファイル(account.txt)の作成に失敗しました。" & vbCrLf & ex.Message)
            Exit Sub
        End Try

        '送信設定ファイル(send.txt)
        buf.Clear()
        Try
            ' These are the default sending settings. The three charset keys are written with
            ' empty values.
            buf.Append("Sending:1" & vbCrLf)
            buf.Append("DefaultHeaderCharset:" & vbCrLf)
            buf.Append("DefaultSubjectCharset:" & vbCrLf)
            buf.Append("DefaultBodyCharset:" & vbCrLf)
            buf.Append("DefaultHeaderMIME:Base64" & vbCrLf)
            buf.Append("DefaultBodyMIME:Base64" & vbCrLf)
            buf.Append("Timeout:30" & vbCrLf)
            buf.Append("ReturnSubject:Re:" & vbCrLf)
            buf.Append("ForwardSubject:Fwd:" & vbCrLf)
            buf.Append("ReturnQuote:>" & vbCrLf)
            buf.Append("ForwardQuote:>" & vbCrLf)
            buf.Append("ReturnPrefix:--<受信者名>が<送信者名>から<受信日時>に受信しました--" & vbCrLf)
            buf.Append("ForwardPrefix:--<受信者名>が<送信者名>から<受信日時>に受信したものを転送します--" & vbCrLf)
            Sw = FreeFile()
            FileOpen(Sw, newfolder & "\send.txt", OpenMode.Output)
            Print(Sw, buf.ToString)
            FileClose()
        Catch ex As Exception
            MsgBox("送信設定ファイル(send.txt)の更新に失敗しました。" & vbCrLf & ex.Message)
        End Try

        '受信設定ファイル(receive.txt) 
        buf.Clear()
        Try
            ' These are the default receiving settings for a new account.
            buf.Append("DelAfterPOP:0" & vbCrLf)
            buf.Append("NotReceiveAgain:1" & vbCrLf)
            buf.Append("UIDorMID:0" & vbCrLf)
            buf.Append("Receiving:1" & vbCrLf)
            buf.Append("NewMailPop:1" & vbCrLf)
            buf.Append("NewMailColor:255-0-0" & vbCrLf)
            buf.Append("OldMailColor:0-0-0" & vbCrLf)
            buf.Append("Sort:1" & vbCrLf)
            buf.Append("Timeout:10" & vbCrLf)
            Sw = FreeFile()
            FileOpen(Sw, newfolder & "\receive.txt", OpenMode.Output)
            Print(Sw, buf.ToString)
            FileClose()
        Catch ex As Exception
            MsgBox("受信設定ファイル(receive.txt)の更新に失敗しました。" & vbCrLf & ex.Message)
        End Try

        '振り分けファイル(sort.txt)
        Try
            Sw = FreeFile()
            FileOpen(Sw, newfolder & "\sort.txt", OpenMode.Output)
            FileClose()
        Catch ex As Exception
            MsgBox("振り分けファイル(sort.txt)の更新に失敗しました。" & vbCrLf & ex.Message)
        End Try

        '署名ファイル(signature.txt)
        Try
            Sw = FreeFile()
            FileOpen(Sw, newfolder & "\signature.txt", OpenMode.Output)
            FileClose()
        Catch ex As Exception
            MsgBox("署名ファイル(signature.txt)の更新に失敗しました。" & vbCrLf & ex.Message)
        End Try
        ' This point is reached even if one of the four settings-file writes above failed.
        PvAccountName = acname
        retNewAccount = True
        Close()

    End Sub

    Private Sub btnCancel_Click_1(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Cancel explicitly reports that no account was created.
        retNewAccount = False
        Close()
    End Sub

    ''' <summary>
    ''' Meant to be read after the form has closed.
    ''' </summary>
    Public ReadOnly Property NewAccount() As Boolean
        Get
            Return retNewAccount
        End Get
    End Property
    Public ReadOnly Property NewAccountName() As String
        Get
            Return PvAccountName
        End Get
    End Property

    Private Sub txtSMTPPort_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtSMTPPort.KeyPress
        ' Backspace is let through. Any other non-digit key is replaced with NullChar, which
        ' discards the keystroke.
        If e.KeyChar <> ControlChars.Back Then
            If System.Text.RegularExpressions.Regex.IsMatch(e.KeyChar, "[0-9]") = False Then
                e.KeyChar = ControlChars.NullChar
            End If

        End If
    End Sub

    Private Sub txtPOPPort_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPOPPort.KeyPress
        If e.KeyChar <> ControlChars.Back Then
            If System.Text.RegularExpressions.Regex.IsMatch(e.KeyChar, "[0-9]") = False Then
                e.KeyChar = ControlChars.NullChar
            End If

        End If
    End Sub

    ''' <summary>
    ''' Although named for reply-to, this handler filters the sender address box. Character codes 3
    ''' and 22 are Ctrl+C and Ctrl+V.
    ''' </summary>
    Private Sub txtReplyto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtFrom.KeyPress
        If Asc(e.KeyChar) = 3 _
            Or Asc(e.KeyChar) = 22 Then
            'コピーとペーストはそのまま通す
            Exit Sub
        End If
        If e.KeyChar <> ControlChars.Back Then
            ' Typed characters are limited to ASCII letters, digits, '-', '_', '.' and '@'.
            If System.Text.RegularExpressions.Regex.IsMatch(e.KeyChar, "[-_.a-zA-Z0-9@]") = False Then
                e.KeyChar = ControlChars.NullChar
            End If

        End If
    End Sub

    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        Dim FRep As frmReplyto
        ' The dialog starts with an empty address. If Address is still empty afterwards, nothing
        ' is added to the list.
        FRep = New frmReplyto("")
        FRep.ShowDialog()
        If FRep.Address <> "" Then
            Me.lstReplyTo.Items.Add(FRep.Address)
        End If
        FRep.Dispose()
    End Sub

    Private Sub btnDel_Click(sender As Object, e As EventArgs) Handles btnDel.Click
        Dim iNo As Integer
        ' Selected items are removed from the highest index down, so each removal leaves the lower
        ' indices unchanged. With items 1 and 3 selected, 3 is removed first, then 1.
        For i As Integer = lstReplyTo.SelectedIndices.Count - 1 To 0 Step -1
            iNo = lstReplyTo.SelectedIndices(i)
            lstReplyTo.Items.RemoveAt(iNo)
        Next
    End Sub

    ''' <summary>
    ''' Only the first selected item is edited.
    ''' </summary>
    Private Sub lstReplyTo_DoubleClick(sender As Object, e As EventArgs) Handles lstReplyTo.DoubleClick
        Dim FRep As frmReplyto
        Dim iNo As Integer
        If lstReplyTo.SelectedItems.Count > 0 Then
            FRep = New frmReplyto(lstReplyTo.SelectedItems(0).ToString)
            ' The index is captured before the dialog opens. The item is then replaced at that
            ' same index, so the list order is kept.
            iNo = lstReplyTo.SelectedIndices(0)
            FRep.ShowDialog()
            If FRep.Address <> "" Then
                lstReplyTo.Items.RemoveAt(iNo)
                lstReplyTo.Items.Insert(iNo, FRep.Address)
            End If
            FRep.Dispose()
        End If
    End Sub


End Class
