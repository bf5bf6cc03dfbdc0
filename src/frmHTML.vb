' Toolbar form that wraps the selected text in its owner's txtMain box in HTML tags, and acts only
' while that box is visible. Owner must be a frmNewMail. Bold, italic and underline insert fixed
' tags. Link and font first open a modal dialog, then use the attribute string it returns, and
' leave the text unchanged when that string is empty.
Option Compare Text

Public Class frmHTML

    Private Sub btnB_Click(sender As Object, e As EventArgs) Handles btnB.Click

        ' CType needs Owner to be a frmNewMail before any button is clicked, so the owner must be
        ' assigned when this form is shown.
        Dim f As frmNewMail = CType(Owner, frmNewMail)

        If f.txtMain.Visible Then
            ' Assigning SelectedText replaces the selection. With nothing selected it inserts
            ' "<B></B>" at the caret.
            f.txtMain.SelectedText = "<B>" & f.txtMain.SelectedText & "</B>"
        End If

        f = Nothing

    End Sub

    Private Sub btnI_Click(sender As Object, e As EventArgs) Handles btnI.Click

        Dim f As frmNewMail = CType(Owner, frmNewMail)

        If f.txtMain.Visible Then
            f.txtMain.SelectedText = "<I>" & f.txtMain.SelectedText & "</I>"
        End If

        f = Nothing

    End Sub

    Private Sub btnU_Click(sender As Object, e As EventArgs) Handles btnU.Click

        Dim f As frmNewMail = CType(Owner, frmNewMail)

        If f.txtMain.Visible Then
            f.txtMain.SelectedText = "<U>" & f.txtMain.SelectedText & "</U>"
        End If

        f = Nothing

    End Sub

    Private Sub btnL_Click(sender As Object, e As EventArgs) Handles btnL.Click

        Dim f As frmNewMail = CType(Owner, frmNewMail)

        If f.txtMain.Visible Then
            Dim i As New frmHTMLLink
            i.Activate()
            i.ShowDialog()
            ' AddressTag is appended directly after "<A", so it must carry its own leading space.
            ' An empty value leaves the text unchanged.
            If i.AddressTag <> "" Then
                f.txtMain.SelectedText = "<A" & i.AddressTag & ">" & f.txtMain.SelectedText & "</A>"
            End If
            i.Dispose()
        End If

        f = Nothing

        ' Brings this toolbar back to the front after the modal dialog closes.
        Activate()
    End Sub

    Private Sub btnF_Click(sender As Object, e As EventArgs) Handles btnF.Click

        Dim f As frmNewMail = CType(Owner, frmNewMail)

        If f.txtMain.Visible Then
            Dim i As New frmHTMLFont
            i.Activate()
            i.ShowDialog()
            ' FontT looks like ' face="Arial" size="3"' and goes straight after "<FONT". It is
            ' empty after Cancel or when nothing was chosen.
            If i.FontT <> "" Then
                f.txtMain.SelectedText = "<FONT" & i.FontT & ">" & f.txtMain.SelectedText & "</FONT>"
            End If
            ' Close of a modal dialog only ends ShowDialog, so the dialog is disposed here after FontT is read.
            i.Dispose()
        End If

        f = Nothing

        Activate()

    End Sub
End Class
