''' <summary>
''' Confirmation dialog that shows a page URL in an editable box and records which button closed it.
''' Callers read YesNo, NeverShow and ModifiedURL after it closes. Closing it without pressing
''' either button leaves both flags at their default of False.
''' </summary>
Public Class frmAlertB
    ''' <summary>
    ''' ユーザーの選択押下ボタン（True为Yes,False为No)
    ''' </summary>
    Private PvYesNo As Boolean
    ''' <summary>
    ''' 次回から表示しないチェックボックス
    ''' </summary>
    Private PvNeverShow As Boolean
    ''' <summary>
    ''' フォーム表示
    ''' </summary>
    ''' <param name="strURL">ページのURL</param>
    Public Sub New(ByVal strURL As String)
        InitializeComponent()
        txtURL.Text = strURL
    End Sub


    Private Sub btnNo_Click(sender As Object, e As EventArgs) Handles btnNo.Click
        PvYesNo = False
        Me.Close()
    End Sub

    Private Sub btnYes_Click(sender As Object, e As EventArgs) Handles btnYes.Click
        PvYesNo = True
        ' The checkbox only counts when Yes is pressed; choosing No never sets NeverShow.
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
    '''   次回から表示しないチェックボックス
    ''' </summary>
    ReadOnly Property NeverShow As Boolean
        Get
            Return PvNeverShow
        End Get
    End Property
    ''' <summary>
    '''   URLが編集された場合の、修正後のURL
    ''' </summary>
    ReadOnly Property ModifiedURL As String
        Get
            ' Read from the text box at call time and trimmed of surrounding spaces, so even an
            ' unedited URL comes back trimmed.
            Return Trim(txtURL.Text)
        End Get
    End Property
End Class
