' Incremental search over the owning mail form's txtMain, where each Find press continues just
' past the previous match. The next start index and the last search text live in fields, so new
' search text restarts from the top. A miss shows a message and wraps to the start. The
' case-sensitivity checkbox is loaded from and saved to the settings file.
Option Compare Text

Public Class frmFind
    Private PvFind As Integer
    Private PvText As String

    Private frmN As frmNewMail

    Private Sub frmFind_FormClosing(sender As Object, e As FormClosingEventArgs) _
        Handles Me.FormClosing

        If chkUL.Checked Then
            WriteSettings(ENVFILE, "SearchUpperLower", "1")
        Else
            WriteSettings(ENVFILE, "SearchUpperLower", "0")
        End If

    End Sub

    Private Sub frmFind_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The owner must be a frmNewMail, because FindText reads txtMain through this field.
        frmN = Me.Owner
        Dim S As String
        S = Trim(ReadSetting(ENVFILE, "SearchUpperLower"))

        If S = "1" Then
            chkUL.Checked = True
        Else
            chkUL.Checked = False
        End If

    End Sub

    Private Sub btnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFind.Click
        FindText()
    End Sub

    Private Sub FindText()
        Dim I As Integer

        If Not frmN.txtMain.Visible Then Return

        ' Under Option Compare Text, changing only letter case keeps the current position.
        If txtFind.Text <> PvText Then
            PvFind = 0
            PvText = txtFind.Text
        End If
        If chkUL.Checked Then
            I = frmN.txtMain.Text.IndexOf(Trim(txtFind.Text), PvFind)
        Else
            I = frmN.txtMain.Text.ToLower.IndexOf(Trim(txtFind.Text.ToLower), PvFind)
        End If

        ' For "abcabc" and "bc", the first match is at 1 and sets the next start to 3. The second
        ' match is at 4 and sets it to 6. The search from 6 then fails and wraps to 0.
        If I > -1 Then
            frmN.txtMain.Select(I, Trim(txtFind.Text).Length)
            frmN.Activate()
            frmN.txtMain.Focus()
            frmN.txtMain.ScrollToCaret()
            PvFind = I + Trim(txtFind.Text).Length
        Else
            MsgBox("最後まで検索しました。初めから検索します。")
            PvFind = 0
        End If
        ' Keeps the next start index within the text length.
        If PvFind > frmN.txtMain.Text.Length Then PvFind = 0

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub txtFind_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtFind.KeyDown
        If e.KeyCode = Keys.Enter Then
            btnFind.Focus()
        End If
    End Sub

End Class
