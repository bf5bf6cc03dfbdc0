' Collects a character code and MIME setting for a message's header and for its body from four
' combo boxes, and the read-only properties return them in lower case. Load and Cancel put "9999"
' in the header code, and only Open overwrites it, so "9999" remains whenever the form closes
' without Open. An empty string stands for "自動", for no selection, or for "その他" with a blank text
' box.
Option Compare Text

Public Class frmEncoding
    Private PvCodeH As String
    Private PvCodeB As String
    Private PvMIMEH As String
    Private PvMIMEB As String

    Private Sub frmEncoding_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        '初期設定
        PvCodeH = "9999"
        Me.Hide()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        '初期設定
        PvCodeH = "9999"

        Me.Close()
    End Sub

    Private Sub btnOpen_Click(sender As Object, e As EventArgs) Handles btnOpen.Click
        '文字コード　ヘッダ
        If cmbCodeH.SelectedItem <> Nothing Then
            ' Option Compare Text makes these string comparisons ignore case.
            If cmbCodeH.SelectedItem.ToString = "その他" Then
                If txtCodeH.Text = "" Then
                    PvCodeH = ""
                Else
                    ' The free-text entry is stored as typed and is lower-cased only when read
                    ' through the property.
                    PvCodeH = txtCodeH.Text
                End If
            ElseIf cmbCodeH.SelectedItem.ToString = "自動" Then
                PvCodeH = ""
            Else
                ' A listed item is stored as its display text, so an item "Shift_JIS" comes back
                ' from Code_Header as "shift_jis".
                PvCodeH = cmbCodeH.SelectedItem.ToString
            End If
        Else
            PvCodeH = ""
        End If

        'MIME　ヘッダ
        If cmbMIMEH.SelectedItem <> Nothing Then
            If cmbMIMEH.SelectedItem.ToString = "自動" Then
                PvMIMEH = ""
            Else
                PvMIMEH = cmbMIMEH.SelectedItem.ToString
            End If
        Else
            PvMIMEH = ""
        End If

        '文字コード　ボディ
        If cmbCodeB.SelectedItem <> Nothing Then
            If cmbCodeB.SelectedItem.ToString = "その他" Then
                If txtCodeB.Text = "" Then
                    PvCodeB = ""
                Else
                    PvCodeB = txtCodeB.Text
                End If
            ElseIf cmbCodeB.SelectedItem.ToString = "自動" Then
                PvCodeB = ""
            Else
                PvCodeB = cmbCodeB.SelectedItem.ToString
            End If
        Else
            PvCodeB = ""
        End If

        'MIME　ボディ
        If cmbMIMEB.SelectedItem <> Nothing Then
            If cmbMIMEB.SelectedItem.ToString = "自動" Then
                PvMIMEB = ""
            Else
                PvMIMEB = cmbMIMEB.SelectedItem.ToString
            End If
        Else
            PvMIMEB = ""
        End If

        Me.Close()
    End Sub

    Private Sub cmbCode_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbCodeH.SelectedIndexChanged
        ' Keeps the free-text box enabled only while "その他" is chosen; Open reads it only in that
        ' case.
        If cmbCodeH.SelectedItem = "その他" Then
            txtCodeH.Enabled = True
        Else
            txtCodeH.Enabled = False
        End If
    End Sub

    Private Sub cmbCodeB_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbCodeB.SelectedIndexChanged
        If cmbCodeB.SelectedItem = "その他" Then
            txtCodeB.Enabled = True
        Else
            txtCodeB.Enabled = False
        End If
    End Sub

    ReadOnly Property Code_Header As String
        Get
            ' Lower-casing happens on each read, so the stored field keeps the case the user chose
            ' or typed.
            Return PvCodeH.ToLower
        End Get
    End Property

    ReadOnly Property Code_Body As String
        Get
            Return PvCodeB.ToLower
        End Get
    End Property

    ReadOnly Property MIME_Header As String
        Get
            Return PvMIMEH.ToLower
        End Get
    End Property

    ReadOnly Property MIME_Body As String
        Get
            Return PvMIMEB.ToLower
        End Get
    End Property

End Class
