Option Compare Text

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rewrites index.txt of the folder ROOTPATH and strFolder (a node's FullPath) from the mail
    ''' files in it, every "*.txt" except index.txt, in file name order. Each line has the fields
    ''' GetMail writes; UID, colours and read flag are kept from the old line of the same file
    ''' name, and a mail without one gets GetMail's defaults (no UID, no colours, unread). Returns
    ''' True when the file was written, False for the root or an account node or on an error.
    ''' </summary>
    Private Function CreateIndex(ByVal strFolder As String) As Boolean
        'パスがルート以下であるか確認 (アカウントフォルダーの設定ファイルはメールではない)
        If strFolder = "" OrElse strFolder.IndexOf("\"c, 1) = -1 Then Return False

        Dim strPath As String = ROOTPATH & strFolder
        Dim htOld As New Hashtable          'ファイル名→旧インデックス行
        Dim sr As System.IO.StreamReader = Nothing
        Dim sw As System.IO.StreamWriter = Nothing
        Dim sb As New System.Text.StringBuilder
        Try
            '----旧インデックスからUID・色・既読を取得
            If System.IO.File.Exists(strPath & "\index.txt") Then
                sr = New System.IO.StreamReader(strPath & "\index.txt", System.Text.Encoding.GetEncoding("UTF-8"))
                Do While sr.Peek() >= 0
                    Dim strLine As String = sr.ReadLine()
                    If strLine <> "" Then
                        Dim aryOld() As String = strLine.Split(","c)
                        ' A broken line without the read flag (field 9) is not used.
                        If aryOld.Length > 9 Then htOld(aryOld(4)) = aryOld
                    End If
                Loop
                sr.Close()
                sr = Nothing
            End If

            '----メールファイルを読み込んでインデックス行を作成
            Dim strFiles() As String = System.IO.Directory.GetFiles(strPath, "*.txt")
            Array.Sort(strFiles)
            For Each strFile As String In strFiles
                Dim strFileName As String = System.IO.Path.GetFileName(strFile)
                If strFileName = "index.txt" Then Continue For

                sr = New System.IO.StreamReader(strFile, System.Text.Encoding.GetEncoding(DEFAULTRECEIVECODE))
                Dim strMail As String = sr.ReadToEnd
                sr.Close()
                sr = Nothing

                Dim m As New MailOpen(strMail, "", "")
                Dim dm2 As New DecodeMail2(m, "")
                Dim strFromBuf As String = m.from
                If strFromBuf = "" Then
                    strFromBuf = m.to1
                End If
                ' UID, fore colour, back colour and read flag (fields 6 to 9) are not in the mail.
                Dim strKeep As String = ",,,0"
                If htOld.ContainsKey(strFileName) Then
                    Dim aryOld() As String = CType(htOld(strFileName), String())
                    strKeep = aryOld(6) & "," & aryOld(7) & "," & aryOld(8) & "," & aryOld(9)
                End If

                ' Same fields as the line GetMail writes.
                sb.Append(m.subject.Replace(",", "<COMMA>") & ",")
                sb.Append(strFromBuf.Replace(",", "<COMMA>") & ",")
                sb.Append(m.to1.Replace(",", "<COMMA>") & ",")
                sb.Append(m.rdate & ",")
                sb.Append(strFileName & ",")
                sb.Append(m.MessageID & ",")
                sb.Append(strKeep & ",")
                sb.Append(dm2.AttachNamesJ & ",")
                sb.Append(m.References.Replace(",", "<COMMA>").Replace("，", "<COMMA>") & vbCrLf)

                m.Dispose()
                dm2.Dispose()
                m = Nothing
                dm2 = Nothing
            Next

            '----インデックスファイルの書き込み
            sw = New System.IO.StreamWriter(strPath & "\index.txt", False, System.Text.Encoding.GetEncoding("UTF-8"))
            sw.Write(sb.ToString)
            sw.Close()
            sw = Nothing
        Catch ex As Exception
            Try
                If sr IsNot Nothing Then sr.Close()
                If sw IsNot Nothing Then sw.Close()
            Catch
            End Try
            MsgBox("インデックスファイル(index.txt)の再作成に失敗しました。" & vbCrLf & ex.Message)
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Deletes the selected folder from disk with its mails and subfolders, after a Yes/No
    ''' confirmation whose default is No, then removes its node and saves folders.txt. The root,
    ''' account nodes (DeleteAccount's job) and the account's receive, send, save and trash
    ''' folders are refused.
    ''' </summary>
    Private Sub DeleteFolder()
        If treFolders.SelectedNode Is Nothing Then Return
        Dim nodFolder As TreeNode = treFolders.SelectedNode
        Dim strAccount As String = GetAccountName()

        If nodFolder.FullPath = "" Then
            MsgBox("このフォルダーは削除できません。")
            Return
        End If
        If nodFolder.FullPath.IndexOf("\"c, 1) = -1 Then
            MsgBox("アカウントはアカウント削除から削除してください。")
            Return
        End If
        ' Under Option Compare Text these = comparisons ignore case.
        If nodFolder.FullPath = "\" & strAccount & "\" & FOLDERRECEIVE OrElse _
            nodFolder.FullPath = "\" & strAccount & "\" & FOLDERSEND OrElse _
            nodFolder.FullPath = "\" & strAccount & "\" & FOLDERSAVE OrElse _
            nodFolder.FullPath = "\" & strAccount & "\" & FOLDERTRASH Then
            MsgBox("このフォルダーは削除できません。")
            Return
        End If

        ' Button2 makes No the default, so pressing Enter does not delete.
        If MessageBox.Show("フォルダー「" & nodFolder.Text & "」を削除しますか？" & vbCrLf & "*注意　フォルダー内のメールはごみ箱に入らずに完全に削除されます。", _
            "フォルダー削除の確認", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then
            Return
        End If

        Try
            If System.IO.Directory.Exists(ROOTPATH & nodFolder.FullPath) Then
                System.IO.Directory.Delete(ROOTPATH & nodFolder.FullPath, True)
            End If

            '一覧とプレビューのクリア (ノード削除後に選択されるフォルダーは AfterSelect が読み込む)
            Try
                Me.dgvMain.CommitEdit(Me.Validate)
                Me.dgvMain.Rows.Clear()
            Catch ex As Exception
            End Try
            Me.lvwAttach.Items.Clear()
            Me.txtMain1.Text = ""
            Me.webMain1.Source = New Uri(BLANKPATH)

            nodFolder.Remove()
            SaveFolderFile(False)
        Catch ex As Exception
            MsgBox("フォルダーの削除に失敗しました。" & vbCrLf & ex.Message)
        End Try
    End Sub

End Class
