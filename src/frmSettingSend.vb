' Edits one account's send settings and signature. Load reads send.txt, a Shift-JIS file of
' "Key:Value" lines, plus signature.txt from ROOTPATH\account and fills the controls. OK writes
' both files back from the controls. The charset combos fall back to free-text boxes when "その他" is
' chosen, and the reply and forward prefixes can be built in frmSendRe. Option Compare Text makes
' the string comparisons below case-insensitive, including the Object-to-string checks on
' SelectedItem in btnOK_Click.
Option Compare Text

Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions

Public Class frmSettingSend
    ''' <summary>
    ''' Keeps the account folder name. Load and OK both combine it with ROOTPATH to find send.txt
    ''' and signature.txt, so it must be set before the form loads.
    ''' </summary>
    Public Sub New(ByVal strAccount As String)
        InitializeComponent()
        PvAccount = strAccount
    End Sub

    ''' <summary>
    ''' Choosing "その他" enables the text box for a custom header charset. Any listed charset disables
    ''' it, and its text is then ignored on save.
    ''' </summary>
    Private Sub cmbCode_h_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbCode_h.SelectedIndexChanged
        If cmbCode_h.SelectedItem.ToString = "その他" Then
            txtCode_h.Enabled = True
        Else
            txtCode_h.Enabled = False
        End If
    End Sub

    Private Sub cmbCode_s_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbCode_s.SelectedIndexChanged
        If cmbCode_s.SelectedItem.ToString = "その他" Then
            txtCode_s.Enabled = True
        Else
            txtCode_s.Enabled = False
        End If
    End Sub

    Private Sub cmbCode_b_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbCode_b.SelectedIndexChanged
        If cmbCode_b.SelectedItem.ToString = "その他" Then
            txtCode_b.Enabled = True
        Else
            txtCode_b.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Starts from built-in defaults, so a key missing from send.txt still yields a value. Controls
    ''' with no matching key keep their designer values.
    ''' </summary>
    Private Sub frmSettingSend_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim strFile As String
        Dim strSignature As String
        Dim sr As StreamReader = Nothing
        Dim strText As String = ""
        Dim strTmp As String = ""
        Dim strSending As String = "0"
        Dim strCode_h As String = "ISO-2022-JP"
        Dim strCode_s As String = "UTF-8"
        Dim strCode_b As String = "ISO-2022-JP"
        Dim strMime_h As String = "Base64"
        Dim strMime_b As String = "Base64"
        Dim strS As String = "0"

        strFile = ROOTPATH & "\" & PvAccount & "\send.txt"
        strSignature = ROOTPATH & "\" & PvAccount & "\signature.txt"

        Try
            sr = New StreamReader(strFile, System.Text.Encoding.GetEncoding("Shift-jis"))
            ' Peek returns -1 at end of stream, so the loop reads line by line until the file is
            ' exhausted.
            While (sr.Peek() > -1)
                strText = sr.ReadLine
                ' Blank lines are skipped because a line without a colon makes IndexOf return -1.
                ' Substring(0, -1) then throws and sends control to the Catch block.
                If strText = "" Then Continue While
                ' The key is the text before the first colon, and the value is everything after
                ' it, so values may contain colons. For "Timeout:30", strTmp is "Timeout" and the
                ' value starts at index 8 with length 2, giving "30".
                strTmp = strText.Substring(0, strText.IndexOf(":"))
                ' Keys are lowercased, so the file may use any casing. Unknown keys are silently
                ' ignored.
                Select Case strTmp.ToLower
                    Case "sending"
                        strSending = Trim(strText.Substring(strTmp.Length + 1, strText.Length - (strTmp.Length + 1)))
                    Case "timeout"
                        ' Val reads the leading numeric part: "30" gives 30, "15sec" gives 15, and
                        ' non-numeric text gives 0.
                        txtTimeout.Text = Val(strText.Substring(strTmp.Length + 1, strText.Length - (strTmp.Length + 1)))
                    Case "defaultheadercharset"
                        strCode_h = Trim(strText.Substring(strTmp.Length + 1, strText.Length - (strTmp.Length + 1)))
                    Case "defaultsubjectcharset"
                        strCode_s = Trim(strText.Substring(strTmp.Length + 1, strText.Length - (strTmp.Length + 1)))
                    Case "defaultbodycharset"
                        strCode_b = Trim(strText.Substring(strTmp.Length + 1, strText.Length - (strTmp.Length + 1)))
                    Case "defaultheadermime"
                        strMime_h = Trim(strText.Substring(strTmp.Length + 1, strText.Length - (strTmp.Length + 1)))
                    Case "defaultbodymime"
                        strMime_b = Trim(strText.Substring(strTmp.Length + 1, strText.Length - (strTmp.Length + 1)))
                    Case "returnsubject"
                        txtReSub.Text = Trim(strText.Substring(strTmp.Length + 1, strText.Length - (strTmp.Length + 1)))
                    Case "forwardsubject"
                        txtFwdSub.Text = Trim(strText.Substring(strTmp.Length + 1, strText.Length - (strTmp.Length + 1)))
                    Case "returnquote"
                        txtReQuote.Text = Trim(strText.Substring(strTmp.Length + 1, strText.Length - (strTmp.Length + 1)))
                    Case "forwardquote"
                        txtFwdQuote.Text = Trim(strText.Substring(strTmp.Length + 1, strText.Length - (strTmp.Length + 1)))
                    Case "returnprefix"
                        ' Because the file is line-based, line breaks inside a prefix are stored
                        ' as the "<改行>" token and restored here. The key was already split off, so
                        ' the offset strTmp.Length + 1 is still correct after Replace.
                        strText = strText.Replace("<改行>", vbCrLf)
                        txtRePrefix.Text = Trim(strText.Substring(strTmp.Length + 1, strText.Length - (strTmp.Length + 1)))
                    Case "forwardprefix"
                        strText = strText.Replace("<改行>", vbCrLf)
                        txtFwdPrefix.Text = Trim(strText.Substring(strTmp.Length + 1, strText.Length - (strTmp.Length + 1)))
                    Case "signatureposi"
                        strS = Trim(strText.Substring(strTmp.Length + 1, strText.Length - (strTmp.Length + 1)))
                End Select
            End While
            ' Values are applied to the radio buttons and combos only after the whole file parses.
            ' If a line throws, these assignments are skipped and those controls keep their
            ' designer state.
            sr.Close()
            sr = Nothing
            If strSending = "1" Then
                rdoSending1.Checked = True
            Else
                rdoSending0.Checked = True
            End If
            ' A charset recognised in any casing is selected in the combo. Anything else goes
            ' under "その他", with the raw value shown in the text box.
            If strCode_h.ToLower = "iso-2022-jp" Or strCode_h.ToLower = "utf-8" Or strCode_h.ToLower = "shift_jis" Then
                cmbCode_h.SelectedItem = strCode_h
            Else
                ' Setting SelectedItem raises cmbCode_h_SelectedIndexChanged, which enables
                ' txtCode_h for the custom value.
                cmbCode_h.SelectedItem = "その他"
                txtCode_h.Text = strCode_h
            End If
            If strCode_s.ToLower = "iso-2022-jp" Or strCode_s.ToLower = "utf-8" Or strCode_s.ToLower = "shift_jis" Then
                cmbCode_s.SelectedItem = strCode_s
            Else
                cmbCode_s.SelectedItem = "その他"
                txtCode_s.Text = strCode_s
            End If
            If strCode_b.ToLower = "iso-2022-jp" Or strCode_b.ToLower = "utf-8" Or strCode_b.ToLower = "shift_jis" Then
                cmbCode_b.SelectedItem = strCode_b
            Else
                cmbCode_b.SelectedItem = "その他"
                txtCode_b.Text = strCode_b
            End If
            ' The MIME values are assigned without checking, unlike the charsets.
            cmbMIME_h.SelectedItem = strMime_h
            cmbMIME_b.SelectedItem = strMime_b
            If strS = "1" Then
                rdoS1.Checked = True
            Else
                rdoS0.Checked = True
            End If
        Catch ex As Exception
            '内容の不正は警告して再作成
            Try
                ' If the StreamReader constructor itself failed, sr is still Nothing. The empty
                ' inner Catch absorbs the error from Close.
                sr.Close()
                sr = Nothing
            Catch

            End Try
            Dim ret As DialogResult
            ret = MessageBox.Show("frmSettingSend-Load" & vbCrLf &
                        "送信設定ファイル(send.txt)が壊れています。" & vbCrLf &
                        "再作成しますか？",
                        "送信設定ファイル設定の破損",
                        MessageBoxButtons.YesNo)
            If ret = DialogResult.Yes Then
                ' Answering Yes truncates send.txt. OpenMode.Output creates or overwrites the
                ' file, and Print with "" writes nothing, so the next load finds no keys and uses
                ' the defaults.
                Dim fn = FreeFile()
                FileOpen(fn, strFile, OpenMode.Output)
                Print(fn, "")
                ' FileClose with no arguments closes every file opened through FileOpen, including
                ' fn.
                FileClose()
            End If
        End Try

        ' Cleared so that an empty or unreadable signature file leaves txtSignature blank rather
        ' than showing the last send.txt line.
        strText = ""
        '署名ファイルの読み込み
        Try
            sr = New StreamReader(strSignature, System.Text.Encoding.GetEncoding("Shift-jis"))
            ' ReadToEnd consumes the whole file, so this loop runs at most once. An empty file
            ' skips it and leaves strText as "".
            While (sr.Peek() > -1)
                strText = sr.ReadToEnd
            End While
            txtSignature.Text = strText
            sr.Close()
            sr = Nothing
        Catch ex As Exception
            '内容の不正は警告して再作成
            Try
                sr.Close()
                sr = Nothing
            Catch
            End Try
            Dim ret As DialogResult
            ret = MessageBox.Show("frmSettingSend-Load" & vbCrLf &
                        "署名ファイル(signature.txt)が壊れています。" & vbCrLf &
                        "再作成しますか？",
                        "署名ファイル設定の破損",
                        MessageBoxButtons.YesNo)
            ' As with send.txt, Yes replaces signature.txt with an empty file.
            If ret = DialogResult.Yes Then
                Dim fn = FreeFile()
                FileOpen(fn, strSignature, OpenMode.Output)
                Print(fn, "")
                FileClose()
            End If
        End Try
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Close()
    End Sub

    ''' <summary>
    ''' Collects every control value into send.txt's "Key:Value" format, saves it, then saves the
    ''' signature. A failure in the first file is reported but does not stop the second from being
    ''' written.
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Dim strPath As String
        Dim sb As New StringBuilder
        Dim fn As Integer

        Dim strSending As String = "0"
        Dim strCode_h As String = "ISO-2022-JP"
        Dim strCode_s As String = "UTF-8"
        Dim strCode_b As String = "ISO-2022-JP"
        Dim strMime_h As String = "Base64"
        Dim strMime_b As String = "Base64"
        Dim strS As String = "0"

        ' A negative timeout is stored as "0". Other text is written as typed.
        If Val(txtTimeout.Text) < 0 Then txtTimeout.Text = "0"
        ' Radio pairs are saved as "0" or "1", matching the checks made in Load.
        If rdoSending0.Checked Then
            strSending = "0"
        Else
            strSending = "1"
        End If
        ' Only the three listed charsets are taken from the combo. "その他" or any other item takes
        ' the trimmed text box value, which may be empty.
        If cmbCode_h.SelectedItem = "ISO-2022-JP" Or cmbCode_h.SelectedItem = "UTF-8" Or cmbCode_h.SelectedItem = "Shift_JIS" Then
            strCode_h = cmbCode_h.SelectedItem.ToString
        Else
            strCode_h = Trim(txtCode_h.Text)
        End If
        If cmbCode_s.SelectedItem = "ISO-2022-JP" Or cmbCode_s.SelectedItem = "UTF-8" Or cmbCode_s.SelectedItem = "Shift_JIS" Then
            strCode_s = cmbCode_s.SelectedItem.ToString
        Else
            strCode_s = Trim(txtCode_s.Text)
        End If
        If cmbCode_b.SelectedItem = "ISO-2022-JP" Or cmbCode_b.SelectedItem = "UTF-8" Or cmbCode_b.SelectedItem = "Shift_JIS" Then
            strCode_b = cmbCode_b.SelectedItem.ToString
        Else
            strCode_b = Trim(txtCode_b.Text)
        End If
        ' A MIME selection outside Base64 and Quoted-Printable leaves the Base64 default in place.
        If cmbMIME_h.SelectedItem = "Base64" Or cmbMIME_h.SelectedItem = "Quoted-Printable" Then strMime_h = cmbMIME_h.SelectedItem.ToString
        If cmbMIME_b.SelectedItem = "Base64" Or cmbMIME_b.SelectedItem = "Quoted-Printable" Then strMime_b = cmbMIME_b.SelectedItem.ToString
        If rdoS0.Checked Then
            strS = "0"
        Else
            strS = "1"
        End If

        '送信設定ファイル
        Try
            strPath = ROOTPATH & "\" & PvAccount & "\send.txt"
            ' Keys are written in a fixed order, but Load accepts them in any order and casing.
            sb.Append("Sending:" & strSending & vbCrLf)
            sb.Append("DefaultHeaderCharset:" & strCode_h & vbCrLf)
            sb.Append("DefaultSubjectCharset:" & strCode_s & vbCrLf)
            sb.Append("DefaultBodyCharset:" & strCode_b & vbCrLf)
            sb.Append("DefaultHeaderMIME:" & strMime_h & vbCrLf)
            sb.Append("DefaultBodyMIME:" & strMime_b & vbCrLf)
            sb.Append("Timeout:" & txtTimeout.Text & vbCrLf)
            sb.Append("ReturnSubject:" & txtReSub.Text & vbCrLf)
            sb.Append("ForwardSubject:" & txtFwdSub.Text & vbCrLf)
            sb.Append("ReturnQuote:" & txtReQuote.Text & vbCrLf)
            sb.Append("ForwardQuote:" & txtFwdQuote.Text & vbCrLf)
            ' CRLFs in the prefix become "<改行>" so the prefix stays on one line. Load reverses
            ' this.
            sb.Append("ReturnPrefix:" & txtRePrefix.Text.Replace(vbCrLf, "<改行>") & vbCrLf)
            sb.Append("ForwardPrefix:" & txtFwdPrefix.Text.Replace(vbCrLf, "<改行>") & vbCrLf)
            sb.Append("SignaturePosi:" & strS & vbCrLf)

            fn = FreeFile()
            FileOpen(fn, strPath, OpenMode.Output)
            ' Print adds no line terminator of its own, so each entry ends with exactly the vbCrLf
            ' appended above.
            Print(fn, sb.ToString)
            FileClose()

        Catch ex As Exception
            MsgBox("送信設定ファイル(send.txt)の更新に失敗しました。" & vbCrLf & ex.Message)
        End Try
        Close()
        '署名ファイル
        Try
            strPath = ROOTPATH & "\" & PvAccount & "\signature.txt"
            fn = FreeFile()
            FileOpen(fn, strPath, OpenMode.Output)
            ' The signature is written as-is, with no line-break encoding, because Load reads it
            ' back whole with ReadToEnd.
            Print(fn, txtSignature.Text)
            FileClose()

        Catch ex As Exception
            MsgBox("署名ファイル(signature.txt)の更新に失敗しました。" & vbCrLf & ex.Message)
        End Try
        Close()
    End Sub

    ''' <summary>
    ''' Account folder name set by the constructor and used to build both file paths.
    ''' </summary>
    Private PvAccount As String

    ''' <summary>
    ''' Opens the prefix builder seeded with the current reply prefix. A returned Prefix of "-1"
    ''' leaves the text box unchanged, and any other value replaces it.
    ''' </summary>
    Private Sub btnRe_Click(sender As Object, e As EventArgs) Handles btnRe.Click
        Dim fm As New frmSendRe(txtRePrefix.Text)
        fm.Text = "返信接頭辞作成"
        fm.ShowDialog()
        If fm.Prefix <> "-1" Then
            txtRePrefix.Text = fm.Prefix
        End If
        fm.Close()
    End Sub

    ''' <summary>
    ''' Same flow as btnRe_Click, but for the forward prefix.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim fm As New frmSendRe(txtFwdPrefix.Text)
        fm.Text = "転送接頭辞作成"
        fm.ShowDialog()
        If fm.Prefix <> "-1" Then
            txtFwdPrefix.Text = fm.Prefix
        End If
        fm.Close()
    End Sub

    ''' <summary>
    ''' Only digits and Backspace pass through. Any other key is replaced with ChrW(0), which the
    ''' TextBox does not insert, so a typed "-" or letter never appears.
    ''' </summary>
    Private Sub txtTimeout_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTimeout.KeyPress
        If e.KeyChar <> ChrW(Keys.Back) Then
            '入力された文字が数字かどうか調べ、
            'もし数字でなければ、イベントをキャンセルする
            If Not System.Text.RegularExpressions.Regex.IsMatch(e.KeyChar, "[0-9]") Then
                e.KeyChar = ChrW(0)
            End If
        End If
    End Sub
End Class
