Public Class frmVersion

    Private Sub frmVersion_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Title and Version come from the assembly's own attributes.
        lblName.Text = My.Application.Info.Title
        lblVersion.Text = "バージョン " & My.Application.Info.Version.ToString
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' Shown modeless with Show, so Close also disposes the form.
        Me.Close()
    End Sub
End Class
