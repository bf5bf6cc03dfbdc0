Option Compare Text

Imports System.Net.Mail
Imports System.IO
Imports System.Web

Public Class frmNewMail
    ''' <summary>
    ''' Path of the mail file this window was opened for; an empty value yields an empty PvFileName.
    ''' SaveMail sets it to the folder it wrote into, and an empty value is what makes FormClosing
    ''' ask whether to save. CreateHTML and the attachment open and save handlers read the mail back
    ''' from this path.
    ''' </summary>
    Private PvFilePath As String
    ''' <summary>
    ''' File name part of PvFilePath. It names the per-mail temporary folder used by the HTML
    ''' preview and is passed to PvDM.OpenAttach. tsbHTML_Click gives it a timestamp-plus-random
    ''' name the first time the preview opens while it is still empty.
    ''' </summary>
    Private PvFileName As String
    ''' <summary>
    ''' Decoded form of the mail this window was opened from. Attachment list items with an empty
    ''' ToolTipText come from this mail and are extracted through its OpenAttach. Its ContentIDS and
    ''' AttachNamesJ supply Content-IDs and names by position.
    ''' </summary>
    Private PvDM As DecodeMail
    ''' <summary>
    ''' True while composing in HTML mode. Send2 then turns line breaks into "&lt;BR&gt;" plus CRLF
    ''' and sets IsBodyHtml, and FormClosing stores it as the HTML setting. Load derives it from
    ''' tsbType's caption, and tsbType_Click toggles it.
    ''' </summary>
    Private PvHTML As Boolean
    ''' <summary>
    ''' Text that still has to be printed. tsbPrint_Click fills it with a short header and the body,
    ''' and PrintDocument1_PrintPage cuts off the part each page draws, so one print run uses it up.
    ''' </summary>
    Private PvAllString As String
    Private frmH As frmHTML
    Private PvAccount As String
    ''' <summary>
    ''' Completion list behind SearchAddress. It is created on first use and then reused, so later
    ''' lookups go to the same window; FormClosing closes it.
    ''' </summary>
    Private PvAddressMini As frmAddressMini
    ''' <summary>
    ''' Message-ID set through the MessageID property. SaveMail adds it to the end of References in
    ''' the stored copy and writes it into the sixth field of a draft's index line.
    ''' </summary>
    Private PvMessageID As String
    ''' <summary>
    ''' Set through MessageID_2. Send2 sends it as In-Reply-To and at the end of References, and
    ''' SaveMail writes it as In-Reply-To in the stored copy.
    ''' </summary>
    Private PvMessageID_2 As String
    ''' <summary>
    ''' Earlier References chain, set through the References property. Both the sent message and the
    ''' stored copy put it in front of a Message-ID to extend the thread.
    ''' </summary>
    Private PvReferences As String

    ''' <summary>
    ''' Content-IDs of the source mail's attachments, split on spaces. Send2 picks an entry by the
    ''' position of an attachment's name in PvDM.AttachNamesJ, so both lists have to stay in the
    ''' same order.
    ''' </summary>
    Private PvContentIDs() As String

    Public Sub New(strFilePath As String, dm As DecodeMail, strAccount As String)

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        ' Mono's TextBox has a menu of its own, which it shows ahead of cmnText; Windows' has none.
        txtMain.ContextMenu = Nothing
        PvFilePath = strFilePath
        PvFileName = Path.GetFileName(PvFilePath).ToString()

        PvDM = dm
        ' If dm is Nothing or its ContentIDS cannot be split, the Catch leaves a one-element
        ' array, so index 0 can still be read.
        Try
            PvContentIDs = dm.ContentIDS.Split(" ")
        Catch ex As Exception
            PvContentIDs = New String() {""}
        End Try

        PvAccount = strAccount
        ' Reply data starts empty. A caller that needs threading headers sets it through the
        ' write-only properties after construction and before Send2 or SaveMail runs.
        PvMessageID = ""
        PvMessageID_2 = ""
        PvReferences = ""

    End Sub

    Private Sub frmNewMail_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Mono (X11) does not restack a window that is not mapped, such as an AutoSize label with no
        ' text; next to txtMain that leaves txtMain under webMain1 though Controls puts it first.
        RestackInControlsOrder(Me)
    End Sub

    ''' <summary>
    ''' Restores window geometry and panel layout from defaultW.txt, which is read as Shift-JIS with
    ''' one "Key:value" pair per line. Keys are matched case-insensitively, and unknown keys are
    ''' ignored. Any failure, including a missing file, ends in the Catch with a message box, and
    ''' everything after the failing line is then skipped, including the placement and panel layout
    ''' below.
    ''' </summary>
    Private Sub frmNewMail_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim strFileDef As String
        strFileDef = ROOTPATH & "\defaultW.txt"
        Dim srdef As StreamReader = Nothing

        Dim strLine As String = ""
        Dim strKey As String = ""

        Dim formx As Integer
        Dim formy As Integer

        Dim formt As String
        Dim html As String
        Dim attach As String
        Dim charsetmime As String

        ' Fallbacks used when defaultW.txt has no line for a key. "0" means the panel is shown and
        ' the window state is normal.
        formx = 10
        formy = 20
        formt = "0"
        html = "0"
        attach = "0"
        charsetmime = "0"

        Try


            srdef = New StreamReader((strFileDef), System.Text.Encoding.GetEncoding("Shift-jis"))
            While (srdef.Peek() >= 0)
                'まず、読み込む
                strLine = srdef.ReadLine()
                ' The key is the text before the first colon. A line with no colon makes IndexOf
                ' return -1, and Substring(0, -1) then throws, which ends the whole load in the
                ' Catch.
                strKey = strLine.Substring(0, strLine.IndexOf(":"))

                Select Case strKey.ToLower()
                    Case "formx"
                        ' The value is everything after the first colon, trimmed and converted
                        ' implicitly to Integer. "FormX: 120" gives key "FormX", substring " 120"
                        ' and the number 120, while a non-numeric value throws.
                        formx = Trim(strLine.Substring(strKey.Length + 1, strLine.Length - (strKey.Length + 1)))

                        ' Negative coordinates are clamped to 0, so the window is not restored
                        ' beyond the left or top edge of the screen.
                        If formx < 0 Then formx = 0

                    Case "formy"
                        formy = Trim(strLine.Substring(strKey.Length + 1, strLine.Length - (strKey.Length + 1)))
                        If formy < 0 Then formy = 0
                    Case "formwidth"
                        ' A width of zero or less falls back to 500 pixels; otherwise the stored
                        ' width is used as it stands.
                        If Not CInt(Trim(strLine.Substring(strKey.Length + 1, strLine.Length - (strKey.Length + 1)))) > 0 Then
                            Me.Width = 500
                        Else
                            Me.Width = Trim(strLine.Substring(strKey.Length + 1, strLine.Length - (strKey.Length + 1)))
                        End If

                    Case "formheight"
                        ' Same rule for the height: values of zero or less become 500.
                        If Not CInt(Trim(strLine.Substring(strKey.Length + 1, strLine.Length - (strKey.Length + 1)))) > 0 Then
                            Me.Height = 500
                        Else
                            Me.Height = Trim(strLine.Substring(strKey.Length + 1, strLine.Length - (strKey.Length + 1)))
                        End If

                    Case "windowstate"
                        formt = Trim(strLine.Substring(strKey.Length + 1, strLine.Length - (strKey.Length + 1)))
                    Case "html"
                        html = Trim(strLine.Substring(strKey.Length + 1, strLine.Length - (strKey.Length + 1)))
                    Case "attach"
                        ' CInt normalises the value before it is stored as a string, so " 0" or "0
                        ' " still compares equal to "0" below.
                        attach = CInt(strLine.Substring(strKey.Length + 1, strLine.Length - (strKey.Length + 1)))
                    Case "charsetmime"
                        charsetmime = CInt(strLine.Substring(strKey.Length + 1, strLine.Length - (strKey.Length + 1)))
                End Select

            End While

            srdef.Close()
            srdef = Nothing

            ' Placement happens after the loop, so the position and maximise keys can appear in
            ' any order in the file.
            Me.Location = New Point(formx, formy)
            If formt = "1" Then
                Me.WindowState = FormWindowState.Maximized
            End If


            ' "0" means the attachment panel is shown. When it is hidden, txtMain takes over
            ' Panel2's height and moves up to y=132. tbsAttach_Click uses the same 132 and 209
            ' positions, so both places have to change together.
            If attach = "0" Then
                tsbAttach.Checked = True
                Panel2.Visible = True
            Else
                tsbAttach.Checked = False
                Panel2.Visible = False
                txtMain.Height += Panel2.Height
                txtMain.Location = New Point(txtMain.Location.X, 132)
            End If

            ' "0" shows the charset/MIME panel. Hiding it only adds Panel1's height to txtMain and
            ' does not move it.
            If charsetmime = "0" Then
                tsbCharset.Checked = True
                Panel1.Visible = True
            Else
                tsbCharset.Checked = False
                Panel1.Visible = False
                txtMain.Height += Panel1.Height
            End If

            ' The compose mode is taken from the toolbar caption, not from the html key.
            ' tsbType_Click writes this exact caption when it switches to HTML, so the two
            ' literals must match.
            If tsbType.Text = "TEXTメール作成に切り替え" Then
                PvHTML = True
            End If

        Catch ex As Exception
            ' srdef is still Nothing when opening the file failed. The inner Try swallows the
            ' resulting error, so the message box below is still shown.
            Try
                srdef.Close()
                srdef = Nothing
            Catch

            End Try

            MsgBox("初期設定ファイルの読み込みに失敗しました。" & vbCrLf & ex.Message)

        End Try

    End Sub

    Private Sub tsbSend_Click_1(sender As Object, e As EventArgs) Handles tsbSend.Click
        Send2()
    End Sub

    ''' <summary>
    ''' Adds the picked files to the attachment list as local files, each item showing the name plus
    ''' a rounded size.
    ''' </summary>
    Private Sub btnAttach_Click(sender As Object, e As EventArgs) Handles btnAttach.Click

        Dim Result As DialogResult
        Result = OpenFileDialogAttach.ShowDialog()
        Dim FileInfos As String = ""
        Dim strSize As String = ""

        If Result = DialogResult.Cancel Then
            Exit Sub
        Else

            Dim lvwItem As ListViewItem
            Dim strFile As String
            For Each strFile In OpenFileDialogAttach.FileNames

                FileInfos = Path.GetFileName(strFile)

                ' Spaces and commas in the displayed name become underscores. SaveMail later joins
                ' item texts with spaces into one field of a comma-separated index line, and a
                ' comma there would split that field.
                FileInfos = FileInfos.Replace(" ", "_")
                FileInfos = FileInfos.Replace(",", "_")

                Try
                    Dim fi As System.IO.FileInfo = New System.IO.FileInfo(strFile)
                    strSize = ""
                    ' Sizes use decimal units of 1000. Below 100 units one decimal is shown, from
                    ' 100 upward a whole number. For example, 12,345 bytes shows as "(12.3KB)",
                    ' 234,567 as "(235KB)", 1,500,000 as "(1.5MB)" and 999 as "(999B)".
                    If fi.Length >= 1000 AndAlso fi.Length < 1000000 Then
                        If fi.Length < 100000 Then
                            strSize = "(" & Format(CSng(fi.Length / 1000), "0.0") & "KB)"
                        Else
                            strSize = "(" & CStr(CLng(fi.Length / 1000)) & "KB)"
                        End If

                    ElseIf fi.Length >= 1000000 AndAlso fi.Length < 1000000000 Then

                        If fi.Length < 100000000 Then
                            strSize = "(" & Format(CSng(fi.Length / 1000000), "0.0") & "MB)"
                        Else
                            strSize = "(" & CStr(CLng(fi.Length / 1000000)) & "MB)"
                        End If
                    ElseIf fi.Length >= 1000000000 Then
                        If fi.Length < 100000000000 Then
                            strSize = "(" & Format(CSng(fi.Length / 1000000000), "0.0") & "GB)"
                        Else
                            ' From 100 GB upward the value is first rounded to a whole number and
                            ' then printed with "0.0", so 123,456,789,012 bytes shows as
                            ' "(123.0GB)".
                            strSize = "(" & Format(CLng(fi.Length / 1000000000), "0.0") & "GB)"
                        End If
                    Else
                        strSize = "(" & CStr(fi.Length) & "B)"

                    End If
                    fi = Nothing
                Catch ex As Exception
                    ' If the file cannot be inspected, the item is still added, just without a
                    ' size suffix.
                    strSize = ""
                End Try

                ' The item text carries the size suffix; later code passes it through
                ' GetFileNameOnly to get back a bare file name.
                lvwItem = New ListViewItem(FileInfos & strSize) 'ListViewItemのコンストラクタの引数は文字列

                ' Tag "X" marks a file added from disk with no Content-ID, and ToolTipText keeps
                ' its full path. SaveMail, Send2 and AttachFileOpen use a non-empty ToolTipText to
                ' tell a local file from an attachment that has to be extracted through PvDM.
                lvwItem.Tag = "X"
                lvwItem.ToolTipText = strFile
                Me.lvwAttach.Items.Add(lvwItem)
            Next

        End If

    End Sub

    Private Sub btnClear_Click(sender As Object, e As EventArgs) Handles btnClear.Click
        ' ListView.Clear removes the column headers as well as the items, unlike Items.Clear.
        Me.lvwAttach.Clear()
    End Sub

    Private Sub 削除DToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 削除DToolStripMenuItem.Click
        Dim LVI As ListViewItem

        For Each LVI In lvwAttach.SelectedItems
            LVI.Remove()
        Next
    End Sub

    Private Sub tsbCancel_Click(sender As Object, e As EventArgs) Handles tsbCancel.Click
        Me.Close()
    End Sub

    Private Sub tsbSave_Click(sender As Object, e As EventArgs) Handles tsbSave.Click
        ' Stores the current text as a draft and closes. SaveMail sets PvFilePath, so FormClosing
        ' does not ask about saving again.
        SaveMailPre()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Works out the header, subject and body charsets the same way Send2 does and stores the
    ''' message in the FOLDERSAVE folder as a draft (booSend False). Each combo picks one of three
    ''' sources: "その他" takes the free-text box, no selection takes the default from the account's
    ''' send.txt, and anything else is used by name.
    ''' </summary>
    Private Sub SaveMailPre()

        Dim strSendFile As String
        strSendFile = ROOTPATH & "\" & PvAccount & "\send.txt"

        Dim strCharset_h As String
        Dim strCharset_s As String

        Dim strCharset_a As String

        Dim strCharset_b As String

        strCharset_h = ""
        strCharset_s = ""
        strCharset_a = ""
        strCharset_b = ""

        ' ReadSettings returns the values joined by commas in the order of the requested keys.
        ' Indexes 0 to 4 therefore follow that key list and must shift with it.
        Dim strValues As String() = ReadSettings(strSendFile, "DefaultHeaderCharset,DefaultSubjectCharset,DefaultBodyCharset,DefaultHeaderMIME,DefaultBodyMIME").Split(",")

        Dim strDefaultHeaderCharset As String = strValues(0)
        Dim strDefaultSubjectCharset As String = strValues(1)
        Dim strDefaultBodyCharset As String = strValues(2)
        Dim strDefaultHeaderMime As String = strValues(3)
        Dim strDefaultBodyMIME As String = strValues(4)

        ' SelectedItem is Nothing when nothing is chosen. VB's string comparison treats Nothing as
        ' equal to "", so that case takes the send.txt default.
        If Me.cmbCode_h.SelectedItem = "その他" Then
            strCharset_h = Trim(Me.txtCode_h.Text)
        ElseIf Me.cmbCode_h.SelectedItem = "" Then
            strCharset_h = strDefaultHeaderCharset
        Else
            strCharset_h = cmbCode_h.SelectedItem.ToString()
        End If

        If Me.cmbCode_s.SelectedItem = "その他" Then
            strCharset_s = Trim(Me.txtCode_s.Text)
        ElseIf Me.cmbCode_s.SelectedItem = "" Then
            strCharset_s = strDefaultSubjectCharset
        Else
            strCharset_s = cmbCode_s.SelectedItem.ToString()
        End If

        If Me.cmbCode_b.SelectedItem = "その他" Then
            strCharset_b = Trim(Me.txtCode_b.Text)
        ElseIf Me.cmbCode_b.SelectedItem = "" Then
            strCharset_b = strDefaultBodyCharset
        Else
            strCharset_b = cmbCode_b.SelectedItem.ToString()
        End If

        ' The stored sender name is the display label lblFrom1, not the SenderName setting that
        ' Send2 uses.
        SaveMail(FOLDERSAVE, strCharset_h, strCharset_s, strCharset_b, lblFrom1.Text, False)
        ' The message list is reloaded only when the folder tree currently shows this account's
        ' draft folder, so a new draft appears without a manual refresh.
        If frmMain.treFolders.SelectedNode.FullPath = "\" & PvAccount & "\" & FOLDERSAVE Then
            frmMain.ReadIndexAndPreview(0, True, False)
        End If

    End Sub

    ''' <summary>
    ''' Writes a complete message as text into ROOTPATH\account\strFolder under a new timestamped
    ''' name, then appends a summary line to that folder's index.txt. Drafts use booSend False;
    ''' Send2 calls it with True after a successful send to keep the sent copy. An unknown charset
    ''' or an unreadable attachment is reported before any file is written.
    ''' </summary>
    Private Sub SaveMail(strFolder As String, strCharset_h As String, strCharset_s As String, strCharset_b As String, strSenderName As String, Optional booSend As Boolean = True)

        Dim ecHeader As Text.Encoding = Nothing
        Dim ecSubject As System.Text.Encoding = Nothing
        Dim ecBody As System.Text.Encoding = Nothing

        Dim strSub As String
        Dim strFrom As String
        Dim strTo As String
        Dim strCC As String

        Dim strReferences As String
        Dim strInReplyTo As String
        Dim strMessageID As String

        Dim strBroundary As String

        Dim strMIMEHeader As String
        Dim strMIMEBody As String

        strSub = ""
        strFrom = ""
        strTo = ""
        strCC = ""

        strReferences = ""
        strInReplyTo = ""
        strMessageID = ""


        ' A fixed boundary string. Each part opens with "--" plus this value, and the message ends
        ' with the same value followed by "--".
        strBroundary = "boundary123456789"

        ' Both are fixed to Base64 here, so the stored copy uses Base64 encoded words and a Base64
        ' body whatever the MIME combo boxes say.
        strMIMEHeader = "Base64"
        strMIMEBody = "Base64"

        ' An empty charset falls back to ISO-2022-JP, matching Send2's fallback for the header and
        ' subject.
        If strCharset_h = "" Then
            strCharset_h = "ISO-2022-JP"
        End If
        If strCharset_s = "" Then
            strCharset_s = "ISO-2022-JP"
        End If
        If strCharset_b = "" Then
            strCharset_b = "ISO-2022-JP"
        End If

        ' GetEncoding throws for a name it does not know, such as a mistyped value in an "その他"
        ' box; the outer Catch then reports it.
        Try
            If strCharset_h <> "" Then
                ecHeader = System.Text.Encoding.GetEncoding(strCharset_h)
            End If
            If strCharset_s <> "" Then
                ecSubject = System.Text.Encoding.GetEncoding(strCharset_s)
            End If
            If strCharset_b <> "" Then
                ecBody = System.Text.Encoding.GetEncoding(strCharset_b)
            End If

            If strMIMEHeader.ToLower() = "base64" Then
                If Me.txtSubject.Text <> "" Then
                    ' Builds an encoded word: the subject "Hi" in UTF-8 becomes
                    ' "=?UTF-8?B?SGk=?=", and the trailing space stays in the header line.
                    strSub = Convert.ToBase64String(ecSubject.GetBytes(txtSubject.Text))
                    strSub = "Subject: =?" & strCharset_s & "?B?" & strSub & "?= "
                End If

                strFrom = Convert.ToBase64String(ecHeader.GetBytes(strSenderName))
                strFrom = "From: =?" & strCharset_h & "?B?" & strFrom & "?= <" & Me.lblFrom2.Text & ">"

                If txtAddress.Text <> "" Then
                    ' The whole To text, addresses included, becomes one encoded word in the
                    ' stored copy. Send2 builds the actual recipients separately.
                    strTo = Convert.ToBase64String(ecHeader.GetBytes(Me.txtAddress.Text))
                    strTo = "To: =?" & strCharset_h & "?B?" & strTo & "?="
                End If

                If txtCC.Text <> "" Then
                    strCC = Convert.ToBase64String(ecHeader.GetBytes(Me.txtCC.Text))
                    strCC = "Cc: =?" & strCharset_h & "?B?" & strCC & "?="
                End If
            Else
                If Me.txtSubject.Text <> "" Then
                    strSub = "Subject: " & EncodeQuotedprintable(txtSubject.Text, strCharset_s)
                End If


                strFrom = "From: " & EncodeQuotedprintable(strSenderName, strCharset_h) & " <" & Me.lblFrom2.Text & ">"

                If txtAddress.Text <> "" Then
                    strTo = "To: " & Me.txtAddress.Text
                End If

                If txtCC.Text <> "" Then
                    strCC = "Cc: " & Me.txtCC.Text
                End If

            End If


            ' Reply headers are written only when a Message-ID was supplied. CRLFs are removed,
            ' because a line break inside the value would end the header line early.
            If PvMessageID <> "" Then
                strReferences = "References: " & PvReferences & " " & PvMessageID

                strReferences = strReferences.Replace(vbCrLf, "")

                strInReplyTo = "In-Reply-To:" & PvMessageID_2
                strInReplyTo = strInReplyTo.Replace(vbCrLf, "")

                If booSend = False Then
                    strMessageID = "Message-ID:" & PvMessageID_2

                End If

            End If

            ' The en-US culture makes the month abbreviations English whatever the machine's
            ' culture is.
            Dim ci As New System.Globalization.CultureInfo("en-US") ' 曜日の英語表記を使いたい場合

            ' The date has no weekday, and the zone added below is the literal +0900, not the
            ' machine's offset.
            Dim strNow As String = Now.ToString("dd MMM yyyy HH:mm:ss", ci)
            Dim strNow2 As String
            ' A sortable local form for the index line, separate from the header date.
            strNow2 = Format(Now(), "yyyy/MM/dd HH:mm:ss")

            Dim strSenderDisp As String
            strSenderDisp = ""

            Dim strAttachNames As String
            strAttachNames = ""

            Dim rd As Random = New Random()
            Dim sw As New System.Text.StringBuilder()

            Dim strFileN As String
            ' The file name is the save time to the second plus a random number from 0 to 9998.
            ' Two saves in the same second therefore get different names unless the random parts
            ' coincide.
            strFileN = Format(Now(), "yyyyMMddHHmmss") & rd.Next(9999).ToString() & ".txt"

            Dim strFilepath As String
            strFilepath = ROOTPATH & "\" & PvAccount & "\" & strFolder & "\"


            ' Index display form: "Name<address>", or the name alone when no address label is set.
            If lblFrom2.Text = "" Then
                strSenderDisp = lblFrom1.Text
            Else
                strSenderDisp = lblFrom1.Text & "<" & lblFrom2.Text & ">"
            End If

            'まず、ヘッダ

            sw.Append("Date: " & strNow & " +0900" & vbCrLf)

            If strFrom <> "" Then
                sw.Append(strFrom & vbCrLf)
            End If

            If strSub <> "" Then
                sw.Append(strSub & vbCrLf)
            End If
            If strTo <> "" Then
                sw.Append(strTo & vbCrLf)
            End If


            If strCC <> "" Then
                sw.Append(strCC & vbCrLf)
            End If

            ' The top-level Content-Transfer-Encoding is written even for multipart messages,
            ' where each part also carries its own.
            sw.Append("Content-Transfer-Encoding: " & strMIMEBody & vbCrLf)

            If strReferences <> "" Then
                sw.Append(strReferences & vbCrLf)
            End If

            If strInReplyTo <> "" Then
                sw.Append(strInReplyTo & vbCrLf)
            End If

            ' With attachments the top level becomes multipart/mixed, and the blank line ends the
            ' header block. Without attachments the message is plain text, and the header block is
            ' ended by the CRLF that starts the body append below.
            If Me.lvwAttach.Items.Count > 0 Then
                sw.Append("Content-Type: multipart/mixed; boundary=" & strBroundary & vbCrLf & vbCrLf)

            Else
                sw.Append("Content-Type: text/plain; charset=" & strCharset_b & vbCrLf)

            End If

            Dim strMainbefore As String

            ' The body is the Base64 of its bytes in the body charset, written as a single
            ' unwrapped line.
            If strMIMEBody.ToLower() = "base64" Then
                strMainbefore = Convert.ToBase64String(System.Text.Encoding.GetEncoding(strCharset_b).GetBytes(txtMain.Text))
            ElseIf strMIMEBody.ToLower() = "quoted-printable" Then
                strMainbefore = EncodeQuotedprintable(txtMain.Text, strCharset_b)
            Else
                strMainbefore = txtMain.Text
            End If

            ' With attachments, the body goes into the first part, which repeats its own type and
            ' encoding headers.
            If Me.lvwAttach.Items.Count > 0 Then
                sw.Append("--" & strBroundary & vbCrLf)
                sw.Append("Content-Type: text/plain; charset=" & strCharset_b & vbCrLf)
                sw.Append("Content-Transfer-Encoding: " & strMIMEBody & vbCrLf & vbCrLf)
            End If


            sw.Append(vbCrLf & strMainbefore & vbCrLf)


            ''次、ファイル

            If Me.lvwAttach.Items.Count > 0 Then

                Dim sEncode As String = ""
                Dim strAttachName As String = ""
                Dim strAttachFile As String = ""


                ' Items with blank text are skipped. An item without ToolTipText is an attachment
                ' of the source mail; PvDM.OpenAttach extracts it first and returns its path.
                ' Otherwise ToolTipText is the local path.
                For Each lviItem As ListViewItem In lvwAttach.Items

                    If Trim(lviItem.Text) <> "" Then


                        strAttachName = GetFileNameOnly(lviItem.Text)

                        If lviItem.ToolTipText = "" Then
                            strAttachFile = PvDM.OpenAttach(lviItem.Text, "", "", -1, 0)
                        Else
                            strAttachFile = lviItem.ToolTipText
                        End If
                        'ファイルをbyte()に読み込む
                        Dim fs As New IO.FileStream(strAttachFile, IO.FileMode.Open, IO.FileAccess.Read)
                        ' The whole file is read into one array of fs.Length bytes (VB's upper
                        ' bound is Length - 1). Its Base64 text has four characters per three
                        ' bytes, so a 3 MB file becomes about 4 million characters held in memory
                        ' alongside the bytes.
                        Dim lBytes(fs.Length - 1) As Byte
                        Dim lLength As Long = fs.Read(lBytes, 0, fs.Length)
                        sEncode = Convert.ToBase64String(lBytes)
                        lBytes = Nothing
                        fs.Close()

                        sw.Append("--" & strBroundary & vbCrLf)

                        ' The attachment name is written as plain quoted text, without encoding.
                        sw.Append("Content-Type: application/octet-stream; name = """ & strAttachName & """" & vbCrLf)
                        sw.Append("Content-Transfer-Encoding: " & strMIMEBody & vbCrLf)
                        sw.Append("Content-Disposition: attachment; filename=""" & strAttachName & """" & vbCrLf & vbCrLf)



                        sw.Append(sEncode & vbCrLf)


                        ' Each attachment name is added with a leading space, e.g. " a.txt(1.2KB)
                        ' b.png(3.4KB)", and the whole string goes into one index field.
                        strAttachNames &= " " & lviItem.Text

                    End If

                Next
                ' The closing delimiter ends the multipart body.
                sw.Append(vbCrLf & "--" & strBroundary & "--" & vbCrLf)
            End If

            'ここから保存
            'メイン本文の保存

            Dim FF As Integer
            ' VB file-number I/O: OpenMode.Output creates or truncates the file, and Print writes
            ' the text as it is. FileClose with no arguments closes every file opened through
            ' FileOpen.
            FF = FreeFile()

            FileOpen(FF, strFilepath & "\" & strFileN, OpenMode.Output)
            Print(FF, sw.ToString())
            FileClose()


            Dim strIndex As String

            ' Builds an index line of twelve comma-separated fields: subject, sender, recipients,
            ' date and file name, then four empty fields for a sent mail, then "1", the attachment
            ' names and the reference chain. Commas in the free-text fields are replaced by
            ' "<COMMA>" so they cannot add fields.
            If booSend = True Then
                strIndex = "" & Me.txtSubject.Text.Replace(",", "<COMMA>") & "," _
                    & strSenderDisp.Replace(",", "<COMMA>") & "," _
                    & Me.txtAddress.Text.Replace(",", "<COMMA>") & "," _
                    & strNow2 & "," _
                    & strFileN & "," _
                    & ",,,,1," _
                    & strAttachNames & "," _
                    & (PvReferences & " " & PvMessageID).Replace(",", "<COMMA>")

            Else


                ' A draft differs only in the sixth field, which holds PvMessageID. The reference
                ' chain is PvReferences and PvMessageID joined by a space, which is a lone space
                ' when both are empty.
                strIndex = "" & Me.txtSubject.Text.Replace(",", "<COMMA>") & "," _
                    & strSenderDisp.Replace(",", "<COMMA>") & "," _
                    & Me.txtAddress.Text.Replace(",", "<COMMA>") & "," _
                    & strNow2 & "," _
                    & strFileN & "," _
                    & PvMessageID & "," _
                    & ",,,1," _
                    & strAttachNames & "," _
                    & (PvReferences & " " & PvMessageID).Replace(",", "<COMMA>")


            End If

            ' The index is appended in UTF-8, while the mail file itself was written through VB's
            ' file-number output.
            Dim swI As StreamWriter = New StreamWriter((strFilepath & "\index.txt"), True, System.Text.Encoding.GetEncoding("UTF-8"))

            ' A failing index write is reported, but the mail file stays on disk.
            Try
                swI.Write(strIndex & vbCrLf)
                swI.Flush()
                swI.Close()
                swI = Nothing

            Catch ex As Exception
                Try
                    swI.Close()
                    swI = Nothing
                Catch

                End Try

                MsgBox("インデックスファイル(index.txt)の更新に失敗しました。" & vbCrLf & ex.Message)
            End Try

            ' Setting PvFilePath before Close keeps FormClosing from asking to save this mail
            ' again.
            PvFilePath = strFilepath
            Me.Close()
        Catch ex As Exception

            MsgBox("メールの保存中にエラーが発生しました。" & vbCrLf & ex.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Escapes text in quoted-printable style for the given charset. "=" becomes "=3D", and tab,
    ''' LF, CR, space and printable ASCII 33 to 126 pass through. Every other character is encoded
    ''' to its bytes in strCharset by HttpUtility.UrlEncode, and the "%xx" triplets become "=XX";
    ''' with "UTF-8", "é" gives "%c3%a9" and then "=C3=A9". Lines are not folded.
    ''' </summary>
    Private Function EncodeQuotedprintable(strBefore As String, strCharset As String) As String

        Dim i As Integer
        Dim sw As System.Text.StringBuilder

        sw = New System.Text.StringBuilder

        For i = 0 To strBefore.Length - 1
            ' "=" is tested first because it falls inside the 33 to 126 range and would otherwise
            ' pass through unescaped.
            If strBefore.Substring(i, 1) = "=" Then
                sw.Append("=3D")
            ElseIf Asc(strBefore.Substring(i, 1)) = 9 Then

                sw.Append(strBefore.Substring(i, 1))

            ElseIf Asc(strBefore.Substring(i, 1)) = 10 Then

                sw.Append(strBefore.Substring(i, 1))

            ElseIf Asc(strBefore.Substring(i, 1)) = 13 Then

                sw.Append(strBefore.Substring(i, 1))

            ElseIf Asc(strBefore.Substring(i, 1)) = 32 Then

                sw.Append(strBefore.Substring(i, 1))


            ElseIf Asc(strBefore.Substring(i, 1)) >= 33 And Asc(strBefore.Substring(i, 1)) <= 126 Then

                sw.Append(strBefore.Substring(i, 1))

            Else

                Dim strAfter As String
                ' Non-ASCII and control characters reach this point one at a time. An unknown
                ' charset name makes GetEncoding throw out of the function.
                strAfter = HttpUtility.UrlEncode(strBefore.Substring(i, 1), System.Text.Encoding.GetEncoding((strCharset)))

                strAfter = strAfter.Replace("%", "=").ToUpper()
                sw.Append(strAfter)

            End If

        Next

        Return (sw.ToString())

    End Function

    ''' <summary>
    ''' The free-text charset box is editable only while "その他" is chosen, and SaveMailPre and Send2
    ''' read it only in that case. The header, subject and attachment combos follow the same rule in
    ''' their own handlers.
    ''' </summary>
    Private Sub cmbCode_b_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbCode_b.SelectedIndexChanged
        If Me.cmbCode_b.SelectedItem.ToString() = "その他" Then
            Me.txtCode_b.Enabled = True
        Else
            Me.txtCode_b.Enabled = False
        End If
    End Sub

    Private Sub cmbCode_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbCode_h.SelectedIndexChanged
        If Me.cmbCode_h.SelectedItem.ToString = "その他" Then
            Me.txtCode_h.Enabled = True
        Else
            Me.txtCode_h.Enabled = False
        End If
    End Sub

    Private Sub cmbCode_s_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbCode_s.SelectedIndexChanged
        If Me.cmbCode_s.SelectedItem.ToString() = "その他" Then
            Me.txtCode_s.Enabled = True
        Else
            Me.txtCode_s.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Sends the message over SMTP. It checks the fields, reads account.txt and send.txt, and
    ''' resolves the charset and MIME choices. It then builds a MailMessage with recipients,
    ''' Reply-To, attachments and reply headers, sends it, stores a copy through SaveMail in
    ''' FOLDERSEND and closes the window. A failure inside the Try is reported, and the window stays
    ''' open with its contents so the user can retry.
    ''' </summary>
    Private Sub Send2()

        ' Only a To address is mandatory; an empty subject or body just asks for confirmation.
        If txtAddress.Text = "" Then
            MsgBox("宛先メールアドレスが入力されていません。")
            txtAddress.Focus()
            Exit Sub
        End If

        If txtSubject.Text = "" Then
            Dim result As DialogResult = MessageBox.Show("件名が入力されていません。" & vbCrLf & "このまま送信しますか？", "件名の確認", MessageBoxButtons.YesNo)
            If result = System.Windows.Forms.DialogResult.No Then
                Exit Sub
            End If
        End If

        If txtMain.Text = "" Then
            Dim result As DialogResult = MessageBox.Show("本文が入力されていません。" & vbCrLf & "このまま送信しますか？", "件名の確認", MessageBoxButtons.YesNo)
            If result = System.Windows.Forms.DialogResult.No Then
                Exit Sub
            End If
        End If


        Dim strAccountFile As String
        Dim strSendFile As String

        strAccountFile = ROOTPATH & "\" & PvAccount & "\account.txt"
        strSendFile = ROOTPATH & "\" & PvAccount & "\send.txt"

        ' The eight account values come back comma-joined in key order. ReplyToList holds several
        ' addresses separated by spaces.
        Dim strValues As String() = ReadSettings(strAccountFile, "SMTPServer,SMTPPort,SMTPUser,SMTPPass,SMTPSSL,SenderName,ReplyTo,ReplyToList").Split(",")

        Dim strSMTPServer As String = strValues(0)
        Dim strSMTPPort As String = strValues(1)
        Dim strSMTPUser As String = strValues(2)
        Dim strSMTPPass As String = strValues(3)
        Dim strSMTPSSL As String = strValues(4)
        Dim strSenderName As String = strValues(5)
        Dim strReplyTo As String = strValues(6)
        Dim strReplyToList() As String = strValues(7).Split(" ")

        ' The stored password is decoded from Base64 and read as UTF-8. A value that is not valid
        ' Base64 makes FromBase64CharArray throw, and the raw text's ASCII bytes are used instead,
        ' so a password stored as plain ASCII text comes out unchanged.
        If strSMTPPass <> "" Then

            Dim strba64 As Char() = strSMTPPass.ToCharArray()


            Dim strBase64 As Byte()

            Try
                strBase64 = Convert.FromBase64CharArray(strba64, 0, strba64.Length)
            Catch ex As Exception
                strBase64 = System.Text.Encoding.ASCII.GetBytes(strSMTPPass)
            End Try


            strSMTPPass = System.Text.Encoding.GetEncoding("UTF-8").GetString(strBase64)

        End If

        strValues = ReadSettings(strSendFile, "Sending,DefaultHeaderCharset,DefaultSubjectCharset,DefaultBodyCharset,DefaultHeaderMIME,DefaultBodyMIME,Timeout").Split(",")

        Dim strSending As String = strValues(0)

        Dim strDefaultHeaderCharset As String = strValues(1)
        Dim strDefaultSubjectCharset As String = strValues(2)
        Dim strDefaultBodyCharset As String = strValues(3)
        Dim strDefaultHeaderMime As String = strValues(4)
        Dim strDefaultBodyMime As String = strValues(5)




        ' The timeout is stored in seconds, while SmtpClient takes milliseconds. Val reads the
        ' leading number, so "30" and "30s" both give 30000, and an empty or non-numeric value
        ' gives 0.
        Dim lngTime As Long = CType(Val(strValues(6)) * 1000, Long)

        ' Refresh repaints the status text now, because the send below blocks the UI thread until
        ' it finishes.
        Me.tslSending.Text = "送信中…"
        Me.Refresh()
        ' With Sending set to "1", the shared progress window fmS moves its bar through steps 1 to
        ' 10 as the send proceeds.
        If strSending = "1" Then
            fmS.Visible = True
            fmS.lblNum2.Text = "1"
            fmS.lblStatus.Text = "Charset解析中..."
            fmS.pgb1.Value = 1
            fmS.Refresh()
            fmS.Activate()

        End If

        Dim strHCharset As String = ""
        Dim strSCharset As String = ""
        Dim strACharset As String = ""
        Dim strBCharset As String = ""


        Dim strHMime As String = ""
        Dim strBMime As String = ""

        Dim encHeader As Text.Encoding = Nothing
        Dim encSubject As System.Text.Encoding = Nothing

        Dim encBody As System.Text.Encoding = Nothing
        Dim encAttach As System.Text.Encoding = Nothing

        Dim strSubjectbefore As String = ""
        Dim strFrombefore As String = ""
        Dim strFromAddressbefore As String = ""

        If Me.cmbCode_h.SelectedItem = "その他" Then
            strHCharset = Trim(Me.txtCode_h.Text)
        ElseIf Me.cmbCode_h.SelectedItem = "" Then
            strHCharset = strDefaultHeaderCharset
        Else
            strHCharset = cmbCode_h.SelectedItem.ToString()
        End If

        If Me.cmbCode_s.SelectedItem = "その他" Then
            strSCharset = Trim(Me.txtCode_s.Text)
        ElseIf Me.cmbCode_s.SelectedItem = "" Then
            strSCharset = strDefaultSubjectCharset
        Else
            strSCharset = cmbCode_s.SelectedItem.ToString()
        End If

        ' The attachment-name charset falls back to the header default; the key list read from
        ' send.txt has no entry of its own for it.
        If Me.cmbCode_a.SelectedItem = "その他" Then
            strACharset = Trim(Me.txtCode_a.Text)
        ElseIf Me.cmbCode_a.SelectedItem = "" Then
            strACharset = strDefaultHeaderCharset
        Else
            strACharset = cmbCode_a.SelectedItem.ToString()
        End If

        If Me.cmbCode_b.SelectedItem = "その他" Then
            strBCharset = Trim(Me.txtCode_b.Text)
        ElseIf Me.cmbCode_b.SelectedItem = "" Then
            strBCharset = strDefaultBodyCharset
        Else
            strBCharset = cmbCode_b.SelectedItem.ToString()
        End If

        If strSending = "1" Then
            fmS.lblStatus.Text = "MIME解析中..."
            fmS.pgb1.Value = 2
            fmS.Refresh()
        End If

        ' An empty MIME choice falls back to the send.txt defaults for the header and body.
        If Me.cmbMIME_h.SelectedItem <> "" Then
            strHMime = cmbMIME_h.SelectedItem.ToString()
        Else
            strHMime = strDefaultHeaderMime

        End If

        If Me.cmbMIME_b.SelectedItem <> "" Then
            strBMime = cmbMIME_b.SelectedItem.ToString()
        Else
            strBMime = strDefaultBodyMime

        End If


        Dim smtp As New SmtpClient()
        Dim mail As New MailMessage()


        smtp.Host = strSMTPServer
        smtp.Port = Val(strSMTPPort)

        Try

            ' Header and subject fall back to ISO-2022-JP. The library's HeadersEncoding and
            ' SubjectEncoding are set only when the header MIME is not Base64, because in Base64
            ' mode this method writes the encoded words itself below.
            If strHCharset = "" Then
                strHCharset = "ISO-2022-JP"
            End If

            If strHCharset <> "" Then
                encHeader = System.Text.Encoding.GetEncoding(strHCharset)
                If strHMime.ToLower() <> "base64" Then
                    mail.HeadersEncoding = encHeader
                End If
            End If

            If strSCharset = "" Then
                strSCharset = "ISO-2022-JP"
            End If

            If strSCharset <> "" Then
                encSubject = System.Text.Encoding.GetEncoding(strSCharset)
                If strHMime.ToLower() <> "base64" Then
                    mail.SubjectEncoding = encSubject
                End If
            End If

            ' This charset becomes each attachment's NameEncoding.
            If strACharset = "" Then
                strACharset = "ISO-2022-JP"
            End If

            If strACharset <> "" Then

                encAttach = System.Text.Encoding.GetEncoding(strACharset)

            End If

            ' The body charset gets no ISO-2022-JP fallback; when it is empty, BodyEncoding keeps
            ' the MailMessage default.
            If strBCharset <> "" Then
                encBody = System.Text.Encoding.GetEncoding(strBCharset)
                mail.BodyEncoding = encBody

            End If

            ' Any other value leaves the transfer encoding to the library's own choice.
            Select Case strBMime.ToLower()
                Case "base64"
                    mail.BodyTransferEncoding = System.Net.Mime.TransferEncoding.Base64
                Case "quoted-printable"
                    mail.BodyTransferEncoding = System.Net.Mime.TransferEncoding.QuotedPrintable
                Case "7bit"
                    mail.BodyTransferEncoding = System.Net.Mime.TransferEncoding.SevenBit
                Case "8bit"
                    mail.BodyTransferEncoding = System.Net.Mime.TransferEncoding.EightBit
            End Select


            ' The trailing comma is written back into the address box. It makes Split return an
            ' empty last entry, which the loops below skip.
            If txtAddress.Text.EndsWith(",") = False Then
                txtAddress.Text &= ","
            End If

            Dim strArrayAddress() As String = Split(txtAddress.Text, ",", , CompareMethod.Text)
            Dim strArrayCC() As String = Split(txtCC.Text, ",", , CompareMethod.Text)
            Dim strArrayBCC() As String = Split(txtBCC.Text, ",", , CompareMethod.Text)

            ' Entries without "@" are taken as group names and replaced by the addresses that
            ' ExpandGroup.GetMembers returns; blank members are skipped.
            Dim et As New ExpandGroup()

            Dim strEmailAdd_Disp As String = ""
            Dim strEmailAdd_Email As String = ""
            Dim sti As Integer = 0
            Dim stj As Integer = 0

            Dim strFromDisp As String = ""
            'FromとToをBase64変換する場合
            If strHMime.ToLower() = "base64" Then

                ' In Base64 mode the subject is encoded even when empty, which gives an encoded
                ' word with no payload.
                strSubjectbefore = Convert.ToBase64String(encSubject.GetBytes(Me.txtSubject.Text))
                mail.Subject = "=?" & strSCharset & "?B?" & strSubjectbefore & "?= "


                strFrombefore = Convert.ToBase64String(encHeader.GetBytes(strSenderName))
                strFrombefore = "=?" & strHCharset & "?B?" & strFrombefore & "?="

                ' In this mode the From address is the ReplyTo setting, while the other branch
                ' takes it from lblFrom2. The display name is the SenderName setting in both
                ' branches.
                mail.From = New MailAddress(strReplyTo, strFrombefore)


                If strSending = "1" Then
                    fmS.lblStatus.Text = "送り先をBase64で変換中"
                    fmS.pgb1.Value = 3
                    fmS.Refresh()
                End If

                Dim strAddress As String

                For Each strAddress In strArrayAddress

                    If strAddress <> "" Then

                        ' Splits "Name <user@host>" into its parts: the last "<" and the last ">"
                        ' bound the address, and the text before "<", trailing space included,
                        ' becomes the display name. This gives display "Name " and address
                        ' "user@host". If ">" comes before "<", the whole entry is used as the
                        ' address.
                        If strAddress.IndexOf("@"c) > -1 Then

                            If strAddress.IndexOf("<") > -1 And strAddress.IndexOf(">") > -1 Then
                                sti = strAddress.LastIndexOf("<"c)
                                stj = strAddress.LastIndexOf(">"c)
                                If sti < stj Then
                                    strEmailAdd_Disp = strAddress.Substring(0, sti)
                                    strEmailAdd_Email = strAddress.Substring(sti + 1, stj - sti - 1)
                                Else
                                    strEmailAdd_Disp = ""
                                    strEmailAdd_Email = strAddress
                                End If
                            Else
                                strEmailAdd_Disp = ""
                                strEmailAdd_Email = strAddress
                            End If

                            If strEmailAdd_Disp <> "" Then
                                strFromDisp = Convert.ToBase64String(encHeader.GetBytes(strEmailAdd_Disp))
                                strFromDisp = "=?" & strHCharset & "?B?" & strFromDisp & "?="
                            Else
                                strFromDisp = ""
                            End If

                            ' A display name is encoded only when present; without one, the bare
                            ' address is added.
                            mail.To.Add(New MailAddress(strEmailAdd_Email, strFromDisp))
                        Else
                            Dim strG() As String
                            strG = et.GetMembers(strAddress)
                            For Each strt As String In strG
                                If Trim(strt) <> "" Then
                                    mail.To.Add(New MailAddress(strt, ""))
                                End If
                            Next

                        End If

                    End If

                Next

                If strSending = "1" Then
                    fmS.lblStatus.Text = "CcをBase64で変換中"
                    fmS.pgb1.Value = 4
                    fmS.Refresh()
                End If

                For Each strAddress In strArrayCC

                    If strAddress <> "" Then

                        If strAddress.IndexOf("@"c) > -1 Then

                            ' Cc and Bcc are parsed more loosely: the address is everything after
                            ' the last "<" with every ">" removed. For "Name <user@host>" this
                            ' gives the same split as the To loop.
                            If strAddress.IndexOf("<") > -1 Then
                                sti = strAddress.LastIndexOf("<")
                                strEmailAdd_Disp = strAddress.Substring(0, sti)
                                strEmailAdd_Email = strAddress.Substring(sti + 1, strAddress.Length - (sti + 1)).Replace(">", "")
                            Else
                                strEmailAdd_Disp = ""
                                strEmailAdd_Email = strAddress
                            End If

                            If strEmailAdd_Disp <> "" Then
                                strFromDisp = Convert.ToBase64String(encHeader.GetBytes(strEmailAdd_Disp))
                                strFromDisp = "=?" & strHCharset & "?B?" & strFromDisp & "?="
                            Else
                                strFromDisp = ""
                            End If


                            mail.CC.Add(New MailAddress(strEmailAdd_Email, strFromDisp))
                        Else
                            Dim strG() As String
                            strG = et.GetMembers(strAddress)
                            For Each strt As String In strG
                                If Trim(strt) <> "" Then
                                    mail.CC.Add(New MailAddress(strt, ""))
                                End If
                            Next
                        End If

                    End If

                Next

                If strSending = "1" Then
                    fmS.lblStatus.Text = "BccをBase64で変換中"
                    fmS.pgb1.Value = 5
                    fmS.Refresh()
                End If

                For Each strAddress In strArrayBCC

                    If strAddress <> "" Then

                        If strAddress.IndexOf("@"c) > -1 Then

                            If strAddress.IndexOf("<") > -1 Then
                                sti = strAddress.LastIndexOf("<")
                                strEmailAdd_Disp = strAddress.Substring(0, sti)
                                strEmailAdd_Email = strAddress.Substring(sti + 1, strAddress.Length - (sti + 1)).Replace(">", "")
                            Else
                                strEmailAdd_Disp = ""
                                strEmailAdd_Email = strAddress
                            End If


                            If strEmailAdd_Disp <> "" Then
                                strFromDisp = Convert.ToBase64String(encHeader.GetBytes(strEmailAdd_Disp))
                                strFromDisp = "=?" & strHCharset & "?B?" & strFromDisp & "?="
                            Else
                                strFromDisp = ""
                            End If


                            mail.Bcc.Add(New MailAddress(strEmailAdd_Email, strFromDisp))
                        Else

                            Dim strG() As String
                            strG = et.GetMembers(strAddress)
                            For Each strt As String In strG
                                If Trim(strt) <> "" Then
                                    mail.Bcc.Add(New MailAddress(strt, ""))
                                End If
                            Next
                        End If

                    End If

                Next


            Else

                ' In this branch the subject, names and addresses go to MailMessage as plain text,
                ' and the library encodes them with the HeadersEncoding and SubjectEncoding set
                ' above.
                If Me.txtSubject.Text <> "" Then
                    mail.Subject = Me.txtSubject.Text

                End If

                mail.From = New MailAddress(lblFrom2.Text, strSenderName)

                If strSending = "1" Then
                    fmS.lblStatus.Text = "送り先をQuoted-Printableで変換中"
                    fmS.pgb1.Value = 3
                    fmS.Refresh()
                End If

                Dim strAddress As String
                ' Uses the same "Name <address>" split as the Cc loop, with the display name left
                ' as plain text.
                For Each strAddress In strArrayAddress

                    If strAddress <> "" Then
                        If strAddress.IndexOf("@"c) > -1 Then
                            If strAddress.IndexOf("<") > -1 Then
                                sti = strAddress.LastIndexOf("<")
                                strEmailAdd_Disp = strAddress.Substring(0, sti)
                                strEmailAdd_Email = strAddress.Substring(sti + 1, strAddress.Length - (sti + 1)).Replace(">", "")
                            Else
                                strEmailAdd_Disp = ""
                                strEmailAdd_Email = strAddress
                            End If

                            mail.To.Add(New MailAddress(strEmailAdd_Email, strEmailAdd_Disp))

                        Else
                            Dim strG() As String
                            strG = et.GetMembers(strAddress)
                            For Each strt As String In strG
                                If Trim(strt) <> "" Then
                                    mail.To.Add(New MailAddress(strt, ""))
                                End If
                            Next
                        End If
                    End If

                Next

                If strSending = "1" Then
                    fmS.lblStatus.Text = "CcをQuoted-Printableで変換中"
                    fmS.pgb1.Value = 4
                    fmS.Refresh()
                End If

                For Each strAddress In strArrayCC
                    If strAddress <> "" Then
                        If strAddress.IndexOf("@"c) > -1 Then
                            If strAddress.IndexOf("<") > -1 Then
                                sti = strAddress.LastIndexOf("<")
                                strEmailAdd_Disp = strAddress.Substring(0, sti)
                                strEmailAdd_Email = strAddress.Substring(sti + 1, strAddress.Length - (sti + 1)).Replace(">", "")
                            Else
                                strEmailAdd_Disp = ""
                                strEmailAdd_Email = strAddress
                            End If

                            mail.CC.Add(New MailAddress(strEmailAdd_Email, strEmailAdd_Disp))
                        Else
                            Dim strG() As String
                            strG = et.GetMembers(strAddress)
                            For Each strt As String In strG
                                If Trim(strt) <> "" Then
                                    mail.CC.Add(New MailAddress(strt, ""))
                                End If
                            Next
                        End If
                    End If

                Next

                If strSending = "1" Then
                    fmS.lblStatus.Text = "BccをQuoted-Printableで変換中"
                    fmS.pgb1.Value = 4
                    fmS.Refresh()
                End If

                For Each strAddress In strArrayBCC
                    If strAddress <> "" Then
                        If strAddress.IndexOf("@"c) > -1 Then
                            If strAddress.IndexOf("<") > -1 Then
                                sti = strAddress.LastIndexOf("<")
                                strEmailAdd_Disp = strAddress.Substring(0, sti)
                                strEmailAdd_Email = strAddress.Substring(sti + 1, strAddress.Length - (sti + 1)).Replace(">", "")
                            Else
                                strEmailAdd_Disp = ""
                                strEmailAdd_Email = strAddress
                            End If

                            mail.Bcc.Add(New MailAddress(strEmailAdd_Email, strEmailAdd_Disp))
                        Else
                            Dim strG() As String
                            strG = et.GetMembers(strAddress)
                            For Each strt As String In strG
                                If Trim(strt) <> "" Then
                                    mail.Bcc.Add(New MailAddress(strt, ""))
                                End If
                            Next
                        End If
                    End If

                Next

            End If

            ' The group expander is disposed once all three recipient lists are built.
            et.Dispose()
            et = Nothing

            If PvHTML = True Then
                ' Mono's TextBox gives a lone LF for Enter, Windows CRLF; each becomes a <BR>.
                mail.Body = txtMain.Text.Replace(vbCrLf, vbLf).Replace(vbLf, "<BR>" & vbCrLf)
            Else

                mail.Body = txtMain.Text

            End If

            Dim stri As String
            ' Reply-To comes from the account settings, not from anything typed in this window;
            ' blank entries from double spaces are skipped.
            For Each stri In strReplyToList
                If stri <> "" Then
                    mail.ReplyToList.Add(New MailAddress((stri)))
                End If
            Next


            If strSending = "1" Then
                fmS.lblStatus.Text = "添付ファイルを処理中"
                fmS.pgb1.Value = 6
                fmS.Refresh()
            End If

            ' A local file (ToolTipText set) is attached by path. A source-mail attachment is
            ' found by comparing bare names with PvDM.AttachNamesJ, and the match position cnt
            ' picks its Content-ID so cid references in an HTML body still point at it. If no name
            ' matches, that item is not attached.
            If Me.lvwAttach.Items.Count > 0 Then
                Dim FileX As Net.Mail.Attachment

                Dim strAttachFile As String = ""
                For Each lviItem As ListViewItem In lvwAttach.Items
                    If Trim(lviItem.Text) <> "" Then
                        If lviItem.ToolTipText = "" Then

                            strAttachFile = GetFileNameOnly(lviItem.Text)
                            Dim cnt As Integer = 0

                            'Find ContentID

                            For Each strAttachN As String In PvDM.AttachNamesJ
                                Dim strAttachName_XXX As String = ""
                                strAttachName_XXX = GetFileNameOnly(strAttachN.ToString)
                                If strAttachName_XXX = strAttachFile Then
                                    Dim strAttachFilePath As String = PvDM.OpenAttach(strAttachFile, "", "", -1, 0)
                                    FileX = New Net.Mail.Attachment(strAttachFilePath)
                                    ' From here on, Tag holds the extracted file path instead of
                                    ' its earlier value.
                                    lviItem.Tag = strAttachFilePath

                                    FileX.NameEncoding = encAttach
                                    FileX.ContentId = Me.PvContentIDs(cnt)
                                    mail.Attachments.Add(FileX)
                                    Exit For
                                End If
                                cnt += 1
                            Next

                        Else
                            ' Local attachments carry no Content-ID.
                            FileX = New Net.Mail.Attachment(lviItem.ToolTipText)
                            FileX.NameEncoding = encAttach
                            mail.Attachments.Add(FileX)
                        End If
                    End If
                Next

            End If

            If strSending = "1" Then
                fmS.lblStatus.Text = "メールを送信中..."
                fmS.lblNum1.Text = "1"
                fmS.pgb1.Value = 8
                fmS.Refresh()
            End If
            smtp.DeliveryMethod = SmtpDeliveryMethod.Network

            ' Credentials are set only when an SMTP user is configured; otherwise the client
            ' connects without authentication.
            If strSMTPUser <> "" Then
                smtp.Credentials = New System.Net.NetworkCredential(strSMTPUser, strSMTPPass)
            End If
            smtp.Timeout = lngTime

            ' Only the value "1" turns on SSL/TLS.
            If strSMTPSSL = "1" Then
                smtp.EnableSsl = True
            End If

            If Me.PvHTML = True Then mail.IsBodyHtml = True

            ' Reply headers are added when MessageID_2 is set. The sent References ends with
            ' MessageID_2, while SaveMail's stored copy ends it with PvMessageID.
            If Me.PvMessageID_2 <> "" Then
                mail.Headers.Add("References", PvReferences & " " & PvMessageID_2)

                mail.Headers.Add("In-Reply-To", PvMessageID_2)

            End If


            ' Send is synchronous, so the window does not respond until the server answers or the
            ' timeout runs out.
            smtp.Send(mail)

            If strSending = "1" Then
                fmS.lblStatus.Text = "メールを保存中..."
                fmS.pgb1.Value = 9
                fmS.Refresh()
            End If

            ' The copy is stored only after a successful send. SaveMail reports its own errors, so
            ' a failed copy shows a message while the send itself has already happened.
            SaveMail(FOLDERSEND, strHCharset, strSCharset, strBCharset, strSenderName, True)
            If frmMain.treFolders.SelectedNode.FullPath = "\" & PvAccount & "\" & FOLDERSEND Then
                frmMain.ReadIndexAndPreview(0, True, False)
            End If

            If strSending = "1" Then
                fmS.lblStatus.Text = ""
                fmS.pgb1.Value = 10
                fmS.Refresh()
            End If

            mail.Dispose()
            smtp.Dispose()

            fmS.Visible = False
            fmS.lblNum1.Text = 0
            fmS.lblNum2.Text = 0
            fmS.pgb1.Value = 0

            Me.tslSending.Text = "..."
            ' Records the mode of this send in the shared SENDHTML.
            SENDHTML = PvHTML
            Me.Close()
        Catch ex As Exception

            Dim ex2 As String = ""

            ' The inner exception text is added, since the outer message alone may not show the
            ' underlying cause.
            If IsNothing(ex.InnerException) = False Then
                ex2 = ex.InnerException.ToString()
            End If

            MsgBox("メールを送信中にエラーが発生しました。" & vbCrLf & ex.Message & vbCrLf & vbCrLf & ex2)

            ' On failure the MailMessage and client are disposed too and the progress window is
            ' reset, but the form stays open for another attempt.
            mail.Dispose()
            smtp.Dispose()

            fmS.Visible = False
            fmS.lblNum1.Text = 0
            fmS.lblNum2.Text = 0
            fmS.pgb1.Value = 0

            Me.tslSending.Text = "..."
        End Try

    End Sub

    ''' <summary>
    ''' An empty PvFilePath means the window has not been saved or sent yet, so closing asks
    ''' Yes/No/Cancel: Cancel keeps the window open, and Yes stores a draft. The window layout is
    ''' written to defaultW.txt whenever the close is not cancelled.
    ''' </summary>
    Private Sub frmNewMail_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        If PvFilePath = "" Then
            Dim result As DialogResult = MessageBox.Show("作成中のメールを保存しますか？", "保存の確認", MessageBoxButtons.YesNoCancel)

            If result = System.Windows.Forms.DialogResult.Cancel Then
                e.Cancel = True
                Return
            End If

            If result = System.Windows.Forms.DialogResult.Yes Then
                SaveMailPre()
            End If

        End If

        ' PvAddressMini is Nothing when no address lookup has happened; the empty Catch absorbs
        ' that.
        Try

            PvAddressMini.Close()

        Catch ex As Exception

        End Try

        Dim strFileDef As String
        strFileDef = ROOTPATH & "\defaultW.txt"

        Dim formt As String
        Dim html As String
        Dim attach As String
        Dim charsetmime As String

        formt = "0"
        ' "1" means maximized, the value Load checks.
        If Me.WindowState = FormWindowState.Maximized Then
            formt = "1"
        Else
            formt = "0"
        End If

        html = "0"
        If PvHTML = True Then
            html = "1"
        End If

        ' "0" records a visible panel, matching how Load reads the key.
        If tsbAttach.Checked = True Then
            attach = "0"
        Else
            attach = "1"
        End If

        If tsbCharset.Checked = True Then
            charsetmime = "0"
        Else
            charsetmime = "1"
        End If

        ' Values are appended in the order of the key list passed to WriteSettings, each followed
        ' by a comma.
        Dim strValue As System.Text.StringBuilder = New System.Text.StringBuilder

        strValue.Append(Me.Location.X.ToString() & ",")
        strValue.Append(Me.Location.Y.ToString() & ",")
        strValue.Append(Me.Width.ToString() & ",")
        strValue.Append(Me.Height.ToString() & ",")
        strValue.Append(formt & ",")
        strValue.Append(html & ",")
        strValue.Append(attach & ",")
        strValue.Append(charsetmime & ",")


        WriteSettings(strFileDef, "FormX,FormY,FormWidth,FormHeight,WindowState,HTML,Attach,CharsetMIME", strValue.ToString())


    End Sub

    Private Sub btnAddress_Click(sender As Object, e As EventArgs) Handles btnAddress.Click
        AddressSelect()
    End Sub

    Private Sub btnCC_Click(sender As Object, e As EventArgs) Handles btnCC.Click
        AddressSelect(1)
    End Sub

    Private Sub btnBcc_Click(sender As Object, e As EventArgs) Handles btnBcc.Click
        AddressSelect(2)
    End Sub


    ''' <summary>
    ''' Opens the address picker with the current contents of all three boxes. intT is passed on
    ''' unchanged: 0 from the To button, 1 from Cc and 2 from Bcc. On OK all three boxes are
    ''' replaced, so edits made to any list in the dialog are kept.
    ''' </summary>
    Private Sub AddressSelect(Optional intT As Integer = 0)

        Dim fasx As frmAddressSelect
        fasx = New frmAddressSelect(Me.txtAddress.Text, Me.txtCC.Text, Me.txtBCC.Text, intT)
        fasx.ShowDialog()

        If fasx.OKCancel = True Then
            Me.txtAddress.Text = fasx.Address
            Me.txtCC.Text = fasx.Cc
            Me.txtBCC.Text = fasx.Bcc

        End If

        fasx.Close()

    End Sub


    ''' <summary>
    ''' Toggles the attachment panel. Hiding it gives Panel2's height to txtMain and moves txtMain
    ''' to y=132; showing it takes the height back and moves txtMain to y=209. These positions must
    ''' match the layout Load applies.
    ''' </summary>
    Private Sub tbsAttach_Click(sender As Object, e As EventArgs) Handles tsbAttach.Click
        If tsbAttach.Checked = True Then
            tsbAttach.Checked = False

            Panel2.Visible = False
            txtMain.Height += Panel2.Height
            txtMain.Location = New Point(txtMain.Location.X, 132)
        Else

            tsbAttach.Checked = True

            Panel2.Visible = True
            txtMain.Height -= Panel2.Height
            txtMain.Location = New Point(txtMain.Location.X, 209)
        End If

    End Sub

    ''' <summary>
    ''' Toggles the charset/MIME panel; only txtMain's height changes, not its position.
    ''' </summary>
    Private Sub tbsCharset_Click(sender As Object, e As EventArgs) Handles tsbCharset.Click

        If tsbCharset.Checked = True Then
            tsbCharset.Checked = False
            Panel1.Visible = False
            txtMain.Height += Panel1.Height
        Else
            tsbCharset.Checked = True
            Panel1.Visible = True
            txtMain.Height -= Panel1.Height

        End If

    End Sub

    ''' <summary>
    ''' Switches between the plain text box and a browser preview. Showing the preview asks for
    ''' confirmation unless that warning has been turned off. It then writes the current text to a
    ''' temporary HTML file, calls CreateHTML to prepare the source mail's HTML part, and points
    ''' webMain1 at the file.
    ''' </summary>
    Private Sub tsbHTML_Click(sender As Object, e As EventArgs) Handles tsbHTML.Click

        Dim strFilePathHTML As String
        Dim intFile As Integer
        Dim WebIsVisible As Boolean
        WebIsVisible = False

        If tsbHTML.Checked = True Then
            tsbHTML.Checked = False
            tsbHTML.Text = "テキストメール表示"
            txtMain.Visible = True
            webMain1.Visible = False


        Else
            ' Declining ends the handler. Ticking "never show" clears the global flag and stores
            ' "0" for AlertOpenHTML in ENVFILE.
            If ALERTOPENHTML = True Then

                Dim frmAlert As New frmAlertHTML
                frmAlert.ShowDialog()

                If frmAlert.YesNo = False Then
                    frmAlert.Dispose()
                    Exit Sub
                End If

                If frmAlert.NeverShow = True Then
                    ALERTOPENHTML = False
                    WriteSettings(ENVFILE, "AlertOpenHTML", "0")
                End If

                frmAlert.Dispose()

            End If


            ' A mail without a file name gets a timestamp-plus-random name here. It is kept in
            ' PvFileName, so later previews reuse the same folder.
            If Me.PvFileName = "" Then
                WebIsVisible = True
                Dim rd As System.Random = New System.Random()
                Me.PvFileName = Format(Now(), "yyyyMMddHHmmss") & rd.Next(9999).ToString()

            End If

            Dim strPath As String
            ' One folder per mail under the temp directory, named after the mail file without
            ' ".txt". A failure to create it is shown in a message box.
            strPath = Path.GetTempPath() & "PuffMailer\" & PvFileName.Replace(".txt", "")
            If Directory.Exists(strPath) = False Then

                Try
                    Directory.CreateDirectory(strPath)
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
            End If

            ' The first preview writes temp.html in that folder; later ones overwrite whatever
            ' file the browser already shows.
            If IsNothing(webMain1.Source) = True Then
                strFilePathHTML = strPath & "\" & "temp.html"
            Else
                strFilePathHTML = webMain1.Source.LocalPath
            End If

            ' Same file-number output as SaveMail: the file is created or truncated and receives
            ' the body text as typed.
            intFile = FreeFile()
            FileOpen(intFile, strFilePathHTML, OpenMode.Output)
            Print(intFile, txtMain.Text)
            FileClose()

            CreateHTML()
            webMain1.Source = New Uri(strFilePathHTML)

            tsbHTML.Checked = True
            tsbHTML.Text = "WEBメール表示"
            txtMain.Visible = False

            ' Reload makes the browser reread the file even when Source points at the same path as
            ' before.
            webMain1.Reload()
            webMain1.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' Prepares the HTML part of the source mail for display. It reads the mail file in
    ''' DEFAULTRECEIVECODE and picks "temp.html" plus the attachments the page may reference, and
    ''' DecodeMail3 extracts temp.html. Each "cid:" reference is then replaced with the matching
    ''' attachment's file name, and the page is written back in the charset it was read with. Errors
    ''' are shown in a message box.
    ''' </summary>
    Private Sub CreateHTML()

        ' Without a decoded source mail there is nothing to prepare.
        If IsNothing(PvDM) Then Exit Sub

        Dim boolFindHTML As Boolean = False
        Dim strAttachNames As String = ""
        Dim stre As System.IO.StreamReader = Nothing
        Dim strAll As String = ""
        Dim strCharset As String = "ISO-2022-JP"

        Dim strContentIDS() As String
        ' Entries are parallel to PvDM.AttachNames; "X" or an empty entry means that attachment
        ' has no Content-ID.
        strContentIDS = PvDM.ContentIDS.ToString.Split(" ")

        Try

            stre = New StreamReader(PvFilePath, System.Text.Encoding.GetEncoding((DEFAULTRECEIVECODE)))

            ' ReadToEnd consumes the stream, so the loop body runs once.
            While (stre.Peek() >= 0)
                'まず、読み込む
                strAll = stre.ReadToEnd()
            End While

            stre.Close()
            stre = Nothing

            Dim mo As MailOpen = New MailOpen(strAll, "", "")
            ' boolFindHTML becomes True when "temp.html" is reached, so only attachments after it
            ' in list order are added. With [a.png, temp.html, b.gif, c.dat with a Content-ID] the
            ' list becomes "temp.html,b.gif,c.dat,"; a.png is left out because it comes first.
            For i = 0 To PvDM.AttachNamesJ.Count - 1
                If PvDM.AttachNamesJ(i) <> "" Then
                    If PvDM.AttachNames(i) = "temp.html" Then
                        boolFindHTML = True
                        strAttachNames &= PvDM.AttachNames(i) & ","
                    End If
                    If (boolFindHTML And (PvDM.AttachNames(i).ToLower.EndsWith(".gif") Or PvDM.AttachNames(i).ToLower.EndsWith(".jpg") Or PvDM.AttachNames(i).ToLower.EndsWith(".jpeg") Or PvDM.AttachNames(i).ToLower.EndsWith(".png") Or PvDM.AttachNames(i).ToLower.EndsWith(".bmp"))) Or (boolFindHTML And strContentIDS(i) <> "X" And strContentIDS(i) <> "") Then

                        strAttachNames &= PvDM.AttachNames(i) & ","

                    End If

                End If
            Next
            If boolFindHTML = True Then

                Dim dm3 As DecodeMail3 = New DecodeMail3(mo, strAttachNames, "", "", "", "")


                ' The result is the extracted page's path; an empty result leaves the page
                ' untouched.
                Dim strAttachFileName As String = dm3.OpenAttach("temp.html", "", Path.GetFileName(PvFilePath), -1, 0)


                If strAttachFileName <> "" Then

                    ' If no charset is declared, DEFAULTRECEIVECODE is used. A declared name that
                    ' GetEncoding does not know also falls back to it.
                    If dm3.HTML_Charset = "" Then

                        stre = New StreamReader(strAttachFileName, System.Text.Encoding.GetEncoding((DEFAULTRECEIVECODE)))
                        strCharset = DEFAULTRECEIVECODE

                    Else
                        Try
                            stre = New StreamReader(strAttachFileName, System.Text.Encoding.GetEncoding(dm3.HTML_Charset))
                            strCharset = dm3.HTML_Charset
                        Catch ex As Exception
                            stre = New StreamReader(strAttachFileName, System.Text.Encoding.GetEncoding(DEFAULTRECEIVECODE))
                            strCharset = ""
                        End Try

                    End If

                    While (stre.Peek() >= 0)
                        'まず、読み込む
                        strAll = stre.ReadToEnd()
                    End While

                    ' The file is written back below in the charset it was read in.
                    Dim encHTML As System.Text.Encoding = stre.CurrentEncoding
                    stre.Close()
                    stre = Nothing


                    ' Both "cid:" and "CID:" are rewritten, so src="cid:id1" becomes src="b.gif"
                    ' when id1 is the Content-ID at b.gif's position. Mixed case such as "Cid:" is
                    ' left as it is.
                    For i = 0 To (strContentIDS.Count) - 1

                        If strContentIDS(i).ToString() <> "X" Then
                            strAll = strAll.Replace("cid:" & strContentIDS(i).ToString(), PvDM.AttachNames(i))
                            strAll = strAll.Replace("CID:" & strContentIDS(i).ToString(), PvDM.AttachNames(i))

                        End If
                    Next

                    Dim sw As StreamWriter = New StreamWriter(strAttachFileName, False, encHTML)
                    sw.Write(strAll)

                    sw.Close()
                    sw = Nothing

                    dm3 = Nothing
                End If

            End If


            GC.Collect()
        Catch ex As Exception

            MsgBox(ex.Message)

        End Try


    End Sub

    Private Sub 開くOToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 開くOToolStripMenuItem.Click
        AttachFileOpen()
    End Sub

    ''' <summary>
    ''' Lets the user choose a charset and MIME type first; a Code_Attach of "9999" skips opening.
    ''' </summary>
    Private Sub エンコードを指定して開くEToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles エンコードを指定して開くEToolStripMenuItem.Click
        Dim fe As frmEncodingA
        fe = New frmEncodingA

        fe.ShowDialog()

        If fe.Code_Attach <> "9999" Then
            AttachFileOpenE("", fe.MIME_Attach, fe.Code_Attach)
        End If
        fe.Dispose()
    End Sub

    ''' <summary>
    ''' Opens the selected attachments, refusing first when names are duplicated. If temp.html is
    ''' selected and no program was given, the page and each attachment with a Content-ID in its Tag
    ''' are extracted, the page's cid references are rewritten to those files, and the page is
    ''' opened. Otherwise each item is extracted through PvDM and opened by its default handler or
    ''' by strProgramPath, while local files open from their ToolTipText path.
    ''' </summary>
    Private Sub AttachFileOpen(Optional strProgramPath As String = "", Optional strMIME As String = "", Optional strCode As String = "")

        If AttachSameNameCheck(lvwAttach) = True Then
            MsgBox("同じ名前の添付ファイルが複数あるときは、一つずつしか開くことができません。")
            Exit Sub
        End If

        If lvwAttach.SelectedItems.Count > 0 Then
            If ALERTOPENATTACH = True Then

                Dim frmAlert As New frmAlertAttach
                frmAlert.ShowDialog()

                If frmAlert.YesNo = False Then
                    Exit Sub
                End If

                If frmAlert.NeverShow = True Then
                    ALERTOPENATTACH = False
                    WriteSettings(ENVFILE, "AlertOpenAttach", "0")
                End If

                frmAlert.Dispose()

            End If

            Dim boolHTML As Boolean = False

            Dim aryMailAddObject As ArrayList = New ArrayList()
            Dim aryMailAddString As ArrayList = New ArrayList()
            Dim strSelectedMailAdd As String = ""

            ' HTML mode needs temp.html among the selection and no chosen program.
            For Each itemX As ListViewItem In lvwAttach.SelectedItems
                If GetFileNameOnly(itemX.Text) = "temp.html" And strProgramPath = "" Then
                    boolHTML = True
                    Exit For
                End If
            Next

            For i = 0 To lvwAttach.Items.Count - 1
                Dim strUrm As String = lvwAttach.Items(i).Text
                strUrm = GetFileNameOnly(strUrm)

                ' Collects the selected items and, in HTML mode, also each item whose Tag holds a
                ' Content-ID (anything but "X" or empty). Bare names and Tags are kept at the same
                ' index in the two lists.
                If lvwAttach.Items(i).Selected = True Or (boolHTML And (lvwAttach.Items(i).Tag <> "X" And lvwAttach.Items(i).Tag <> "")) Then
                    strSelectedMailAdd &= (strUrm & ",")
                    aryMailAddObject.Add(lvwAttach.Items(i).Tag)
                    aryMailAddString.Add(strUrm)

                End If

            Next

            Dim stre As System.IO.StreamReader = Nothing
            Dim strAll As String = ""

            stre = Nothing


            ' Without a file path, the mail text stays empty.
            If PvFilePath <> "" Then
            stre = New StreamReader(PvFilePath, System.Text.Encoding.GetEncoding((DEFAULTRECEIVECODE)))
            While (stre.Peek() >= 0)
                'まず、読み込む
                strAll = stre.ReadToEnd()
            End While
            stre.Close()
            stre = Nothing
            End If


            Dim mo As MailOpen = New MailOpen(strAll, "", "")

            ' dm3 is built from the selection and the chosen charset/MIME, but extraction below
            ' goes through PvDM; in this method dm3 supplies only HTML_Charset.
            Dim dm3 As DecodeMail3 = New DecodeMail3(mo, strSelectedMailAdd, "", strCode, "", strMIME)

            For Each itemY As ListViewItem In lvwAttach.SelectedItems
                If itemY.ToolTipText = "" Then
                    Dim strUrm2 As String = itemY.Text
                    strUrm2 = GetFileNameOnly(strUrm2)

                    If boolHTML = False Then
                        If strProgramPath = "" Then

                            ShellProcess.Start(PvDM.OpenAttach(strUrm2, "", PvFileName, itemY.Index, 0))

                        Else
                            ShellProcess.Start(strProgramPath, (PvDM.OpenAttach(strUrm2, "", PvFileName, itemY.Index, 0)))
                        End If
                    Else
                        Dim strTmp As String = ""
                        ' Extracts each collected attachment into place and keeps only the page's
                        ' own path for rewriting and opening.
                        For Each strAttachFile As String In aryMailAddString
                            If strAttachFile = "temp.html" Then
                                strTmp = PvDM.OpenAttach(strAttachFile, "", PvFileName, -1, 0)
                            Else
                                PvDM.OpenAttach(strAttachFile, "", PvFileName, -1, 0)

                            End If
                        Next

                        Dim strDisp As String = ""

                        If dm3.HTML_Charset = "" Then
                            stre = New StreamReader(strTmp, System.Text.Encoding.GetEncoding((DEFAULTRECEIVECODE)))
                        Else
                            Try
                                stre = New StreamReader(strTmp, System.Text.Encoding.GetEncoding((dm3.HTML_Charset)))
                            Catch ex As Exception
                                stre = New StreamReader(strTmp, System.Text.Encoding.GetEncoding((DEFAULTRECEIVECODE)))
                            End Try

                        End If
                        While (stre.Peek() >= 0)
                            'まず、読み込む
                            strDisp = stre.ReadToEnd()
                        End While
                        ' The file is written back below in the charset it was read in.
                        Dim encHTML As System.Text.Encoding = stre.CurrentEncoding
                        stre.Close()
                        stre = Nothing

                        Try

                            ' Rewrites cid references using the parallel lists: the Tag at index i
                            ' is the Content-ID, and the name at index i replaces it.
                            For i = 0 To aryMailAddObject.Count - 1
                                If IsNothing(aryMailAddObject(i)) = False Then
                                    If aryMailAddObject(i).ToString() <> "X" Then
                                        strDisp = strDisp.Replace("cid:" & aryMailAddObject(i).ToString(), aryMailAddString(i))
                                        strDisp = strDisp.Replace("CID:" & aryMailAddObject(i).ToString(), aryMailAddString(i))

                                    End If
                                End If
                            Next


                            Dim sw As StreamWriter = New StreamWriter(strTmp, False, encHTML)
                            sw.Write(strDisp)

                            sw.Close()
                            sw = Nothing

                            If strProgramPath = "" Then
                                ShellProcess.Start(strTmp)
                            Else
                                ShellProcess.Start(strTmp)
                            End If
                        Catch ex As Exception
                            MsgBox(ex.Message)
                        End Try

                    End If
                Else
                    ShellProcess.Start(itemY.ToolTipText)


                End If


            Next

            aryMailAddObject = Nothing
            aryMailAddString = Nothing

            mo = Nothing
            dm3 = Nothing

        End If
    End Sub


    ''' <summary>
    ''' Opens each selected attachment decoded with the charset and MIME type chosen in
    ''' frmEncodingA. For a saved mail the file is reread as UTF-8 for each item and decoded by a
    ''' new DecodeMail3. strSelectedMailAdd grows with each item, so later decoders also receive the
    ''' names of earlier items.
    ''' </summary>
    Private Sub AttachFileOpenE(Optional strProgramPath As String = "", Optional strMIME As String = "", Optional strCode As String = "")
        If lvwAttach.SelectedItems.Count > 0 Then
            If ALERTOPENATTACH = True Then

                Dim frmAlert As New frmAlertAttach
                frmAlert.ShowDialog()

                If frmAlert.YesNo = False Then
                    Exit Sub
                End If

                If frmAlert.NeverShow = True Then
                    ALERTOPENATTACH = False
                    WriteSettings(ENVFILE, "AlertOpenAttach", "0")
                End If

                frmAlert.Dispose()

            End If
            Dim stre As System.IO.StreamReader = Nothing
            Dim strAll As String = ""
            Dim strSelectedMailAdd As String = ""

            stre = Nothing


            Try
                For Each item As ListViewItem In lvwAttach.SelectedItems

                    If PvFilePath <> "" Then
                        strSelectedMailAdd &= GetFileNameOnly(item.Text) & ","

                        stre = New StreamReader(PvFilePath, System.Text.Encoding.GetEncoding(("UTF-8")))
                        While (stre.Peek() >= 0)
                            'まず、読み込む
                            strAll = stre.ReadToEnd()
                        End While
                        Dim mo As MailOpen = New MailOpen(strAll, "", "")
                        Dim dm3 As DecodeMail3 = New DecodeMail3(mo, strSelectedMailAdd, "", strCode, "", strMIME)


                        If strProgramPath = "" Then
                            ShellProcess.Start(dm3.OpenAttach(item.Text, "", "", -1, 0))
                        Else
                            ShellProcess.Start(strProgramPath, (dm3.OpenAttach(item.Text, "", "", -1, 0)))
                        End If
                        mo.Dispose()
                        dm3.Dispose()
                        mo = Nothing
                        dm3 = Nothing
                        GC.Collect()
                    Else

                        ' For a mail with no file path, the item's ToolTipText path is opened.
                        ShellProcess.Start(item.ToolTipText)

                    End If
                Next

            Catch ex As Exception

                Try
                    stre.Close()
                    stre = Nothing
                Catch

                End Try
                MsgBox("添付ファイルを開く際にエラーが起きました。" & vbCrLf & ex.Message)
            End Try

            Try

            Catch ex As Exception

                stre.Close()
                stre = Nothing


            End Try
        End If

    End Sub

    ''' <summary>
    ''' Opens the tag helper as a non-modal window owned by this form, placed to the right of and
    ''' above txtMain's top-left corner. Each click opens a new one.
    ''' </summary>
    Private Sub tsbTag_Click(sender As Object, e As EventArgs) Handles tsbTag.Click
        Dim frmH As frmHTML
        frmH = New frmHTML


        frmH.Location = New Point(txtMain.Location.X + 280, txtMain.Location.Y - 50)
        frmH.Owner = Me
        frmH.Activate()
        frmH.Show()

    End Sub

    ''' <summary>
    ''' Flips between text and HTML composing. The caption "TEXTメール作成に切り替え" set for HTML mode is the
    ''' one Load checks to start in HTML mode, so the two literals must stay equal. The border style
    ''' gives a visible cue of the current mode.
    ''' </summary>
    Private Sub tsbType_Click(sender As Object, e As EventArgs) Handles tsbType.Click
        If PvHTML = True Then
            PvHTML = False
            Dim bmp As Bitmap = My.Resources.html
            tsbType.Image = bmp
            tsbType.Text = "HTMLメール作成に切り替え"
            tslSending.Text = "現在の作成モード:TEXT"
            txtMain.BorderStyle = BorderStyle.FixedSingle
        Else
            PvHTML = True
            Dim bmp As Bitmap = My.Resources.text
            tsbType.Image = bmp
            tsbType.Text = "TEXTメール作成に切り替え"
            tslSending.Text = "現在の作成モード:HTML"
            txtMain.BorderStyle = BorderStyle.Fixed3D
        End If

    End Sub

    ''' <summary>
    ''' Uses the attachment file dialog to pick the program that should open the selected
    ''' attachments.
    ''' </summary>
    Private Sub プログラムから開くQToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles プログラムから開くQToolStripMenuItem.Click
        Dim Result As DialogResult
        Result = OpenFileDialogAttach.ShowDialog()

        If Result = DialogResult.Cancel Then
            Exit Sub

        Else
            Dim strPath As String = OpenFileDialogAttach.FileName
            AttachFileOpen(strPath)

        End If
    End Sub

    ''' <summary>
    ''' Saves each selected attachment to a path chosen in its own dialog. With a source mail file,
    ''' PvDM.OpenAttach writes the attachment to that path. Otherwise the local file is copied from
    ''' its ToolTipText path, overwriting an existing target.
    ''' </summary>
    Private Sub 保存SToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 保存SToolStripMenuItem.Click

        Dim strName As String = ""

        For Each itemX As ListViewItem In lvwAttach.SelectedItems

            strName = GetFileNameOnly(itemX.Text)

            SaveFileDialogAttach.FileName = strName

            Dim Result As DialogResult
            Result = SaveFileDialogAttach.ShowDialog()

            If Result <> DialogResult.Cancel Then

                If PvFilePath <> "" Then
                    Try
                        PvDM.OpenAttach(itemX.Text, SaveFileDialogAttach.FileName, "", itemX.Index, 0)
                        GC.Collect()
                    Catch ex As Exception

                        MsgBox("添付ファイルを保存中にエラーが発生しました。" & vbCrLf & ex.Message)
                    End Try
                Else
                    Try
                        File.Copy(itemX.ToolTipText, SaveFileDialogAttach.FileName, True)

                    Catch ex As Exception

                        MsgBox("添付ファイルを保存中にエラーが発生しました。" & vbCrLf & ex.Message)
                    End Try
                End If
            End If
        Next

    End Sub

    Private Sub txtMain_GotFocus(sender As Object, e As EventArgs) Handles txtMain.GotFocus

    End Sub

    Private Sub 検索SToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 検索SToolStripMenuItem.Click
        ShowFind()
    End Sub

    ''' <summary>
    ''' Ctrl+F opens the find window, and Ctrl+A selects the whole body.
    ''' </summary>
    Private Sub txtMain_KeyDown(sender As Object, e As KeyEventArgs) Handles txtMain.KeyDown
        If e.KeyCode = Keys.F Then
            If e.Control = True Then
                ShowFind()
            End If
        ElseIf e.KeyCode = Keys.A Then
            If e.Control = True Then
                txtMain.SelectAll()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each call creates a new non-modal find window owned by this form, placed like the tag
    ''' helper.
    ''' </summary>
    Private Sub ShowFind()

        Dim fFind As frmFind
        fFind = New frmFind
        fFind.Owner = Me


        fFind.Location = New Point(txtMain.Location.X + 280, txtMain.Location.Y - 50)
        fFind.Activate()
        fFind.Show()
    End Sub

    Private Sub 切り取りTToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 切り取りTToolStripMenuItem.Click
        txtMain.Cut()
    End Sub

    Private Sub コピーCToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles コピーCToolStripMenuItem.Click
        txtMain.Copy()
    End Sub

    Private Sub 貼り付けPToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 貼り付けPToolStripMenuItem.Click
        txtMain.Paste()
    End Sub

    Private Sub 削除DToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles 削除DToolStripMenuItem1.Click
        ' Replacing the selection with an empty string deletes it without touching the clipboard.
        txtMain.SelectedText = ""
    End Sub

    ''' <summary>
    ''' On a right click, decides which context menu entries to show. The token around the caret
    ''' runs from after the last space or line break before it up to the next line break; if it
    ''' contains "http", the URL entry is shown. Otherwise the run of address characters around the
    ''' caret shows the mail entries when it contains "@".
    ''' </summary>
    Private Sub txtMain_MouseDown(sender As Object, e As MouseEventArgs) Handles txtMain.MouseDown

        If e.Button = MouseButtons.Right Then


            Dim I As Integer
            I = txtMain.GetCharIndexFromPosition(New Point(e.X, e.Y))
            ' Read before Focus: Mono selects the whole text when the box takes the focus.
            Dim intSelLength As Integer = txtMain.SelectionLength

            txtMain.Focus()

            ' An existing selection is kept; otherwise the caret moves to the clicked character,
            ' so the checks below look at what was clicked.
            If intSelLength <= 0 Then

                txtMain.Select(I, 0)

            End If


            Dim strText As String = txtMain.Text
            Dim curPos As Integer = txtMain.SelectionStart

            If curPos < 0 Then
                tsmURL.Visible = False
                tsmMail.Visible = False

                Exit Sub
            End If

            ' カーソル位置の１行分をコピーする
            Dim pos2 As Integer = strText.LastIndexOf(" ", curPos) + 1
            ' The token starts after whichever comes later, the last space or the last CRLF, at or
            ' before the caret.
            If pos2 < strText.LastIndexOf(vbCrLf, curPos) + 1 Then
                pos2 = strText.LastIndexOf(vbCrLf, curPos) + 1
            End If
            Dim posX As Integer = strText.IndexOf(vbCrLf, curPos)


            If Not posX > strText.IndexOf(vbCrLf, curPos) Then
                posX = strText.IndexOf(vbCrLf, curPos)
                If posX = -1 Then
                    posX = strText.Length
                End If
            End If

            Dim rev As String = strText.Substring(pos2, posX - pos2)


            If rev <> "" Then
                If rev.IndexOf("http") > -1 Then
                    tsmURL.Visible = True
                    Exit Sub
                Else
                    tsmURL.Visible = False
                End If
            End If

            Dim revBefore As String = ""
            Dim revAfter As String = ""

            Dim intI As Integer = 0

            Dim booHitb As Boolean = False
            Dim booHita As Boolean = False
            Dim Mailadd As String = ""

            While booHitb = False Or booHita = False

                If curPos - intI < 0 Then
                    pos2 = 0
                    booHitb = True
                End If

                If curPos + intI >= strText.Length Then
                    posX = strText.Length
                    booHita = True
                End If

                If booHitb = False Then
                    ' At caret position 0, the backward side is settled on the next pass by the
                    ' text-start check above.
                    If curPos > 0 Then
                        revBefore = strText.Substring(curPos - intI, 1)
                        If System.Text.RegularExpressions.Regex.IsMatch(revBefore, "[-_.a-zA-Z0-9@]") = False Then
                            pos2 = curPos - intI + 1
                            booHitb = True
                        End If
                    End If
                End If

                If booHita = False Then

                    revAfter = strText.Substring(curPos + intI, 1)
                    If System.Text.RegularExpressions.Regex.IsMatch(revAfter, "[-_.a-zA-Z0-9@]") = False Then
                        posX = curPos + intI
                        booHita = True
                    End If
                End If
                intI = intI + 1
            End While


            ' When the caret sits on a non-address character, both sides stop on the first pass
            ' with posX one less than pos2. Substring then throws on the negative length, and
            ' Mailadd stays empty.
            Try
                Mailadd = strText.Substring(pos2, posX - pos2)
            Catch ex As Exception

            End Try

            If Mailadd <> "" And Mailadd.IndexOf("@") > -1 Then
                tsmMail.Visible = True
                tsmAddress.Visible = True

            Else
                tsmMail.Visible = False
                tsmAddress.Visible = False

            End If

        End If
    End Sub

    Private Sub tsmURL_Click(sender As Object, e As EventArgs) Handles tsmURL.Click
        Dim ste As String = ""

        Dim target As String = txtMain.Text
        Dim curPos As Integer = txtMain.SelectionStart

        If curPos < 0 Then
            Exit Sub
        End If

        Dim aheadText As String = target.Substring(0, Math.Min(curPos + 5, target.Length))
        Dim posi As Integer = aheadText.LastIndexOf("http")
        Dim pose As Integer = target.IndexOf(vbCrLf, curPos)

        If pose = -1 Then
            pose = target.IndexOf(" ", curPos)
        End If
        If pose = -1 Then
            pose = target.Length
        End If

        Try
            ste = target.Substring(posi, pose - posi)
            Dim strdiv As String = ""

            While ste.Length > 0
                strdiv = ste.Substring(ste.Length - 1, 1)
                If System.Text.RegularExpressions.Regex.IsMatch(strdiv, "[-_.!~*'()a-zA-Z0-9;/?:@&=+$,%#]") = True Then
                    Exit While
                End If
                ste = ste.Substring(0, ste.Length - 1)
            End While
        Catch ex As Exception

            ' Without an "http" before the caret, posi is -1 and Substring throws; the message is
            ' shown and the URL stays empty.
            MsgBox(ex.Message)
            ste = ""
        End Try
        ' The confirmation dialog receives the URL, and its ModifiedURL replaces it. "Never show"
        ' is stored as "0" for AlertBrowser.
        If ALERTBROWSER = True Then
            Dim ab As New frmAlertB(ste)
            ab.ShowDialog()

            If ab.YesNo = False Then
                Exit Sub
            End If

            If ab.NeverShow = True Then
                ALERTBROWSER = False
                WriteSettings(ENVFILE, "AlertBrowser", "0")
            End If
            ste = ab.ModifiedURL
            ab.Dispose()
        End If


        If ste <> "" Then
            ShellProcess.Start(ste)
        End If
    End Sub

    ''' <summary>
    ''' Shows each selected item's Tag: "X" for a file added from disk, or whatever other code
    ''' stored there, such as the extracted path Send2 sets.
    ''' </summary>
    Private Sub TagTToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TagTToolStripMenuItem.Click
        For Each item As ListViewItem In lvwAttach.SelectedItems
            MsgBox(item.Tag)
        Next
    End Sub

    ''' <summary>
    ''' Shows each selected item's ToolTipText: the full path of a file added from disk, or empty
    ''' for a source-mail attachment.
    ''' </summary>
    Private Sub ToolchipToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ToolchipToolStripMenuItem.Click
        For Each item As ListViewItem In lvwAttach.SelectedItems
            MsgBox(item.ToolTipText)
        Next
    End Sub

    Private Sub lvwAttach_DoubleClick(sender As Object, e As EventArgs) Handles lvwAttach.DoubleClick
        AttachFileOpen()
    End Sub

    ''' <summary>
    ''' Prints the subject, sender, date and body. The text is prepared in PvAllString only after
    ''' the dialog is confirmed, and PrintDocument1.Print then raises PrintPage once per page.
    ''' </summary>
    Private Sub tsbPrint_Click(sender As Object, e As EventArgs) Handles tsbPrint.Click

        Try

            PrintDocument1.DefaultPageSettings = PAGESETTING

            PrintDialog1.Document = PrintDocument1

            If PrintDialog1.ShowDialog() = DialogResult.OK Then

                Dim sw As System.Text.StringBuilder = New System.Text.StringBuilder

                sw.Append("件 名： " & txtSubject.Text & vbCrLf)
                sw.Append("差出人： " & lblFrom1.Text & vbCrLf)
                sw.Append("日　時： " & lblDatetime.Text & vbCrLf & vbCrLf)
                sw.Append(txtMain.Text)

                PvAllString = sw.ToString()

                sw = Nothing

                PrintDocument1.Print()
            End If

        Catch ex As Exception

            MsgBox("メールを印刷中にエラーが発生しました。" & vbCrLf & ex.Message)

        End Try


    End Sub


    ''' <summary>
    ''' Draws one page. The font name and size come from ENVFILE; MeasureString reports how many
    ''' characters fit, those are drawn, and the rest stays in PvAllString for the next page. With
    ''' 5,000 characters of which 1,800 fit, page one draws 1,800, keeps 3,200 and sets
    ''' HasMorePages.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage


        Dim strS() As String = ReadSettings(ENVFILE, "PrintFont,PrintFontSize").Split(",")
        ' A font size that cannot be converted to Single makes the conversion throw.
        Dim myFont As New Font(strS(0), CType(strS(1), Single))

        '描画領域
        Dim rect = New RectangleF(e.MarginBounds.Left, _
            e.MarginBounds.Top, _
            e.MarginBounds.Width, _
            e.MarginBounds.Height)

        '文字列(StringFormatに書式を指定する事も可)
        Dim sf As New StringFormat()
        '行数
        Dim line As Integer
        Dim letter As Integer

        'ページの幅と高さを取得
        Dim szArea As SizeF = New SizeF(e.MarginBounds.Width, _
            e.MarginBounds.Height - myFont.GetHeight(e.Graphics))
        SetPrintPoints(e.Graphics)
        '指定した書式で、ここに収まる最大の行数を求める
        e.Graphics.MeasureString(PvAllString, myFont, _
            szArea, sf, _
            letter, _
            line)
        ' letter is the character count MeasureString fitted into an area one line shorter than
        ' the drawing rectangle, so the drawn text stays inside that rectangle.
        Dim printText = PvAllString.Substring(0, letter)


        '指定した座標にTextを出力する
        e.Graphics.DrawString(printText, myFont, _
            Brushes.Black, _
            rect, _
            sf)

        If letter < PvAllString.Length Then
            PvAllString = PvAllString.Substring(letter)
            e.HasMorePages = True
        Else

            e.HasMorePages = False

        End If

    End Sub

    Private Sub tsmMail_Click(sender As Object, e As EventArgs) Handles tsmMail.Click
        GetAddress(0)
    End Sub

    Private Sub tsmAddress_Click(sender As Object, e As EventArgs) Handles tsmAddress.Click
        GetAddress(1)
    End Sub

    ''' <summary>
    ''' Acts on the address at the caret: intType 0 starts a new mail to it through frmMain, and 1
    ''' opens the address editor and appends the returned row to address.txt. The word is found with
    ''' the same outward scan as the right-click handler.
    ''' </summary>
    Private Sub GetAddress(intType As Integer)

        Dim Mailadd As String = ""

        Dim target As String = txtMain.Text
        Dim curPos As Integer = txtMain.SelectionStart

        If curPos < 0 Then
            Exit Sub
        End If


        ' カーソル位置の１単語を探す
        Dim word As String = ""
        Dim wordb As String = ""
        Dim wordHitb As Boolean = False
        Dim wordHita As Boolean = False
        Dim wordPosb As Integer
        Dim wordPosa As Integer
        Dim intI As Integer = 0

        While wordHitb = False Or wordHita = False

            If curPos - intI < 0 Then
                wordPosb = 0
                wordHitb = True
            End If

            If curPos + intI >= target.Length Then
                wordPosa = target.Length
                wordHita = True
            End If

            If wordHitb = False Then
                wordb = target.Substring(curPos - intI, 1)
                If System.Text.RegularExpressions.Regex.IsMatch(wordb, "[-_.a-zA-Z0-9@]") = False Then
                    wordHitb = True
                End If
                ' The start moves on every pass to just after the character examined. It ends one
                ' past the stopping character or, once the text start is passed, at 0.
                wordPosb = curPos - intI + 1
            End If

            If wordHita = False Then

                word = target.Substring(curPos + intI, 1)
                If System.Text.RegularExpressions.Regex.IsMatch(word, "[-_.a-zA-Z0-9@]") = False Then
                    wordHita = True
                End If
                wordPosa = curPos + intI
            End If
            intI = intI + 1
        End While


        Try
            ' A caret on a non-address character gives a negative length, so Substring throws and
            ' Mailadd stays empty.
            Mailadd = target.Substring(wordPosb, wordPosa - wordPosb)
        Catch ex As Exception

        End Try

        If Mailadd <> "" And Mailadd.IndexOf("@") > -1 Then
            If intType = 0 Then
                frmMain.CreateNewMail(Mailadd)
            Else
                Dim fae As New frmAddressEdit("", Mailadd, "", "全てのアドレス", False)
                fae.Text = "新規アドレス作成"
                fae.ShowDialog()

                ' Only a non-empty NewRow is appended.
                If fae.NewRow <> "" Then

                    Try
                        Dim FF As Integer
                        FF = FreeFile()

                        ' OpenMode.Append adds to the end of the file, and the explicit CRLF puts
                        ' each new row on its own line.
                        FileOpen(FF, ROOTPATH & "\address.txt", OpenMode.Append)
                        Print(FF, fae.NewRow & vbCrLf)
                        FileClose()
                    Catch ex As Exception

                        MsgBox("アドレスファイル(address.txt)の更新に失敗しました。" & vbCrLf & ex.Message)
                    End Try
                End If
                fae.Close()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Enter in To, Cc or Bcc completes the last address being typed.
    ''' </summary>
    Private Sub txtAddress_KeyDown(sender As Object, e As KeyEventArgs) Handles txtAddress.KeyDown
        If e.KeyCode = Keys.Enter Then
            SearchAddress(txtAddress)
        End If
    End Sub


    Private Sub txtCC_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCC.KeyDown
        If e.KeyCode = Keys.Enter Then
            SearchAddress(txtCC)
        End If
    End Sub

    Private Sub txtBCC_KeyDown(sender As Object, e As KeyEventArgs) Handles txtBCC.KeyDown
        If e.KeyCode = Keys.Enter Then
            SearchAddress(txtBCC)
        End If
    End Sub

    ''' <summary>
    ''' Looks up only the text after the last comma. No match leaves the box unchanged, one match
    ''' replaces that piece at once, and several open the picker and replace the piece with the
    ''' chosen address. With "a@x,ta", "ta" is searched, and the box becomes "a@x," plus the match
    ''' with the caret at the end.
    ''' </summary>
    Private Sub SearchAddress(ByRef txtA As TextBox)

        If IsNothing(PvAddressMini) Then
            PvAddressMini = New frmAddressMini
        End If
        Dim strTarget As String
        strTarget = txtA.Text
        Dim lastComma As Integer = strTarget.LastIndexOf(",")
        If lastComma = -1 Then
            PvAddressMini.AddressSelect(strTarget)
        Else
            PvAddressMini.AddressSelect(strTarget.Substring(lastComma + 1, strTarget.Length - lastComma - 1))
        End If

        If PvAddressMini.AddressCount = 0 Then Exit Sub
        If PvAddressMini.AddressCount = 1 Then
            If lastComma > -1 Then
                txtA.Text = strTarget.Substring(0, lastComma + 1)
            Else
                txtA.Text = ""
            End If
            txtA.Text = txtA.Text & PvAddressMini.Address
            txtA.Select(txtA.Text.Length, 0)
        Else
            PvAddressMini.ShowDialog()
            If PvAddressMini.Address <> "" Then
                If lastComma > -1 Then
                    txtA.Text = strTarget.Substring(0, lastComma + 1)
                Else
                    txtA.Text = ""
                End If

                txtA.Text = txtA.Text & PvAddressMini.Address
                txtA.Select(txtA.Text.Length, 0)

            End If
        End If

    End Sub

    Private Sub cmbCode_a_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbCode_a.SelectedIndexChanged
        If Me.cmbCode_a.SelectedItem.ToString() = "その他" Then
            Me.txtCode_a.Enabled = True
        Else
            Me.txtCode_a.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Set by the caller before the mail is sent or saved; SaveMail uses it for the stored
    ''' References and the draft index.
    ''' </summary>
    Public WriteOnly Property MessageID As String
        Set(value As String)
            Me.PvMessageID = value
        End Set
    End Property

    ''' <summary>
    ''' Set by the caller; Send2 uses it for In-Reply-To and the sent References.
    ''' </summary>
    Public WriteOnly Property MessageID_2 As String
        Set(value As String)
            Me.PvMessageID_2 = value
        End Set
    End Property

    ''' <summary>
    ''' Set by the caller; it becomes the front of the References chain in both the sent message and
    ''' the stored copy.
    ''' </summary>
    Public WriteOnly Property References As String
        Set(value As String)
            Me.PvReferences = value
        End Set
    End Property

End Class
