Option Compare Text
Public Class frmReceiveCode
    Dim PvEncoding As String

    ReadOnly Property Encoding() As String
        Get
            Return PvEncoding
        End Get
    End Property
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' txtEncoding is enabled only while "その他" is selected, so Enabled marks a typed encoding.
        If txtEncoding.Enabled Then
            PvEncoding = Trim(txtEncoding.Text)
        Else
            PvEncoding = cmbEncoding.SelectedItem.ToString
        End If
        ' Closed, not hidden: under Mono a modal dialog ended by hiding leaves the main window
        ' disabled. ShowDialog does not dispose it, so the caller can still read Encoding.
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' An empty Encoding tells the caller the dialog was cancelled.
        PvEncoding = ""
        Me.Close()

    End Sub

    Private Sub cmbEncoding_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbEncoding.SelectedIndexChanged
        If cmbEncoding.SelectedItem.ToString = "その他" Then
            txtEncoding.Enabled = True
        Else
            txtEncoding.Enabled = False
        End If


    End Sub

    Private Sub frmReceiveCode_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cmbEncoding.Text = DEFAULTRECEIVECODE
        PvEncoding = ""
    End Sub
End Class
