''' <summary>
''' Shows a yes/no prompt and reports the answer through YesNo once the form closes. NeverShow turns
''' true only when Yes is clicked with chkShow checked; No, or closing the window any other way,
''' leaves both false.
''' </summary>
Public Class frmAlertAttach
    Private PvYesNo As Boolean
    Private PvNeverShow As Boolean
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

    Private Sub btnNo_Click(sender As Object, e As EventArgs) Handles btnNo.Click
        PvYesNo = False
        Close()
    End Sub

    Private Sub btnYes_Click(sender As Object, e As EventArgs) Handles btnYes.Click
        PvYesNo = True
        If chkShow.Checked Then PvNeverShow = True
        Close()
    End Sub

    Public ReadOnly Property YesNo As Boolean
        Get
            Return PvYesNo
        End Get
    End Property

    Public ReadOnly Property NeverShow As Boolean
        Get
            Return PvNeverShow
        End Get
    End Property

End Class
