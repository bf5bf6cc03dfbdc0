' Incremental search over the main form's txtMain1, where each Find press continues just past the
' previous match. The next start index and the last search text are kept in fields, so entering
' different search text restarts from the top. A miss shows a message and wraps to the start. The
' case-sensitivity checkbox shares the "SearchUpperLower" setting with the other find dialog,
' loaded on open and saved on close.
Option Compare Text

Public Class frmFind2
    Private PvFind As Integer
    Private PvText As String

    Private frmN As frmMain

    Private Sub frmFind2_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) _
        Handles Me.FormClosing

        If chkUL.Checked Then
            WriteSettings(ENVFILE, "SearchUpperLower", "1")
        Else
            WriteSettings(ENVFILE, "SearchUpperLower", "0")
        End If

    End Sub

    Private Sub frmFind_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The owner must be a frmMain, because FindText searches its txtMain1.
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

        If Not frmN.txtMain1.Visible Then Return

        ' The search trims spaces from the text, but this check compares the untrimmed text.
        If txtFind.Text <> PvText Then
            PvFind = 0
            PvText = txtFind.Text
        End If
        If chkUL.Checked Then
            I = frmN.txtMain1.Text.IndexOf(Trim(txtFind.Text), PvFind)
        Else
            ' The unchecked case is case-insensitive because both sides are lowercased before
            ' searching.
            I = frmN.txtMain1.Text.ToLower.IndexOf(Trim(txtFind.Text.ToLower), PvFind)
        End If

        If I > -1 Then
            frmN.txtMain1.Select(I, Trim(txtFind.Text).Length)
            frmN.Activate()
            frmN.txtMain1.Focus()
            frmN.txtMain1.ScrollToCaret()
            ' The next search starts at the end of this match, so overlapping matches are skipped.
            PvFind = I + Trim(txtFind.Text).Length
        Else
            MsgBox("最後まで検索しました。初めから検索します。")
            PvFind = 0
        End If
        If PvFind > frmN.txtMain1.Text.Length Then PvFind = 0

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub txtFind_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtFind.KeyDown
        ' Enter only moves focus to the Find button and does not search.
        If e.KeyCode = Keys.Enter Then
            btnFind.Focus()
        End If
    End Sub

    Private Sub txtFind_TextChanged(sender As Object, e As EventArgs) Handles txtFind.TextChanged

    End Sub
End Class
