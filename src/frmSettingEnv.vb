Option Compare Text

Imports System.Text
Imports System.IO
Imports System.Text.RegularExpressions

Public Class frmSettingEnv
    ''' <summary>
    ''' Becomes True only after the settings file has been rewritten without error in btnOK_Click;
    ''' Cancel, closing the form any other way, or a failed write leave it False, which callers read
    ''' through SettingEnv.
    ''' </summary>
    Private retSettinEnv As Boolean
    ''' <summary>
    ''' Milliseconds derived from the minutes in txtTimer when OK succeeds; 0 means no timed
    ''' receive. It stays 0 unless the write succeeds.
    ''' </summary>
    Private retTimerInterval As Double
    ''' <summary>
    ''' Milliseconds derived from the seconds in txtOpenMailSec; 0 when the entry is empty or not
    ''' positive.
    ''' </summary>
    Private retOpenTimerInterval As Double
    ''' <summary>
    ''' Account list read from the AutoReceiveAccounts line, replaced by the account selection
    ''' dialog, and written back unchanged on OK.
    ''' </summary>
    Private retAutoReceives As String
    Private Sub frmSettingEnv_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim TF As StreamReader
        TF = Nothing
        Dim S As String = ""
        Dim Tag As String = ""
        Dim pass As String = ""
        Dim openPass As String = ""
        Dim temp As String = "1"
        Dim cleartemp As String = "0"
        Dim cleardust As String = "0"
        Dim defaultCharset As String = "ISO-2022-JP"
        Dim defaultReceiveCharset As String = "UTF-8"
        Try
            ' Only displays the temporary folder path; it is not read back on save.
            lblTemp.Text = System.IO.Path.GetTempPath & "PuffMailer\"
            ' The settings file is read as Shift-JIS, line by line, as "Tag: value" pairs.
            TF = New StreamReader(ENVFILE, Encoding.GetEncoding("Shift-jis"))
            Do Until TF.Peek < 0
                S = TF.ReadLine
                ' Lines without a colon are ignored. Only the first colon splits tag from value,
                ' so "ReceiveTimer: 5" gives tag "ReceiveTimer" and value "5", and any later
                ' colons stay in the value.
                If S.IndexOf(":") < 0 Then Continue Do
                Tag = S.Substring(0, S.IndexOf(":"))
                Select Case Tag.ToLower
                    Case "receivetimer"
                        ' CSng throws on a non-numeric value, which jumps to the outer Catch and
                        ' skips every line after it and all of the screen setup below.
                        txtTimer.Text = CStr(CSng(Trim(S.Substring(Tag.Length + 1, S.Length - (Tag.Length + 1)))))
                    Case "receiveload"
                        temp = Trim(S.Substring(Tag.Length + 1, S.Length - (Tag.Length + 1)))
                    Case "autoreceiveaccounts"
                        retAutoReceives = Trim(S.Substring(Tag.Length + 1, S.Length - (Tag.Length + 1)))
                    Case "lp"
                        pass = Trim(S.Substring(Tag.Length + 1, S.Length - (Tag.Length + 1)))
                    Case "cleartemp"
                        cleartemp = Trim(S.Substring(Tag.Length + 1, S.Length - (Tag.Length + 1)))
                    Case "cleardust"
                        cleardust = Trim(S.Substring(Tag.Length + 1, S.Length - (Tag.Length + 1)))
                    Case "openmailsec"
                        txtOpenMailSec.Text = Trim(S.Substring(Tag.Length + 1, S.Length - (Tag.Length + 1)))
                    Case "defaultcharset"
                        defaultCharset = Trim(S.Substring(Tag.Length + 1, S.Length - (Tag.Length + 1)))
                    Case "defaultmime"
                        cmbMIME.Text = Trim(S.Substring(Tag.Length + 1, S.Length - (Tag.Length + 1)))
                    Case "defaultreceivecharset"
                        defaultReceiveCharset = Trim(S.Substring(Tag.Length + 1, S.Length - (Tag.Length + 1)))
                End Select
            Loop
            ' Tags not found in the file keep the defaults declared above, for example ReceiveLoad
            ' "1" and DefaultCharset "ISO-2022-JP".
            TF.Close()
            TF = Nothing
            '画面に反映
            If temp = "0" Then
                ' ReceiveLoad "0" disables both account choices. "1" selects rdoAccount1, and any
                ' other value selects rdoAccount0, matching the "2" that btnOK_Click writes for
                ' it.
                rdoR0.Checked = True
                rdoAccount1.Enabled = False
                rdoAccount0.Enabled = False
            Else
                rdoR1.Checked = True
                If temp = "1" Then
                    rdoAccount1.Checked = True
                Else
                    rdoAccount0.Checked = True
                End If
            End If
            If cleartemp = "1" Then rdo1.Checked = True Else rdo0.Checked = True
            If cleardust = "1" Then rdoD1.Checked = True Else rdoD0.Checked = True
            ' With Option Compare Text, "utf-8" also matches "UTF-8" here, and the combo shows the
            ' spelling read from the file. Any unlisted name selects "その他" and puts the name in
            ' the free-text box.
            Select Case defaultCharset
                Case "ISO-2022-JP", "UTF-8", "Shift_JIS", "GB2312", "ASCII"
                    cmbCode.Text = defaultCharset
                Case Else
                    cmbCode.Text = "その他"
                    txtCode.Text = defaultCharset
            End Select
            Select Case defaultReceiveCharset
                Case "ISO-2022-JP", "UTF-8", "Shift_JIS", "GB2312", "ASCII"
                    cmbRCode.Text = defaultReceiveCharset
                Case Else
                    cmbRCode.Text = "その他"
                    txtRCode.Text = defaultReceiveCharset
            End Select
            ' LP holds Base64 of the UTF-8 bytes, so "YWJj" yields "abc". If the text is not valid
            ' Base64, its own ASCII bytes are used, so the stored text itself is shown as the
            ' password.
            If pass <> "" Then
                'パスワードをデコード
                Dim CharArray() As Char = pass.ToCharArray
                Dim Bytes() As Byte
                Try
                    Bytes = Convert.FromBase64CharArray(CharArray, 0, CharArray.Length)
                Catch ex As Exception
                    MsgBox("パスワードのデコードに失敗しました。" & vbCrLf & ex.Message)
                    Bytes = System.Text.Encoding.ASCII.GetBytes(pass)
                End Try
                'パスワードに反映
                openPass = Encoding.GetEncoding("UTF-8").GetString(Bytes)
            End If
            ' Both boxes get the same value so the match check in btnOK_Click passes when the
            ' password is left unchanged.
            txtPass.Text = openPass
            txtPass2.Text = openPass
        Catch ex As Exception
            Try
                ' TF is Nothing when opening the file failed; the empty Catch absorbs that error
                ' so the message below still shows.
                TF.Close()
                TF = Nothing
            Catch
            End Try
            MsgBox("環境設定ファイル(env.txt)読み込みエラー" & vbCrLf & ex.Message)
        End Try
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        retSettinEnv = False
        Me.Close()
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' Validation happens before anything is written or any global is changed, so exiting here
        ' leaves the file and globals untouched.
        If txtPass.Text <> txtPass2.Text Then
            MsgBox("入力されたパスワードと再入力されたパスワードが異なります。")
            txtPass.Focus()
            Exit Sub
        End If
        If cmbCode.Text = "その他" And Trim(txtCode.Text) = "" Then
            MsgBox("デフォルト文字コードが正しくありません。")
            Exit Sub
        End If
        If cmbRCode.Text = "その他" And Trim(txtRCode.Text) = "" Then
            MsgBox("受信時文字コードが正しくありません。")
            Exit Sub
        End If
        ' Tags and values are appended in the same order, so the nth value belongs to the nth tag.
        ' Each value, including the last, is followed by a comma.
        Dim tagList As String = "ReceiveTimer,AutoReceiveAccounts,ReceiveLoad,LP,ClearTemp,ClearDust,OpenMailSec,DefaultCharset,DefaultMIME,DefaultReceiveCharset"
        Dim valList As New StringBuilder
        Dim openPass As String = ""
        Dim clearTempFlag As String = "0"
        Dim clearDustFlag As String = "0"
        Dim temp As String = "1"
        Dim defCharset As String = "ISO-2022-JP"
        Dim defaultReceiveCharset As String = "UTF-8"
        Dim defMIME As String = "Base64"
        'パスワードをエンコード
        If txtPass.Text <> "" Then
            Dim utf8 As Encoding = Encoding.GetEncoding("UTF-8")
            ' Reverses the load-time decoding: "abc" becomes "YWJj". An empty password is written
            ' as an empty LP value.
            openPass = Convert.ToBase64String(utf8.GetBytes(txtPass.Text))
        End If
        '起動時に受信
        If rdoR0.Checked Then
            temp = "0"
        Else
            If rdoAccount1.Checked Then
                temp = "1"
            Else
                temp = "2"
            End If
        End If
        '終了時に一時ファイルを削除
        If rdo0.Checked Then
            clearTempFlag = "0"
            '削除関数用
            CLEARTEMP = "0"
        Else
            clearTempFlag = "1"
            '削除関数用
            CLEARTEMP = "1"
        End If
        '終了時にごみ箱を空に
        If rdoD0.Checked Then
            clearDustFlag = "0"
            '削除関数用
            CLEARDUST = "0"
        Else
            clearDustFlag = "1"
            '削除関数用
            CLEARDUST = "1"
        End If
        If cmbCode.Text = "その他" Then
            defCharset = Trim(txtCode.Text)
        Else
            defCharset = cmbCode.Text
        End If
        defMIME = cmbMIME.Text
        If cmbRCode.Text = "その他" Then
            defaultReceiveCharset = Trim(txtRCode.Text)
        Else
            defaultReceiveCharset = cmbRCode.Text
        End If
        Try
            ' Val reads the leading number, so "2.5" gives 2.5 and "" gives 0.
            valList.Append(Val(txtTimer.Text) & ",")
            valList.Append(retAutoReceives & ",")
            valList.Append(temp & ",")
            valList.Append(openPass & ",")
            valList.Append(clearTempFlag & ",")
            valList.Append(clearDustFlag & ",")
            valList.Append(txtOpenMailSec.Text & ",")
            valList.Append(defCharset & ",")
            valList.Append(defMIME & ",")
            valList.Append(defaultReceiveCharset & ",")
            WriteSettings(ENVFILE, tagList, valList.ToString)
            If Val(txtTimer.Text) > 0 Then
                ' Minutes to milliseconds: 2.5 * 60 * 1000 = 150000.
                retTimerInterval = Val(txtTimer.Text) * 60 * 1000
            Else
                retTimerInterval = 0
            End If
            If Val(txtOpenMailSec.Text) > 0 Then
                ' Seconds to milliseconds: "30" gives 30000.
                retOpenTimerInterval = Val(txtOpenMailSec.Text) * 1000
            Else
                retOpenTimerInterval = 0
            End If
            retSettinEnv = True
        Catch ex As Exception
            ' The charset and MIME globals below are updated whether or not this write succeeded.
            MsgBox("環境設定ファイル(env.txt)の更新に失敗しました。" & vbCrLf & ex.Message)
            retSettinEnv = False
        End Try
        '転送先文字コードを反映
        DEFAULTCHARSET = defCharset.ToLower
        'デフォルトMIMEを反映
        DEFAULTMIME = defMIME.ToLower
        '受信時文字コードを反映
        DEFAULTRECEIVECODE = defaultReceiveCharset.ToLower

        valList = Nothing
        Me.Close()
    End Sub

    Private Sub btnSelectAccount_Click(sender As Object, e As EventArgs) Handles btnSelectAccount.Click
        ' The dialog starts from the current list. An Accounts value of "-1" keeps the previous
        ' list.
        Dim f As New frmSettingSelectAccounts(retAutoReceives)
        f.ShowDialog()
        If f.Accounts <> "-1" Then retAutoReceives = f.Accounts
        f.Close()
        f.Dispose()
    End Sub
    ''' <summary>
    ''' The Double field is converted to Long on return, so fractional milliseconds are rounded.
    ''' </summary>
    ReadOnly Property TimerInterval As Long
        Get
            Return retTimerInterval
        End Get
    End Property
    ReadOnly Property OpenTimerInterval As Long
        Get
            Return retOpenTimerInterval
        End Get
    End Property
    ReadOnly Property AutoReceives As String
        Get
            Return retAutoReceives
        End Get
    End Property
    ReadOnly Property SettingEnv As Boolean
        Get
            Return retSettinEnv
        End Get
    End Property

    Private Sub cmbCode_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbCode.SelectedIndexChanged
        ' The free-text box is usable only while "その他" is selected; btnOK_Click rejects it if it
        ' is blank.
        If cmbCode.SelectedItem = "その他" Then
            txtCode.Enabled = True
        Else
            txtCode.Enabled = False
        End If
    End Sub

    Private Sub cmbRCode_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbRCode.SelectedIndexChanged
        If cmbRCode.SelectedItem = "その他" Then
            txtRCode.Enabled = True
        Else
            txtRCode.Enabled = False
        End If
    End Sub

    Private Sub rdoR1_CheckedChanged(sender As Object, e As EventArgs) Handles rdoR1.CheckedChanged
        If rdoR1.Checked Then
            rdoAccount1.Enabled = True
            rdoAccount0.Enabled = True
            ' After loading with ReceiveLoad "0" neither account option is checked, so re-enabling
            ' them selects rdoAccount1 to keep one choice set.
            If rdoAccount0.Checked = False And rdoAccount1.Checked = False Then
                rdoAccount1.Checked = True
            End If
        End If
    End Sub

    Private Sub rdoR0_CheckedChanged(sender As Object, e As EventArgs) Handles rdoR0.CheckedChanged
        If rdoR0.Checked Then
            rdoAccount1.Enabled = False
            rdoAccount0.Enabled = False
        End If
    End Sub

    Private Sub txtTimer_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTimer.KeyPress
        If e.KeyChar <> ControlChars.Back Then
            ' Digits, the decimal point and Backspace pass. Any other key is replaced by the null
            ' character, so it is not inserted.
            If Not Regex.IsMatch(e.KeyChar, "[0-9]") And e.KeyChar <> "."c Then
                e.KeyChar = ChrW(0)
            End If
        End If
    End Sub

    Private Sub txtOpenMailSec_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtOpenMailSec.KeyPress
        If e.KeyChar <> ControlChars.Back Then
            ' Unlike txtTimer, no decimal point is accepted, so only whole seconds can be typed.
            If Not Regex.IsMatch(e.KeyChar, "[0-9]") Then
                e.KeyChar = ChrW(0)
            End If
        End If
    End Sub
End Class
