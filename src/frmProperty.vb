Option Compare Text

''' <summary>
''' Lists one mail file's properties: file facts first, then header fields parsed from the file's
''' text, and the raw header in txtHeader, all filled once in the constructor.
''' </summary>
Public Class frmProperty
    ''' <summary>
    ''' フォーム表示
    ''' </summary>
    ''' <param name="strFilePath">メールファイルのフルパス</param>
    ''' <param name="strUID">インデックスのUID（frmReferences と frmSearch2 からは ""）</param>
    ''' <param name="intRow">呼び出し元の一覧の行番号。表示には使わない</param>
    Public Sub New(ByVal strFilePath As String, ByVal strUID As String, ByVal intRow As Integer)
        InitializeComponent()

        AddItem("ファイル名", System.IO.Path.GetFileName(strFilePath))
        AddItem("場所", System.IO.Path.GetDirectoryName(strFilePath))
        ' An empty UID adds no row, so the rows below sit one place higher for callers that pass
        ' "".
        If strUID <> "" Then AddItem("UID", strUID)

        Dim strMail As String = ""
        Try
            Dim fi As New System.IO.FileInfo(strFilePath)
            ' The size is grouped by thousands: a 1234567-byte file shows as "1,234,567 バイト".
            AddItem("サイズ", Format(fi.Length, "#,0") & " バイト")
            AddItem("作成日時", Format(fi.CreationTime, "yyyy/MM/dd HH:mm:ss"))
            AddItem("更新日時", Format(fi.LastWriteTime, "yyyy/MM/dd HH:mm:ss"))
            ' Read as PreviewMail reads it; DEFAULTRECEIVECODE must name a valid encoding.
            Dim objFile As New System.IO.StreamReader(strFilePath, System.Text.Encoding.GetEncoding(DEFAULTRECEIVECODE))
            strMail = objFile.ReadToEnd
            objFile.Close()
            objFile = Nothing
        Catch ex As Exception
            MsgBox("メールファイル読み込み中にエラーが発生しました。" & vbCrLf & ex.Message)
            ' Leaving here keeps only the rows already added, and the header rows, header text and
            ' window title stay unset.
            Exit Sub
        End Try

        ' Every field below is copied out of this parsed mail before it is disposed, so the order
        ' must stay.
        Dim mailo As New MailOpen(strMail, "", "")
        AddItem("件名", mailo.subject)
        AddItem("差出人", mailo.from)
        AddItem("宛先", mailo.to1)
        AddItem("CC", mailo.Cc)
        AddItem("日付", mailo.rdate)
        AddItem("返信先", mailo.replyto)
        AddItem("Return-Path", mailo.returnpath)
        AddItem("Message-ID", mailo.MessageID_2)
        ' Only these two values are trimmed, so any whitespace around them is dropped from the
        ' list.
        AddItem("In-Reply-To", Trim(mailo.InReplyTo))
        AddItem("References", Trim(mailo.References))
        AddItem("Content-Type", mailo.contenttype)
        AddItem("文字コード", mailo.charset)
        txtHeader.Text = mailo.header
        mailo.Dispose()
        Me.Text = "プロパティ - " & System.IO.Path.GetFileName(strFilePath)
    End Sub

    ''' <summary>
    ''' Each call appends one name/value row, so the list shows rows in call order.
    ''' </summary>
    Private Sub AddItem(ByVal strName As String, ByVal strValue As String)
        Dim lvi As New ListViewItem(strName)
        lvi.SubItems.Add(strValue)
        lvwProperty.Items.Add(lvi)
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        ' Shown modeless with Show, so Close also disposes the form.
        Me.Close()
    End Sub
End Class
