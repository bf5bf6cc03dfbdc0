' A dialog for picking a font name and a size: the constructor fills the list with installed
' family names and shows the caller's current values. OK checks both inputs before storing them,
' and Cancel clears them. The caller reads fontname and fontsize after the dialog closes, and a
' size of 0 means no choice was made.
Option Compare Text

Public Class frmSettingFont2
    ''' <summary>
    ''' 選択された書体名。キャンセルや閉じるボタンでは ""
    ''' </summary>
    Private PvFontName As String = ""
    ''' <summary>
    ''' 選択されたサイズ。OK の時だけ 0 より大きい
    ''' </summary>
    Private PvFontSize As Single = 0

    ''' <summary>
    ''' フォーム表示
    ''' </summary>
    ''' <param name="strName">現在の書体名（"" も可）</param>
    ''' <param name="strSize">現在のサイズ。frmSettingFont は Single、印刷フォント設定は env.txt の文字列（"" も可）を渡す</param>
    Public Sub New(ByVal strName As String, ByVal strSize As String)
        InitializeComponent()

        Dim fonts As New System.Drawing.Text.InstalledFontCollection()
        For Each F As FontFamily In fonts.Families
            If Not F.Name.StartsWith("@") Then
                cmbFont.Items.Add(F.Name)
            End If
        Next
        ' A name that is not installed leaves the list unselected.
        cmbFont.SelectedIndex = cmbFont.FindStringExact(strName)
        ' The size is shown as given and not checked here, so an empty or non-numeric value is
        ' only caught when OK is pressed.
        cmbSize.Text = strSize
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        PvFontName = ""
        PvFontSize = 0
        Me.Close()
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Dim sngSize As Single
        ' Exit Sub leaves the dialog open, so the user can correct the input and press OK again.
        If IsNothing(cmbFont.SelectedItem) Then
            MsgBox("書体が選択されていません。")
            Exit Sub
        End If
        ' TryParse uses the current culture, so "10.5" gives 10.5. Inputs such as "0", "-3" or
        ' "abc" show the message and keep the stored size at 0.
        If Not Single.TryParse(Trim(cmbSize.Text), sngSize) OrElse sngSize <= 0 Then
            MsgBox("サイズが正しくありません。")
            Exit Sub
        End If
        PvFontName = cmbFont.SelectedItem.ToString
        PvFontSize = sngSize
        Me.Close()
    End Sub

    Public ReadOnly Property fontname() As String
        Get
            Return PvFontName
        End Get
    End Property

    Public ReadOnly Property fontsize() As Single
        Get
            Return PvFontSize
        End Get
    End Property
End Class
