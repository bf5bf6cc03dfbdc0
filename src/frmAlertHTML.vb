''' <summary>
''' Yes/No confirmation dialog with a "don't show again" checkbox. The pressed button is stored for
''' YesNo and the checkbox for NeverShow, both read by the caller after the form closes. Closing it
''' without pressing either button leaves both False.
''' </summary>
Public Class frmAlertHTML
    ''' <summary>
    ''' ユーザーの選択押下ボタン（True为Yes,False为No)
    ''' </summary>
    Private PvYesNo As Boolean
    ''' <summary>
    ''' 次回から表示しないチェックボックス
    ''' </summary>
    Private PvNeverShow As Boolean

    Private Sub btnNo_Click(sender As Object, e As EventArgs) Handles btnNo.Click
        PvYesNo = False
        Me.Close()
    End Sub

    Private Sub btnYes_Click(sender As Object, e As EventArgs) Handles btnYes.Click
        PvYesNo = True
        ' NeverShow is set only on Yes, and this form never resets it to False once set.
        If chkShow.Checked = True Then
            PvNeverShow = True
        End If
        Me.Close()
    End Sub
    ''' <summary>
    ''' ユーザーの選択押下ボタン（True为Yes,False为No)
    ''' </summary>
    ReadOnly Property YesNo As Boolean
        Get
            Return PvYesNo
        End Get
    End Property
    ''' <summary>
    ''' 次回から表示しないチェックボックス
    ''' </summary>
    ReadOnly Property NeverShow As Boolean
        Get
            Return PvNeverShow
        End Get
    End Property
End Class
