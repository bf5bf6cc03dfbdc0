' Asks for a reply-to address. The constructor fills the text box and Address with the caller's
' value, OK stores the checked text trimmed, Cancel clears it, and typing is limited to address
' characters.
Imports System.Text.RegularExpressions

Public Class frmReplyto
    Public Sub New(ByVal strAddress As String)

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        txtAddress.Text = strAddress
        PvAddress = strAddress
    End Sub


    Private PvAddress As String
    Public ReadOnly Property Address As String
        Get
            Return PvAddress
        End Get
    End Property

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Cancel leaves Address empty, and Close of a modal dialog keeps the form so Address can still be read.
        PvAddress = ""
        Me.Close()
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' IndexOf returns -1 when there is no "@" and 0 when the text starts with it, so both are
        ' rejected; "a@b" gives 1 and passes.
        If txtAddress.Text.IndexOf("@"c) < 1 Then
            MsgBox("アドレスの形式が正しくありません。")
            Return
        End If
        PvAddress = Trim(txtAddress.Text)
        Me.Close()
    End Sub

    Private Sub txtAddress_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtAddress.KeyPress
        ' Codes 3 and 22 are Ctrl+C and Ctrl+V, let through so copy and paste keep working.
        If Asc(e.KeyChar) = 3 Or Asc(e.KeyChar) = 22 Then
            Return
        End If

        If e.KeyChar = ChrW(Keys.Back) Then
            Return
        End If
        ' Any character other than letters, digits, '-', '_', '.' or '@' becomes ChrW(0), which
        ' drops the keystroke.
        If Not Regex.IsMatch(e.KeyChar, "[-_.a-zA-Z0-9@]") Then
            e.KeyChar = ChrW(0)
        End If
    End Sub

End Class
