Namespace My

    ''' <summary>
    ''' 起動: frmMain の既定のインスタンスをメインフォームにする。
    ''' </summary>
    Partial Friend Class MyApplication

        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
        End Sub

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.PuffMailer.My.Forms.frmMain
        End Sub
    End Class
End Namespace
