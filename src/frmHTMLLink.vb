Option Compare Text

Public Class frmHTMLLink

    ''' <summary>
    ''' Stays Nothing unless OK or Cancel runs; the caller treats that as empty.
    ''' </summary>
    Dim LinkTag As String

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click

        LinkTag = ""
        Me.Close()

    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click

        ' The tag starts with a space, giving e.g. <A href="http://example.jp/">; an empty URL
        ' inserts nothing.
        If Trim(txtURL.Text) <> "" Then
            LinkTag = " href=" & Chr(34) & Trim(txtURL.Text) & Chr(34)
        Else
            LinkTag = ""
        End If

        Me.Close()

    End Sub

    Public ReadOnly Property AddressTag() As String
        Get
            Return LinkTag
        End Get
    End Property

End Class
