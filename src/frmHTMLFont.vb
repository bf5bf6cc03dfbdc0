' Modal dialog that builds the attribute part of an HTML FONT tag from a chosen face, colour and
' size. Loading fills the face list with installed font families. The colour button stores a
' #RRGGBB string in lblColor2. OK joins whichever values are set into FontTag, which the caller
' reads through FontT after ShowDialog returns. Cancel clears it.
Option Compare Text

Public Class frmHTMLFont

    ''' <summary>
    ''' Stays Nothing if the dialog closes without OK or Cancel. VB string comparison treats Nothing
    ''' as equal to "", so callers still see it as empty.
    ''' </summary>
    Dim FontTag As String

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click

        FontTag = ""
        Me.Close()

    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click


        Dim Fa As String = ""
        Dim Co As String = ""
        Dim Si As String = ""
        If Not IsNothing(cmbFont.SelectedItem) Then
            ' Each attribute begins with a space so the pieces join after "<FONT". Face Arial and
            ' size 3 with no colour give ' face="Arial" size="3"'.
            Fa = " face=" & Chr(34) & cmbFont.SelectedItem.ToString & Chr(34)
        End If
        ' Colour is added only when lblColor2 holds text, which btnColor sets.
        If lblColor2.Text <> "" Then
            Co = " color=" & Chr(34) & lblColor2.Text & Chr(34)
        End If
        If Not IsNothing(cmbSize.SelectedItem) Then
            Si = " size=" & Chr(34) & cmbSize.SelectedItem.ToString & Chr(34)
        End If

        FontTag = Fa & Co & Si

        Me.Close()

    End Sub

    Public ReadOnly Property FontT() As String
        Get
            Return FontTag
        End Get
    End Property

    Private Sub frmHTMLFont_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim fonts As New System.Drawing.Text.InstalledFontCollection()

        Dim font2() As FontFamily = fonts.Families
        Dim F As FontFamily
        For Each F In font2
            ' Skips "@"-prefixed families, which are the vertical-writing variants of East Asian
            ' fonts.
            If Not F.Name.StartsWith("@") Then
                cmbFont.Items.Add(F.Name)
            End If
        Next
        fonts.Dispose()

    End Sub

    Private Sub btnColor_Click(sender As Object, e As EventArgs) Handles btnColor.Click

        Dim Dialog = New ColorDialog
        Dim Color As String = ""
        If Dialog.ShowDialog() = DialogResult.OK Then
            ' Hex drops leading zeros, so each channel is padded to two digits. R=10, G=255, B=0
            ' gives "#0AFF00".
            lblColor2.Text = "#" & Hex(Dialog.Color.R).ToString.PadLeft(2, "0") & Hex(Dialog.Color.G).ToString.PadLeft(2, "0") & Hex(Dialog.Color.B).ToString.PadLeft(2, "0")
            lblColor.BackColor = Dialog.Color
        End If
        Dialog = Nothing

    End Sub
End Class
