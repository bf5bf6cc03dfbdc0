' Edits one account's mail-receive settings, stored as "Key:value" lines in receive.txt under
' ROOTPATH\account. Load parses the file into local strings and then sets the radio buttons, the
' check box and the text boxes. OK rebuilds all nine keys from the controls and overwrites the
' file. Two colours are each held in three numeric text boxes and shown on a label, which
' Color1Set or Color2Set repaints. The caller reads the outcome through SettingReceive after the
' form closes, because OK and Cancel both record it in retSettingReceive before closing.
Option Compare Text

Public Class frmSettingReceive

    ''' <summary>
    ''' The account name given here becomes part of every file path, so it must be set before Load
    ''' runs.
    ''' </summary>
    Sub New(ByVal strAccount As String)

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        PvAccount = strAccount
    End Sub

    ''' <summary>
    ''' The chosen colour paints the label directly, and its R, G and B bytes fill the text boxes as
    ''' text, so a pick of (255, 128, 0) puts "255", "128" and "0" in the boxes.
    ''' </summary>
    Private Sub btnColor1_Click(sender As Object, e As EventArgs) Handles btnColor1.Click
        Dim cDialog As New ColorDialog
        Dim ret As String = ""

        If cDialog.ShowDialog() = DialogResult.OK Then

            lblColor1.BackColor = cDialog.Color
            txtR1.Text = cDialog.Color.R
            txtG1.Text = cDialog.Color.G
            txtB1.Text = cDialog.Color.B

        End If

        cDialog = Nothing
    End Sub

    ''' <summary>
    ''' Same as the first colour picker, but it fills the second colour's label and boxes.
    ''' </summary>
    Private Sub btnColor2_Click(sender As Object, e As EventArgs) Handles btnColor2.Click
        Dim cDialog As New ColorDialog
        Dim ret As String = ""

        If cDialog.ShowDialog() = DialogResult.OK Then

            lblColor2.BackColor = cDialog.Color
            txtR2.Text = cDialog.Color.R
            txtG2.Text = cDialog.Color.G
            txtB2.Text = cDialog.Color.B

        End If

        cDialog = Nothing
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        retSettingReceive = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' Replacing the key with ChrW(0) suppresses it, so only typed digits and backspace (character
    ''' code 8) reach the box.
    ''' </summary>
    Private Sub txtR1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtR1.KeyPress

        '0-9とバックスペース以外は入力させない
        If Not e.KeyChar = Chr(8) Then '8はbackspace
            ' 0から9の数値か調べる
            If Not System.Text.RegularExpressions.Regex.IsMatch(e.KeyChar, "[0-9]") Then
                '文字列は破棄する
                e.KeyChar = ChrW(0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Val reads the leading digits, so "300" gives 300 and shows the message while the label keeps
    ''' its old colour. An empty box is set to "0" before the repaint, so FromArgb gets a number.
    ''' </summary>
    Private Sub txtR1_LostFocus(sender As Object, e As EventArgs) Handles txtR1.LostFocus

        If Val(txtR1.Text) > 255 Then
            MsgBox("最大値は255までです。")

        Else
            If txtR1.Text = "" Then
                txtR1.Text = 0
            End If

            Color1Set()
        End If

    End Sub

    ''' <summary>
    ''' Same digit-and-backspace filter as the red box, for the green channel of the first colour.
    ''' </summary>
    Private Sub txtG1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtG1.KeyPress

        '0-9とバックスペース以外は入力させない
        If Not e.KeyChar = Chr(8) Then '8はbackspace
            ' 0から9の数値か調べる
            If Not System.Text.RegularExpressions.Regex.IsMatch(e.KeyChar, "[0-9]") Then
                '文字列は破棄する
                e.KeyChar = ChrW(0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same 255 check and empty-to-"0" rule as the red box, then the first colour label is
    ''' repainted.
    ''' </summary>
    Private Sub txtG1_LostFocus(sender As Object, e As EventArgs) Handles txtG1.LostFocus

        If Val(txtG1.Text) > 255 Then
            MsgBox("最大値は255までです。")

        Else
            If txtG1.Text = "" Then
                txtG1.Text = 0
            End If

            Color1Set()
        End If

    End Sub

    ''' <summary>
    ''' Digit filter for the blue channel of the first colour.
    ''' </summary>
    Private Sub txtB1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtB1.KeyPress

        '0-9とバックスペース以外は入力させない
        If Not e.KeyChar = Chr(8) Then '8はbackspace
            ' 0から9の数値か調べる
            If Not System.Text.RegularExpressions.Regex.IsMatch(e.KeyChar, "[0-9]") Then
                '文字列は破棄する
                e.KeyChar = ChrW(0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Range check and repaint for the blue channel of the first colour.
    ''' </summary>
    Private Sub txtB1_LostFocus(sender As Object, e As EventArgs) Handles txtB1.LostFocus

        If Val(txtB1.Text) > 255 Then
            MsgBox("最大値は255までです。")

        Else
            If txtB1.Text = "" Then
                txtB1.Text = 0
            End If

            Color1Set()
        End If

    End Sub

    ''' <summary>
    ''' FromArgb gets the three texts converted to integers, so "12", "0", "255" paints an opaque
    ''' colour. An empty box or a value above 255 throws, and the empty Catch leaves the label's
    ''' previous colour.
    ''' </summary>
    Private Sub Color1Set()

        Try
            lblColor1.BackColor = Drawing.Color.FromArgb(txtR1.Text, txtG1.Text, txtB1.Text)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Works like Color1Set, using the second colour's boxes and label.
    ''' </summary>
    Private Sub Color2Set()

        Try
            lblColor2.BackColor = Drawing.Color.FromArgb(txtR2.Text, txtG2.Text, txtB2.Text)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Digit filter for the red channel of the second colour.
    ''' </summary>
    Private Sub txtR2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtR2.KeyPress

        '0-9とバックスペース以外は入力させない
        If Not e.KeyChar = Chr(8) Then '8はbackspace
            ' 0から9の数値か調べる
            If Not System.Text.RegularExpressions.Regex.IsMatch(e.KeyChar, "[0-9]") Then
                '文字列は破棄する
                e.KeyChar = ChrW(0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Range check and repaint for the red channel of the second colour.
    ''' </summary>
    Private Sub txtR2_LostFocus(sender As Object, e As EventArgs) Handles txtR2.LostFocus

        If Val(txtR2.Text) > 255 Then
            MsgBox("最大値は255までです。")

        Else
            If txtR2.Text = "" Then
                txtR2.Text = 0
            End If

            Color2Set()
        End If
    End Sub


    ''' <summary>
    ''' Digit filter for the green channel of the second colour.
    ''' </summary>
    Private Sub txtG2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtG2.KeyPress

        '0-9とバックスペース以外は入力させない
        If Not e.KeyChar = Chr(8) Then '8はbackspace
            ' 0から9の数値か調べる
            If Not System.Text.RegularExpressions.Regex.IsMatch(e.KeyChar, "[0-9]") Then
                '文字列は破棄する
                e.KeyChar = ChrW(0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Range check and repaint for the green channel of the second colour.
    ''' </summary>
    Private Sub txtG2_LostFocus(sender As Object, e As EventArgs) Handles txtG2.LostFocus

        If Val(txtG2.Text) > 255 Then
            MsgBox("最大値は255までです。")

        Else
            If txtG2.Text = "" Then
                txtG2.Text = 0
            End If

            Color2Set()
        End If

    End Sub

    ''' <summary>
    ''' Digit filter for the blue channel of the second colour.
    ''' </summary>
    Private Sub txtB2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtB2.KeyPress

        '0-9とバックスペース以外は入力させない
        If Not e.KeyChar = Chr(8) Then '8はbackspace
            ' 0から9の数値か調べる
            If Not System.Text.RegularExpressions.Regex.IsMatch(e.KeyChar, "[0-9]") Then
                '文字列は破棄する
                e.KeyChar = ChrW(0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Range check and repaint for the blue channel of the second colour.
    ''' </summary>
    Private Sub txtB2_LostFocus(sender As Object, e As EventArgs) Handles txtB2.LostFocus

        If Val(txtB2.Text) > 255 Then
            MsgBox("最大値は255までです。")

        Else
            If txtB2.Text = "" Then
                txtB2.Text = 0
            End If

            Color2Set()
        End If

    End Sub

    Private Sub frmSettingReceive_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim sPath As String = ROOTPATH & "\" & PvAccount & "\receive.txt"
        Dim st As System.IO.StreamReader = Nothing
        Dim aLine As String = ""
        Dim sKEY As String = ""

        ' These defaults apply to any key missing from the file. An empty file therefore selects
        ' rdo0, UID, rdoReceiving1, rdoNew1 and rdoSort1.
        Dim sDelAfterPOP As String = "0"            '受信後メールをサーバーから削除
        Dim sNotReceiveAgain As String = "0"  'リストにあるメールは再受信しないオン -> 1/オフ -> 0
        Dim sUIDorMID As String = "0"             '判別方式 UID -> 0 / Message-ID -> 1
        Dim sReceiving As String = "1"            '受信ちゅう表示 する -> 1 / しない -> 0
        Dim sNewMailPop As String = "1"           '新着ポップアップ電源
        Dim sNewMailColor As String = "0-0-0"
        Dim sSort As String = "1"                 '受信したメールを自動分別・即移動

        Try
            ' The file is read as Shift-JIS. A missing or unreadable file throws and goes to the
            ' rebuild prompt in the Catch.
            st = New System.IO.StreamReader(sPath, System.Text.Encoding.GetEncoding("Shift-jis"))

            Do Until st.Peek() < 0
                aLine = st.ReadLine()

                ' Blank lines are skipped. Any other line must contain a colon, because IndexOf
                ' returns -1 without one and Substring then throws.
                If aLine <> "" Then

                    ' The key is the text before the first colon, so "Timeout: 30" gives the key
                    ' "Timeout" and, after Trim, the value "30".
                    sKEY = aLine.Substring(0, aLine.IndexOf(":"))

                    ' Keys match regardless of case, and unknown keys are ignored.
                    Select Case sKEY.ToLower

                        ' The value must be three parts joined by "-", such as "255-0-0". With
                        ' fewer parts the index throws and the whole load falls into the Catch.
                        Case "newmailcolor"
                            sNewMailColor = Trim(aLine.Substring(sKEY.Length + 1, aLine.Length - (sKEY.Length + 1)))
                            Dim newArr() As String = sNewMailColor.Split("-")

                            txtR1.Text = newArr(0)
                            txtG1.Text = newArr(1)
                            txtB1.Text = newArr(2)
                            Color1Set()

                        Case "oldmailcolor"
                            ' sNewMailColor is reused here only as a scratch string for the second
                            ' colour.
                            sNewMailColor = Trim(aLine.Substring(sKEY.Length + 1, aLine.Length - (sKEY.Length + 1)))
                            Dim oldArr() As String = sNewMailColor.Split("-")

                            txtR2.Text = oldArr(0)
                            txtG2.Text = oldArr(1)
                            txtB2.Text = oldArr(2)
                            Color2Set()

                        Case "delafterpop"
                            sDelAfterPOP = Trim(aLine.Substring(sKEY.Length + 1, aLine.Length - (sKEY.Length + 1)))

                        Case "notreceiveagain"
                            sNotReceiveAgain = Trim(aLine.Substring(sKEY.Length + 1, aLine.Length - (sKEY.Length + 1)))

                        Case "uidormid"
                            sUIDorMID = Trim(aLine.Substring(sKEY.Length + 1, aLine.Length - (sKEY.Length + 1)))

                        Case "receiving"
                            sReceiving = Trim(aLine.Substring(sKEY.Length + 1, aLine.Length - (sKEY.Length + 1)))

                        Case "newmailpop"
                            sNewMailPop = Trim(aLine.Substring(sKEY.Length + 1, aLine.Length - (sKEY.Length + 1)))

                        Case "sort"
                            sSort = Trim(aLine.Substring(sKEY.Length + 1, aLine.Length - (sKEY.Length + 1)))

                        Case "timeout"
                            ' The timeout text goes straight into the box, with no check on its
                            ' value.
                            txtTimeout.Text = Trim(aLine.Substring(sKEY.Length + 1, aLine.Length - (sKEY.Length + 1)))

                    End Select

                End If
            Loop

            st.Close()
            st = Nothing

            ' Only exactly "1" selects rdo1, and any other value selects rdo0.
            If sDelAfterPOP = "1" Then
                rdo1.Checked = True
            Else
                rdo0.Checked = True
            End If

            If sNotReceiveAgain = "1" Then
                chkAgain.Checked = True
            Else
                chkAgain.Checked = False
            End If

            ' "0" selects UID, and any other value selects Message-ID.
            If sUIDorMID = "0" Then
                rdoUID.Checked = True
            Else
                rdoMID.Checked = True
            End If

            ' Here only "0" turns the option off, and any other value selects the "1" button.
            If sReceiving = "0" Then
                rdoReceiving0.Checked = True
            Else
                rdoReceiving1.Checked = True
            End If

            If sNewMailPop = "0" Then
                rdoNew0.Checked = True
            Else
                rdoNew1.Checked = True
            End If

            If sSort = "0" Then
                rdoSort0.Checked = True
            Else
                rdoSort1.Checked = True
            End If

        Catch ex As Exception
            ' The radio buttons are set only after a complete parse, so a failure leaves them as
            ' designed, with only the boxes filled before the failing line.
            If st IsNot Nothing Then st.Close()
            st = Nothing
            Dim Res As DialogResult = MessageBox.Show("frmSettingReceive-Load" & vbCrLf & "受信設定ファイル(receive.txt)が壊れています。" & vbCrLf & "再作成しますか？",
                                                      "受信設定ファイル設定の破損",
                                                      MessageBoxButtons.YesNo)

            ' Print writes the empty string with no newline, so Yes truncates the file. The next
            ' load then sees Peek() < 0 at once and uses the defaults above.
            If (Res = DialogResult.Yes) Then
                Dim FFile As Integer
                FFile = FreeFile()
                FileOpen(FFile, ROOTPATH & "\" & PvAccount & "\receive.txt", OpenMode.Output)
                Print(FFile, "")
                ' FileClose with no arguments closes every file opened through FileOpen.
                FileClose()
            End If

        End Try


    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Dim sTmp As New Text.StringBuilder
        Dim FFile As Integer
        Dim sDelAfterPOP As String = "0"            '受信後メールをサーバーから削除
        Dim sNotReceiveAgain As String = "0"  'リストにあるメールは再受信しないオン -> 1/オフ -> 0
        Dim sUIDorMID As String = "0"             '判別方式 UID -> 0 / Message-ID -> 1
        Dim sReceiving As String = "1"            '受信ちゅう表示 する -> 1 / しない -> 0
        Dim sNewMailPop As String = "1"           '新着ポップアップ電源
        Dim sSort As String = "0"                 '受信したメールを自動分別・即移動
        ' The colours are saved exactly as the boxes hold them, for example "12-0-255".
        Dim sNewMailColor As String = txtR1.Text & "-" & txtG1.Text & "-" & txtB1.Text
        Dim sOldMailColor As String = txtR2.Text & "-" & txtG2.Text & "-" & txtB2.Text
        Dim sTimeout As String = "10"

        ' A timeout that Val reads as zero or less, including an empty box, is saved as "10". For
        ' example "30" stays "30" and "0" becomes "10".
        If Val(txtTimeout.Text) > 0 Then
            sTimeout = txtTimeout.Text
        End If

        ' Each setting comes only from its control, so the initial values above are always
        ' replaced.
        If rdo0.Checked = True Then
            sDelAfterPOP = "0"
        Else
            sDelAfterPOP = "1"
        End If

        If chkAgain.Checked = True Then
            sNotReceiveAgain = "1"
        Else
            sNotReceiveAgain = "0"
        End If

        If rdoUID.Checked = True Then
            sUIDorMID = "0"
        Else
            sUIDorMID = "1"
        End If

        If rdoReceiving0.Checked = True Then
            sReceiving = "0"
        Else
            sReceiving = "1"
        End If

        If rdoNew0.Checked = True Then
            sNewMailPop = "0"
        Else
            sNewMailPop = "1"
        End If

        If rdoSort0.Checked = True Then
            sSort = "0"
        Else
            sSort = "1"
        End If

        Try

            Dim sFilePath As String = ROOTPATH & "\" & PvAccount & "\receive.txt"

            ' The format is the "Key:value" lines that Load parses back, each ending in CRLF.
            sTmp.Append("DelAfterPOP:" & sDelAfterPOP & vbCrLf)
            sTmp.Append("NotReceiveAgain:" & sNotReceiveAgain & vbCrLf)
            sTmp.Append("UIDorMID:" & sUIDorMID & vbCrLf)
            sTmp.Append("Receiving:" & sReceiving & vbCrLf)
            sTmp.Append("NewMailPop:" & sNewMailPop & vbCrLf)
            sTmp.Append("NewMailColor:" & sNewMailColor & vbCrLf)
            sTmp.Append("OldMailColor:" & sOldMailColor & vbCrLf)
            sTmp.Append("Sort:" & sSort & vbCrLf)
            sTmp.Append("Timeout:" & sTimeout & vbCrLf)

            FFile = FreeFile()
            ' Output mode replaces the whole file.
            FileOpen(FFile, sFilePath, OpenMode.Output)

            Print(FFile, sTmp.ToString)

            FileClose()

            ' True is set only after the file is written and closed, so a failed write reports
            ' False.
            retSettingReceive = True

        Catch ex As System.Exception
            MsgBox("受信設定ファイル(receive.txt)の更新に失敗しました。" & vbCrLf & ex.Message)
            retSettingReceive = False
        End Try

        Me.Close()
    End Sub

    ''' <summary>
    ''' GroupBox2 is usable only while chkAgain is ticked. Load setting chkAgain raises this event
    ''' only when the value actually changes.
    ''' </summary>
    Private Sub chkAgain_CheckedChanged(sender As Object, e As EventArgs) Handles chkAgain.CheckedChanged
        If chkAgain.Checked = True Then
            GroupBox2.Enabled = True
        Else
            GroupBox2.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' This returns False unless OK wrote the file. That includes closing the window without either
    ''' button, since the field starts False.
    ''' </summary>
    Public ReadOnly Property SettingReceive As Boolean
        Get
            Dim bRet As Boolean = False

            bRet = retSettingReceive

            Return bRet
        End Get
    End Property

#Region "クラス内変数"

    ''' <summary>
    ''' This field is set by OK and Cancel and is read through SettingReceive.
    ''' </summary>
    Private retSettingReceive As Boolean

    ''' <summary>
    ''' This field holds the account folder name given to the constructor.
    ''' </summary>
    Private PvAccount As String

#End Region

    ''' <summary>
    ''' Keystrokes are limited to digits and backspace, while btnOK_Click still applies its own Val
    ''' check and uses "10" for a zero or empty timeout.
    ''' </summary>
    Private Sub txtTimeout_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTimeout.KeyPress
        '0-9とバックスペース以外は入力させない
        If Not e.KeyChar = Chr(8) Then '8はbackspace
            ' 0から9の数値か調べる
            If Not System.Text.RegularExpressions.Regex.IsMatch(e.KeyChar, "[0-9]") Then
                '文字列は破棄する
                e.KeyChar = ChrW(0)
            End If
        End If
    End Sub

End Class
