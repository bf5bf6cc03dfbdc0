''' <summary>
''' 新着メールの一覧。行は「件名,差出人,保存フォルダ」で、保存フォルダは ROOTPATH 以下のフルパス。
''' </summary>
Public Class frmNewMessage

    ''' <summary>
    ''' 行のダブルクリックで、そのメールのフォルダを開いてメイン画面を戻す。
    ''' gNOTIFYPATH は TreeNode.FullPath の形 ("\アカウント\フォルダ")。
    ''' </summary>
    Private Sub dgvNew_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvNew.CellDoubleClick
        If e.RowIndex < 0 Then Exit Sub
        gNOTIFYPATH = dgvNew.Rows(e.RowIndex).Cells("clmFolder").Value.ToString.Substring(ROOTPATH.Length)
        gNOTIFYACCOUNT = gNOTIFYPATH.Split("\"c)(1)
        If frmMain.WindowState = FormWindowState.Minimized Then
            If WINDOW_MAX Then
                frmMain.WindowState = FormWindowState.Maximized
            Else
                frmMain.WindowState = FormWindowState.Normal
            End If
            ' Mono raises the restore's Resize only if the state is read back (see frmMain PvNotifyIcon_DoubleClick).
            Dim stateNow As FormWindowState = frmMain.WindowState
        Else
            frmMain.NotifyBack()
        End If
    End Sub

    ''' <summary>
    ''' 表示位置を次回の新着表示のために覚える (終了時に default.txt へ保存される)。
    ''' </summary>
    Private Sub frmNewMessage_Move(sender As Object, e As EventArgs) Handles Me.Move
        If Me.WindowState = FormWindowState.Normal Then
            POPUPX = Me.Left
            POPUPY = Me.Top
        End If
    End Sub
End Class
