Public Class frmPass
    ''' <summary>
    ''' 入力されたパスワードが起動パスワードと一致したか。OK で一致した時だけ True、キャンセルや閉じるボタンでは False のまま
    ''' </summary>
    Private PvPassResult As Boolean

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        PvPassResult = False
        Me.Close()
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' Runs before ENVFILE is set, so env.txt is read from ROOTPATH here. LP holds the Base64 of
        ' the UTF-8 password and is decoded as frmSettingEnv decodes it.
        Dim pass As String = Trim(ReadSetting(ROOTPATH & "\env.txt", "LP"))
        Dim openPass As String = ""
        If pass <> "" Then
            'パスワードをデコード
            Dim CharArray() As Char = pass.ToCharArray
            Dim Bytes() As Byte
            Try
                Bytes = Convert.FromBase64CharArray(CharArray, 0, CharArray.Length)
            Catch ex As Exception
                MsgBox("パスワードのデコードに失敗しました。" & vbCrLf & ex.Message)
                Bytes = System.Text.Encoding.ASCII.GetBytes(pass)
            End Try
            openPass = System.Text.Encoding.GetEncoding("UTF-8").GetString(Bytes)
        End If
        ' Compared ordinally, so case and width must match exactly. A wrong password also ends the
        ' dialog with False, and the caller then does not open the program.
        PvPassResult = (openPass <> "" AndAlso String.Equals(txtPass.Text, openPass, StringComparison.Ordinal))
        Me.Close()
    End Sub

    ''' <summary>
    ''' 起動パスワードの照合結果（True は一致）
    ''' </summary>
    ReadOnly Property PassResult As Boolean
        Get
            Return PvPassResult
        End Get
    End Property
End Class
