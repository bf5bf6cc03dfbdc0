Option Compare Text
Imports System.Web
Imports Microsoft.Web.WebView2
Imports System.IO


Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Public Sub ShowMail3(ByVal intType As Integer,
                         ByRef dgvM As DataGridView, ByVal strAccount As String,
                         ByVal strFilePath As String, ByVal booHTML As Boolean,
                         Optional ByVal strCodeH As String = "",
                         Optional ByVal strCodeB As String = "",
                         Optional ByVal strCodeA As String = "",
                         Optional ByVal strMIMEH As String = "",
                         Optional ByVal strMIMEB As String = "",
                         Optional ByVal strMIMEA As String = "",
                         Optional ByVal booAll As Boolean = False)
        If PvCURRENTACCOUNT = "" Then
            MsgBox("アカウントが選択されていません。")
            Exit Sub
        End If

        Dim FileIn As StreamReader = Nothing
        Dim f_read As String = ""

        Dim strReturnSubject As String = ""
        Dim strForwardSubject As String = ""
        Dim strReturnQuote As String = ""
        Dim strForwardQuote As String = ""
        Dim strReturnPrefix As String = ""
        Dim strForwardPrefix As String = ""
        Dim intSignaturePosi As Integer = 0

        ' ReadSettings hands back the requested keys as one comma-joined string, so indexes 0 to 6
        ' follow the key order in the request. A first value of "-1" means the settings could not
        ' be read. In that case every prefix and quote stays empty and the signature position
        ' stays 0.
        Dim strAccountInfo As String() = ReadSettings(ROOTPATH & "\" & strAccount & "\send.txt", "ReturnSubject,ForwardSubject,ReturnQuote,ForwardQuote,ReturnPrefix,ForwardPrefix,SignaturePosi").Split(",")
        If strAccountInfo(0) <> "-1" Then
            strReturnSubject = strAccountInfo(0)
            strForwardSubject = strAccountInfo(1)
            strReturnQuote = strAccountInfo(2)
            strForwardQuote = strAccountInfo(3)
            strReturnPrefix = strAccountInfo(4)
            strForwardPrefix = strAccountInfo(5)
            ' Val returns 0 for a non-numeric value, and 0 selects the signature-at-bottom branch
            ' later.
            intSignaturePosi = Val(strAccountInfo(6))
        End If
        Dim intPosi As Integer = -1
        strAccountInfo = Nothing
        '署名ファイルを読み込む
        Dim f_Signature As String = ""
        Try
            If File.Exists(ROOTPATH & "\" & strAccount & "\signature.txt") Then
                ' The signature file is always read as Shift-JIS, whatever DEFAULTRECEIVECODE
                ' says. ReadToEnd empties the stream, so the Peek loop runs at most once.
                FileIn = New StreamReader(ROOTPATH & "\" & strAccount & "\signature.txt", System.Text.Encoding.GetEncoding("Shift-jis"))
                While FileIn.Peek() >= 0
                    f_Signature = FileIn.ReadToEnd()
                End While
            End If
            ' When there is no signature file, FileIn is still Nothing here. The Catch below
            ' absorbs the resulting exception, and f_Signature stays empty.
            FileIn.Close()
            FileIn = Nothing
        Catch
            Try
                FileIn.Close()
                FileIn = Nothing
            Catch
            End Try
        End Try
        '開封の色を読み込む
        Dim OldMailColor As String = ReadSetting(ROOTPATH & "\" & strAccount & "\receive.txt", "OldMailColor")
        ' Collects the file names of rows that this call turns from unread to read, each followed
        ' by a comma, for example "a.txt,b.txt,". It is handed to OverwriteIndex after the loop.
        Dim strFileNames As String = ""
        '選択されたメール数ぶんループする
        For Each DGVrow As DataGridViewRow In dgvM.SelectedRows
            ' Types below 5 (0, 1, 2) are the main-window list. Only those update the read flag
            ' and build the path from the folder tree. Types 5 to 7 use the strFilePath argument
            ' as given.
            If intType < 5 Then
                ' "0" in clmNew marks an unread row. Switching it to "1" and restyling the row
                ' happens before the file is opened, so a row is marked read even if opening
                ' fails.
                If dgvM.Item("clmNew", DGVrow.Index).Value = "0" Then
                    'まだ未読なら…
                    dgvM.Item("clmNew", DGVrow.Index).Value = "1"

                    ' A Font built from just name and size has regular style, so any bold or other
                    ' style on the row is dropped.
                    Dim FontMail As New Font(dgvM.Font.Name, dgvM.Font.Size)
                    ' OldMailColor is expected as three dash-separated decimal channels. For
                    ' example "128-128-128" becomes Color.FromArgb(128, 128, 128). Fewer than
                    ' three parts throws here and ends the whole call.
                    Dim colors() As String = OldMailColor.Split("-")

                    For Each DGVCell As DataGridViewCell In dgvM.Rows(DGVrow.Index).Cells
                        DGVCell.Style.ForeColor = Color.FromArgb(colors(0), colors(1), colors(2))
                        DGVCell.Style.Font = FontMail
                    Next
                    strFileNames += dgvM.Item("clmFileName", DGVrow.Index).Value & ","
                End If
            End If

            If intType < 5 Then
                ' The mail path is ROOTPATH joined to the selected tree node's FullPath, then a
                ' backslash and the row's file name. This needs a selected node.
                strFilePath = ROOTPATH & treFolders.SelectedNode.FullPath & "\" & DGVrow.Cells("clmFileName").Value
            End If
            '存在するかを確認する
            Try
                If File.Exists(strFilePath) Then
                    ' The mail file is decoded with DEFAULTRECEIVECODE. ReadToEnd makes the Peek
                    ' loop a single pass.
                    FileIn = New StreamReader(strFilePath, System.Text.Encoding.GetEncoding(DEFAULTRECEIVECODE))
                    While FileIn.Peek() >= 0
                        f_read = FileIn.ReadToEnd()
                    End While
                    FileIn.Close()
                    FileIn = Nothing

                    ' Derives the preview folder from the mail file name with every ".txt"
                    ' removed. For example "123.txt" maps to a "123\temp.html" under the
                    ' application's folder in the user temp directory.
                    Dim strHtmlFile As String = System.IO.Path.GetTempPath + "PuffMailer\" + System.IO.Path.GetFileName(strFilePath).Replace(".txt", "") + "\temp.html"
                    If booHTML And Not File.Exists(strHtmlFile) Then
                        ' When HTML display is on and no rendered preview exists yet, PreviewMail
                        ' is asked to produce it for this row index before the file is read below.
                        PreviewMail(Nothing, Nothing, Nothing, Nothing, booHTML, "", DGVrow.Index, False)
                    End If

                    ' MailOpen parses the raw text with the optional header MIME/charset
                    ' overrides. DecodeMail then decodes body and attachments using the body and
                    ' attachment overrides. The new form receives the decoded object together with
                    ' the file path and account.
                    Dim objMail As New MailOpen(f_read, strMIMEH, strCodeH)
                    Dim objDecode As New DecodeMail(objMail, "", strCodeB, strCodeA, strMIMEB, strMIMEA)
                    Dim newF As New frmNewMail(strFilePath, objDecode, strAccount)
                    ' The window title is provisional; each Select Case branch sets its own.
                    newF.Text = newF.txtSubject.Text

                    'フォントを継承します
                    newF.txtMain.Font = Me.txtMain1.Font
                    newF.lvwAttach.Font = Me.lvwAttach.Font

                    '返信の場合は送り主を宛先にする
                    Select Case intType
                        ' Types 0 and 5 show the received mail read-only, with the original
                        ' sender, recipients and date.
                        Case 0, 5
                            '表示のみの場合
                            intPosi = objMail.from.LastIndexOf("<")
                            If intPosi > -1 Then
                                newF.lblFrom1.Text = objMail.from.Substring(0, intPosi).Replace("""", "")
                                newF.lblFrom2.Text = objMail.from.Substring(intPosi, objMail.from.Length - intPosi).Replace(">", "").Replace("<", "")
                            Else
                                newF.lblFrom1.Text = ""
                                newF.lblFrom2.Text = objMail.from.Replace("<", "").Replace(">", "")
                            End If
                            newF.Text = Trim(objMail.subject)
                            newF.lblDatetime.Text = DGVrow.Cells("clmReceiveDay").Value.ToString
                            newF.txtAddress.Text = ModifyAddress(objMail.to1)
                            newF.txtCC.Text = ModifyAddress(objMail.Cc)
                            newF.txtSubject.Text = Trim(objMail.subject)
                            Dim FMail As Integer = FreeFile()
                            ' The browser control is pointed at the temp preview path in both
                            ' display modes; only its visibility differs.
                            newF.webMain1.Source = New System.Uri(strHtmlFile)
                            If booHTML Then
                                'HTML表示
                                newF.txtMain.Visible = False
                                newF.txtMain.BorderStyle = BorderStyle.Fixed3D
                                newF.webMain1.Visible = True
                                newF.tsbHTML.Checked = True

                                newF.tsbType.Text = "TEXTメール作成に切り替え"
                                newF.tsbType.Image = My.Resources.text
                                newF.tslSending.Text = "現在の作成モード:HTML"

                                ' In HTML mode the hidden text box receives the raw HTML source of
                                ' the preview file, not the decoded plain body.
                                FileIn = New StreamReader(strHtmlFile, System.Text.Encoding.GetEncoding(DEFAULTRECEIVECODE))
                                While FileIn.Peek() >= 0
                                    f_read = FileIn.ReadToEnd()
                                End While
                                FileIn.Close()
                                FileIn = Nothing

                                newF.txtMain.Text = f_read
                            Else
                                'TEXT表示
                                newF.txtMain.Visible = True
                                newF.txtMain.BorderStyle = BorderStyle.FixedSingle
                                newF.webMain1.Visible = False
                                newF.tsbHTML.Checked = False

                                newF.tsbType.Text = "HTMLメール作成に切り替え"
                                newF.tsbType.Image = My.Resources.html
                                newF.tslSending.Text = "現在の作成モード:TEXT"

                                newF.txtMain.Text = objDecode.MailBody
                            End If
                            newF.MessageID = objMail.MessageID
                            newF.MessageID_2 = objMail.MessageID_2
                            newF.References = objMail.References
                        Case 1, 6
                            '返信設定取り込み
                            Dim strAccountInfo1 As String() = ReadSettings(ROOTPATH & "\" & strAccount & "\account.txt", "SenderName,ReplyTo").Split(",")
                            If strAccountInfo1(0) <> "-1" Then
                                newF.lblFrom1.Text = strAccountInfo1(0)
                                newF.lblFrom2.Text = strAccountInfo1(1)
                            End If
                            ' The reply header template supports these placeholders: <送信者名> (the
                            ' original From value), <受信者名> (the account's SenderName), <受信日時>
                            ' (received date), <件名> (subject from the grid) and <改行> (CRLF). For
                            ' example, "<送信者名><改行>" with From "A" becomes "A" plus CRLF.
                            Dim strResult = strReturnPrefix
                            strResult = strResult.Replace("<送信者名>", objMail.from)
                            strResult = strResult.Replace("<受信者名>", strAccountInfo1(0))
                            strResult = strResult.Replace("<受信日時>", Trim(CStr(DGVrow.Cells("clmReceiveDay").Value)))
                            strResult = strResult.Replace("<件名>", Trim(CStr(DGVrow.Cells("clmSubject").Value)))
                            strResult = strResult.Replace("<改行>", vbCrLf)
                            newF.lblDatetime.Text = ""
                            '返信の処理
                            If objMail.replyto <> "" Then
                                newF.txtAddress.Text = ModifyAddress(objMail.replyto)
                            Else
                                If objMail.from <> "" Then
                                    newF.txtAddress.Text = ModifyAddress(objMail.from)
                                Else
                                    newF.txtAddress.Text = ModifyAddress(objMail.returnpath)
                                End If
                            End If
                            'TO/CCの処理
                            If booAll Then newF.txtCC.Text = ModifyAddress(objMail.to1) & ModifyAddress(objMail.Cc)

                            newF.Text = "返信"
                            ' The configured reply prefix is added only if the trimmed subject
                            ' does not already start with it, or with "re." or "re:" in any letter
                            ' case. For example, with prefix "Re: ", "Hello" becomes "Re: Hello",
                            ' while "RE: Hello" is kept as is.
                            If Not Trim(objMail.subject).StartsWith(strReturnSubject) And Not Trim(objMail.subject).ToLower.StartsWith("re.") And Not Trim(objMail.subject).ToLower.StartsWith("re:") Then
                                newF.txtSubject.Text = strReturnSubject & Trim(objMail.subject)
                            Else
                                newF.txtSubject.Text = Trim(objMail.subject)
                            End If
                            ' Every line of the decoded body gets the quote mark. The first line
                            ' gets it explicitly and the rest through the CRLF replacement. For
                            ' example, with quote "> ", "a\r\nb" becomes "> a\r\n> b". The
                            ' template line sits above the quote after one leading blank line.
                            newF.txtMain.Text = vbCrLf & strResult & vbCrLf & strReturnQuote & objDecode.MailBody.Replace(vbCrLf, vbCrLf & strReturnQuote)
                            If f_Signature <> "" Then
                                ' Signature position 0 appends the signature after the quoted
                                ' text. Any other value puts it at the top, above the template
                                ' line.
                                If intSignaturePosi = 0 Then
                                    newF.txtMain.Text += vbCrLf & vbCrLf & f_Signature
                                Else
                                    newF.txtMain.Text = vbCrLf & vbCrLf & f_Signature & vbCrLf & newF.txtMain.Text
                                End If
                            End If
                            newF.MessageID = objMail.MessageID
                            newF.MessageID_2 = objMail.MessageID_2
                            newF.References = objMail.References
                            ' Brought in front of the browser control so the quoted text is what
                            ' the user edits.
                            newF.txtMain.BringToFront()

                            If booHTML Then
                                newF.tsbType.Text = "TEXTメール作成に切り替え"
                                newF.tsbType.Image = My.Resources.text
                                newF.tslSending.Text = "現在の作成モード:HTML"
                            Else
                                newF.tsbType.Text = "HTMLメール作成に切り替え"
                                newF.tsbType.Image = My.Resources.html
                                newF.tslSending.Text = "現在の作成モード:TEXT"
                            End If
                        ' Forwarding builds its template and quote the same way as a reply. Unlike
                        ' a reply, it prefixes the subject unconditionally and leaves the address
                        ' fields empty.
                        Case 2, 7
                            '送信設定を読み込む
                            Dim strAccountInfo1 As String() = ReadSettings(ROOTPATH & "\" & strAccount & "\account.txt", "SenderName,ReplyTo").Split(",")
                            If strAccountInfo1(0) <> "-1" Then
                                newF.lblFrom1.Text = strAccountInfo1(0)
                                newF.lblFrom2.Text = strAccountInfo1(1)
                            End If
                            Dim strResult = strForwardPrefix
                            strResult = strResult.Replace("<送信者名>", objMail.from)
                            strResult = strResult.Replace("<受信者名>", strAccountInfo1(0))
                            strResult = strResult.Replace("<受信日時>", Trim(CStr(DGVrow.Cells("clmReceiveDay").Value)))
                            strResult = strResult.Replace("<件名>", Trim(CStr(DGVrow.Cells("clmSubject").Value)))
                            strResult = strResult.Replace("<改行>", vbCrLf)
                            newF.Text = "転送"
                            newF.lblDatetime.Text = ""
                            newF.txtSubject.Text = strForwardSubject & Trim(objMail.subject)
                            newF.txtMain.Text = vbCrLf & strResult & vbCrLf & strForwardQuote & objDecode.MailBody.Replace(vbCrLf, vbCrLf & strForwardQuote)
                            If f_Signature <> "" Then
                                If intSignaturePosi = 0 Then
                                    newF.txtMain.Text += vbCrLf & vbCrLf & f_Signature
                                Else
                                    newF.txtMain.Text = vbCrLf & vbCrLf & f_Signature & vbCrLf & newF.txtMain.Text
                                End If
                            End If

                            newF.txtMain.BringToFront()

                            If booHTML Then
                                newF.tsbType.Text = "TEXTメール作成に切り替え"
                                newF.tsbType.Image = My.Resources.text
                                newF.tslSending.Text = "現在の作成モード:HTML"
                            Else
                                newF.tsbType.Text = "HTMLメール作成に切り替え"
                                newF.tsbType.Image = My.Resources.html
                                newF.tslSending.Text = "現在の作成モード:TEXT"
                            End If
                    End Select

                    ' Attachments are listed for view and forward (types 0, 2, 5, 7) but not for
                    ' replies.
                    If intType <> 1 And intType <> 6 Then
                        '返信のときは添付ファイルをコピーしない
                        '一覧を作る
                        Dim ContentIDS As String() = objDecode.ContentIDS.ToString.Split(" ")
                        Try
                            If objDecode.AttachNamesJ.Count >= 0 Then
                                For I As Integer = 0 To objDecode.AttachNamesJ.Count - 1
                                    ' Blank names are skipped but still use up index I, which
                                    ' keeps names and content IDs aligned. The Tag holds the
                                    ' content ID that AttachFileOpen later checks.
                                    If objDecode.AttachNamesJ.Item(I) <> "" Then
                                        Dim lvi As New ListViewItem(objDecode.AttachNamesJ.Item(I).ToString)
                                        lvi.Tag = ContentIDS(I)

                                        newF.lvwAttach.Items.Add(lvi)
                                    End If
                                Next
                            End If
                        Catch ex As Exception
                            ' Any failure while listing, for example fewer content IDs than names,
                            ' stops the listing at that point. The form is still shown with the
                            ' attachments added so far.
                            MsgBox("添付ファイルの作成に失敗しました" & vbCrLf & ex.Message)
                        End Try
                    End If

                    ' The parsed objects are disposed and collected before the form is shown. The
                    ' form already holds everything copied into its controls and properties.
                    objMail.Dispose()
                    objDecode.Dispose()
                    objMail = Nothing
                    objDecode = Nothing
                    GC.Collect()

                    ' Show is non-modal, so each selected row opens its own window.
                    newF.Show()
                End If
            Catch ex As Exception
                Try
                    FileIn.Close()
                    FileIn = Nothing
                Catch
                End Try
                MsgBox("メールファイルが正しく開けませんでした" & vbCrLf & ex.Message)
            End Try
        Next

        ' Only main-list calls that actually marked rows read update the folder index. The comma
        ' list is passed as the new-message flag value 1 for this account.
        If intType < 5 Then
            If strFileNames <> "" Then
                OverwriteIndex(treFolders.SelectedNode, strFileNames, CGFPLACE.NEW_MESSAGES, 1, strAccount)
            End If
        End If
    End Sub

    Private Sub 開くOToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles 開くOToolStripMenuItem1.Click, 開くOToolStripMenuItem2.Click
        ' Opens the selected mails in view-only mode, using the global HTML display setting.
        ShowMail3(0, dgvMain, PvCURRENTACCOUNT, "", HTML)
    End Sub

    ''' <summary>
    ''' Opens the selected attachments of the mail in strFilePath, either through the shell or with
    ''' strProgramPath. Selecting the HTML body ("temp.html") without a program switches to HTML
    ''' mode. In that mode the inline images are extracted as well and the page's cid: links are
    ''' rewritten to their file names before the page is opened.
    ''' </summary>
    Public Sub AttachFileOpen(ByRef lvwAttachR As ListView, ByVal strFilePath As String, Optional ByVal strProgramPath As String = "", Optional ByVal strMIME As String = "", Optional ByVal strCode As String = "")
        ' OpenAttach picks among same-named attachments by position, so a selection that contains
        ' duplicate names is refused up front.
        If AttachSameNameCheck(lvwAttachR) Then
            MsgBox("同じ名前の添付ファイルが複数あるときは、一つずつしか開くことができません。")
            Exit Sub
        End If

        ' Only the mail's file name is passed to OpenAttach, not its full path.
        Dim strFileName As String = System.IO.Path.GetFileName(strFilePath)
        If lvwAttachR.SelectedItems.Count > 0 Then

            ' Asking first is a global switch. Ticking "never show" clears it for this session and
            ' writes "0" to the environment file so the choice persists.
            If ALERTOPENATTACH Then
                Dim f As New frmAlertAttach
                f.ShowDialog()
                If Not f.YesNo Then Exit Sub
                If f.NeverShow Then
                    ALERTOPENATTACH = False
                    WriteSettings(ENVFILE, "AlertOpenAttach", "0")
                End If
                f.Dispose()
            End If

            Dim FileIn As StreamReader = Nothing
            Dim f_read As String = ""
            'htmlの複雑な処理ver
            Try

                Dim booHTMLConv As Boolean = False
                Dim str_CID As String = ""

                Dim dimTAG As New ArrayList
                Dim dimNAME As New ArrayList
                For Each lvi As ListViewItem In lvwAttachR.SelectedItems
                    If GetFileNameOnly(lvi.Text) = "temp.html" And strProgramPath = "" Then
                        booHTMLConv = True
                    End If
                Next
                For I As Integer = 0 To lvwAttachR.Items.Count - 1

                    Dim strFN As String = lvwAttachR.Items.Item(I).Text
                    strFN = GetFileNameOnly(strFN)

                    ' An item is extracted if it is selected. In HTML mode, it is also extracted
                    ' if it carries a content ID (Tag not "X" and not empty) or has an image
                    ' extension (.gif, .jpg, .jpeg, .png, .bmp). Names go into the comma list for
                    ' the decoder. Tags and names go into two parallel lists used later for the
                    ' cid replacement.
                    If lvwAttachR.Items.Item(I).Selected Or (booHTMLConv And lvwAttachR.Items.Item(I).Tag <> "X" And lvwAttachR.Items.Item(I).Tag <> "") Or (booHTMLConv And (strFN.ToLower.EndsWith(".gif") Or strFN.ToLower.EndsWith(".jpg") Or strFN.ToLower.EndsWith(".jpeg") Or strFN.ToLower.EndsWith(".png") Or strFN.ToLower.EndsWith(".bmp"))) Then
                        str_CID += strFN & ","
                        dimTAG.Add(lvwAttachR.Items.Item(I).Tag)
                        dimNAME.Add(strFN)
                    End If
                Next
                FileIn = New StreamReader(strFilePath, System.Text.Encoding.GetEncoding(DEFAULTRECEIVECODE))
                While FileIn.Peek() >= 0
                    f_read = FileIn.ReadToEnd()
                End While
                FileIn.Close()
                FileIn = Nothing
                Dim objMail As New MailOpen(f_read, "", "")
                ' The decoder receives the comma list of wanted file names together with the
                ' attachment charset and MIME overrides.
                Dim objDecode As New DecodeMail3(objMail, str_CID, "", strCode, "", strMIME)

                Dim attachIndex As Integer = 0
                Dim selectIndexCount As Integer = 0
                ' Counts the earlier items that share the first selected item's name, so
                ' OpenAttach can pick the right occurrence. For example, in the list a.pdf, b.txt,
                ' a.pdf with the third item selected, the count is 1.
                For I As Integer = 0 To lvwAttachR.SelectedItems.Item(0).Index - 1
                    If GetFileNameOnly(lvwAttachR.Items.Item(I).Text) = GetFileNameOnly(lvwAttachR.SelectedItems.Item(0).Text) Then
                        selectIndexCount += 1
                    End If
                Next

                For Each lvi As ListViewItem In lvwAttachR.SelectedItems
                    Dim strFN As String = lvi.Text
                    strFN = GetFileNameOnly(strFN)
                    '添付ファイル
                    If Not booHTMLConv Then
                        If strProgramPath = "" Then
                            ' OpenAttach returns the path of the extracted file. Starting it
                            ' through the shell opens it with the associated program.
                            ShellProcess.Start(objDecode.OpenAttach(strFN, "", strFileName, attachIndex, selectIndexCount))
                        Else
                            ShellProcess.Start(strProgramPath, objDecode.OpenAttach(strFN, "", strFileName, attachIndex, selectIndexCount))
                        End If
                    Else
                        'HTMLを表示します
                        attachIndex = -1
                        Dim fileR As String = objDecode.OpenAttach(strFN, "", strFileName, -1, 0)
                        ' A charset taken from the HTML is used when present. GetEncoding throws
                        ' on an unknown name, and the Catch then falls back to DEFAULTRECEIVECODE.
                        If objDecode.HTML_Charset = "" Then
                            FileIn = New StreamReader(fileR, System.Text.Encoding.GetEncoding(DEFAULTRECEIVECODE))
                        Else
                            Try
                                FileIn = New StreamReader(fileR, System.Text.Encoding.GetEncoding(objDecode.HTML_Charset))
                            Catch ex As Exception
                                FileIn = New StreamReader(fileR, System.Text.Encoding.GetEncoding(DEFAULTRECEIVECODE))
                            End Try
                        End If
                        While FileIn.Peek() >= 0
                            f_read = FileIn.ReadToEnd()
                        End While
                        ' The file is written back in the charset it was read in, which its HTML declares.
                        Dim encHTML As System.Text.Encoding = FileIn.CurrentEncoding
                        FileIn.Close()
                        FileIn = Nothing

                        Try
                            ' Each cid: reference is replaced by the extracted file's name, so the
                            ' page points at files by name instead of MIME content IDs. For
                            ' example, "cid:img1" with name "logo.png" becomes "logo.png". Only
                            ' the all-lowercase and all-uppercase "cid:" forms are matched, and
                            ' tags marked "X" are skipped.
                            For I As Integer = 0 To dimTAG.Count - 1
                                If dimTAG.Item(I).ToString <> "X" Then
                                    f_read = f_read.Replace("cid:" & dimTAG.Item(I).ToString, dimNAME.Item(I))
                                    f_read = f_read.Replace("CID:" & dimTAG.Item(I).ToString, dimNAME.Item(I))
                                End If
                            Next
                            ' Passing False for append makes the rewritten HTML replace the
                            ' extracted file's contents.
                            Dim writer2 As New StreamWriter(fileR, False, encHTML)
                            writer2.Write(f_read)
                            writer2.Close()
                            writer2 = Nothing
                            ' Both branches open the rewritten page with the shell's default
                            ' program; strProgramPath is not used for HTML pages.
                            If strProgramPath = "" Then
                                ShellProcess.Start(fileR)
                            Else
                                ShellProcess.Start(fileR)
                            End If
                        Catch ex As Exception
                            MsgBox("ファイルを開けませんでした。" & vbCrLf & ex.Message)
                        End Try
                    End If
                    attachIndex += 1
                Next
                dimTAG = Nothing
                dimNAME = Nothing
                objMail.Dispose()
                objDecode.Dispose()
                objMail = Nothing
                objDecode = Nothing
                GC.Collect()


            Catch ex As Exception
                Try
                    FileIn.Close()
                    FileIn = Nothing
                Catch
                End Try
                MsgBox("添付ファイルを開く際にエラーが起きました。" & vbCrLf & ex.Message)
            End Try
        End If
    End Sub

    Private Sub エンコードを指定して開くEToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles エンコードを指定して開くEToolStripMenuItem.Click
        ' Delegates to OpenEncode, which handles opening with a chosen encoding.
        OpenEncode()
    End Sub

    Private Sub 送信設定SToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 送信設定SToolStripMenuItem.Click
        ' Sending settings are per account, so the dialog needs a current account.
        If PvCURRENTACCOUNT = "" Then
            MsgBox("アカウントが選択されていません。")
            Exit Sub
        End If

        Dim frmS As New frmSettingSend(PvCURRENTACCOUNT)
        frmS.ShowDialog()
        frmS.Dispose()
    End Sub

    Private Sub tsbAddress_Click(sender As Object, e As EventArgs) Handles tsbAddress.Click
        ' The address book opens non-modally for the current account.
        Dim f As New frmAddress(PvCURRENTACCOUNT)
        f.Show()
    End Sub

    Private Sub エクスプローラで開くXToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles エクスプローラで開くXToolStripMenuItem.Click
        ' The handler does nothing when no folder is selected. Otherwise the folder's disk path is
        ' ROOTPATH plus the node's FullPath, and it is opened through the shell.
        If treFolders.SelectedNode Is Nothing Then Exit Sub
        Try
            ShellProcess.Start(ROOTPATH & treFolders.SelectedNode.FullPath)
        Catch ex As Exception
            MsgBox("エクスプローラーエラー" & vbCrLf & ex.Message, MsgBoxStyle.OkOnly)
        End Try
    End Sub

    Private Sub tsbRe_Click(sender As Object, e As EventArgs) Handles tsbRe.Click
        ' Toolbar reply: mode 1 without reply-all, so only the original sender is addressed.
        ShowMail3(1, dgvMain, PvCURRENTACCOUNT, "", HTML)
    End Sub

    Private Sub tsbFW_Click(sender As Object, e As EventArgs) Handles tsbFW.Click
        ' Toolbar forward: mode 2, which lists the attachments for sending along.
        ShowMail3(2, dgvMain, PvCURRENTACCOUNT, "", HTML)
    End Sub

    Private Sub 返信RToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 返信RToolStripMenuItem.Click
        ShowMail3(1, dgvMain, PvCURRENTACCOUNT, "", HTML)
    End Sub

    Private Sub 全員に返信AToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 全員に返信AToolStripMenuItem.Click
        ' The six empty strings keep the default charset and MIME overrides so the final True can
        ' reach booAll and turn on reply-all.
        ShowMail3(1, dgvMain, PvCURRENTACCOUNT, "", HTML, "", "", "", "", "", "", True)
    End Sub

    Private Sub 転送FToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 転送FToolStripMenuItem.Click
        ShowMail3(2, dgvMain, PvCURRENTACCOUNT, "", HTML)
    End Sub

    Private Sub 全体設定EToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 環境設定EToolStripMenuItem.Click
        ' The timers are applied only when the dialog reports that settings were saved.
        Dim frmE As New frmSettingEnv
        frmE.ShowDialog()
        If frmE.SettingEnv Then
            RECEIVINGSTATUS = RECEIVING_STATUS.Ready
            ' An interval above 0 turns on automatic receiving. A value of 0 or less turns it off
            ' and says so in the status bar.
            If frmE.TimerInterval > 0 Then
                tmrReceive.Enabled = True
                tbsUnder1.Text = "自動受信待機中..."
            Else
                tmrReceive.Enabled = False
                tbsUnder1.Text = "自動受信OFF"
            End If
            PvTimerInterval = frmE.TimerInterval
            ' The tick counter is reset so the new interval is counted from now.
            PvTimer = 0

            If frmE.OpenTimerInterval > 0 Then
                ' A WinForms Timer rejects an interval of 0, so "off" is represented by 999999 ms,
                ' about 16.7 minutes, instead.
                tmrOpen.Interval = frmE.OpenTimerInterval
            Else
                tmrOpen.Interval = 999999
            End If
            Me.Refresh()

            ' The automatic-receive list is stored as one slash-separated string and split into
            ' its entries here.
            PvAutoReceives = frmE.AutoReceives.Split("/")
        End If
        frmE.Dispose()
    End Sub

End Class
