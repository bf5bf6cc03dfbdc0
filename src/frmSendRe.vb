''' <summary>
''' Lets the user edit a prefix template string. The constructor loads the caller's text, the
''' placeholder buttons splice angle-bracketed tokens in at the caret, and OK or Cancel store the
''' outcome for the caller to read through Prefix after the dialog closes. Cancel stores "-1", while
''' closing the window any other way leaves Prefix as Nothing.
''' </summary>
Public Class frmSendRe
    Private retPrefix As String
    Public Sub New(ByVal strPrefix As String)
        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        txtPrefix.Text = strPrefix
        ' Collapses the selection to the start so the loaded text is not shown highlighted and the
        ' first insertion lands at position 0.
        txtPrefix.Select(0, 0)
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        retPrefix = "-1"
        ' Close of a modal dialog only hides it, so the caller can still read Prefix afterwards.
        Me.Close()
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' Any text is accepted unchanged, including an empty string.
        retPrefix = txtPrefix.Text
        Me.Close()
    End Sub
    Public ReadOnly Property Prefix() As String
        Get
            ' Returns Nothing until OK or Cancel has been clicked.
            Return retPrefix
        End Get
    End Property

    Private Sub btnSenderName_Click(sender As Object, e As EventArgs) Handles btnSenderName.Click
        ' Read before Text is replaced, because assigning Text resets the caret; any selected text
        ' is kept, with the token placed before it.
        Dim intPos As Integer = txtPrefix.SelectionStart
        Dim strBefore As String = txtPrefix.Text
        txtPrefix.Text = strBefore.Insert(intPos, "<送信者名>")
        ' Focus goes back to the box, since clicking the button took it.
        txtPrefix.Focus()
        ' Puts the caret just after the six-character token, e.g. caret 3 in "Re:" gives
        ' "Re:<送信者名>" with caret 9.
        txtPrefix.Select(intPos + 6, 0)
    End Sub
    Private Sub btnSenderAddress_Click(sender As Object, e As EventArgs)
        Dim intPos As Integer = txtPrefix.SelectionStart
        Dim strBefore As String = txtPrefix.Text
        txtPrefix.Text = strBefore.Insert(intPos, "<送信者アドレス>")
        txtPrefix.Focus()
        txtPrefix.Select(intPos + 9, 0)
    End Sub
    Private Sub btnReceiveDay_Click(sender As Object, e As EventArgs) Handles btnReceiveDay.Click
        Dim intPos As Integer = txtPrefix.SelectionStart
        Dim strBefore As String = txtPrefix.Text
        txtPrefix.Text = strBefore.Insert(intPos, "<受信日時>")
        txtPrefix.Focus()
        txtPrefix.Select(intPos + 6, 0)
    End Sub

    Private Sub btnSubject_Click(sender As Object, e As EventArgs) Handles btnSubject.Click
        Dim intPos As Integer = txtPrefix.SelectionStart
        Dim strBefore As String = txtPrefix.Text
        txtPrefix.Text = strBefore.Insert(intPos, "<件名>")
        txtPrefix.Focus()
        txtPrefix.Select(intPos + 4, 0)
    End Sub

    Private Sub btnReceiveName_Click(sender As Object, e As EventArgs) Handles btnReceiveName.Click
        Dim intPos As Integer = txtPrefix.SelectionStart
        Dim strBefore As String = txtPrefix.Text
        txtPrefix.Text = strBefore.Insert(intPos, "<受信者名>")
        txtPrefix.Focus()
        txtPrefix.Select(intPos + 6, 0)
    End Sub
    Private Sub btnReceiveAddress_Click(sender As Object, e As EventArgs)
        Dim intPos As Integer = txtPrefix.SelectionStart
        Dim strBefore As String = txtPrefix.Text
        txtPrefix.Text = strBefore.Insert(intPos, "<受信者アドレス>")
        txtPrefix.Focus()
        txtPrefix.Select(intPos + 9, 0)
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles btnClear.Click
        ' Making Button2 the default means pressing Enter answers No, so the text survives an
        ' accidental keypress.
        Dim result As DialogResult = MessageBox.Show("クリアしますか？",
                                                     "クリアの確認",
                                                     MessageBoxButtons.YesNo,
                                                     MessageBoxIcon.Exclamation,
                                                     MessageBoxDefaultButton.Button2)

        If result = DialogResult.Yes Then
            txtPrefix.Text = ""
        End If
    End Sub
End Class
