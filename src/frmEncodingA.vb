' Dialog that turns a character-code choice and a MIME choice into strings that the caller reads
' through Code_Attach and MIME_Attach after the form closes. Load and Cancel set the code to
' "9999", and only Open replaces it. So a caller can tell a cancelled dialog from an accepted one.
Option Compare Text

Public Class frmEncodingA
    Private PvCode As String
    Private PvMIME As String

    Private Sub frmEncodingA_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PvCode = "9999"
        Me.Hide()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        PvCode = "9999"
        Me.Close()
    End Sub

    ''' <summary>
    ''' The free-text box is editable only while "その他" is chosen.
    ''' </summary>
    Private Sub cmbCode_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCode.SelectedIndexChanged
        If cmbCode.SelectedItem = "その他" Then
            txtCode.Enabled = True
        Else
            txtCode.Enabled = False
        End If
    End Sub

    Public ReadOnly Property Code_Attach()
        Get
            Return PvCode
        End Get
    End Property
    Public ReadOnly Property MIME_Attach()
        Get
            Return PvMIME
        End Get
    End Property

    ''' <summary>
    ''' Selecting "その他" with "abc" typed gives "abc", and with the box empty gives "". "自動" or no
    ''' selection also gives "".
    ''' </summary>
    Private Sub btnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpen.Click
        If Not cmbCode.SelectedItem = Nothing Then
            If cmbCode.SelectedItem.ToString = "その他" Then
                If txtCode.Text = "" Then
                    PvCode = ""
                Else
                    PvCode = txtCode.Text
                End If
            Else
                If cmbCode.SelectedItem.ToString = "自動" Then
                    PvCode = ""
                Else
                    PvCode = cmbCode.SelectedItem.ToString
                End If
            End If
        Else
            PvCode = ""
        End If
        ' MIME is resolved separately, so it gets "" for "自動" or no selection.
        If Not cmbMIME.SelectedItem = Nothing Then
            If cmbMIME.SelectedItem.ToString = "自動" Then
                PvMIME = ""
            Else
                PvMIME = cmbMIME.SelectedItem.ToString
            End If
        Else
            PvMIME = ""
        End If

        Me.Close()

    End Sub
End Class
