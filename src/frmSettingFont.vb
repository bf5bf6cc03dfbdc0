' Lets the user pick a font face and size for each of four areas and saves them to the environment
' file. On load, the file is read in Shift-JIS as "key:value" lines that override built-in
' defaults of one face at size 11, and each result is shown on a label as "name,size" and applied
' as that label's font. Each change button opens frmSettingFont2 modally with the label's current
' font and copies the choice back. The labels' Font properties are the only state shared between
' load, change and save, and OK writes all four back through WriteSettings.
Option Compare Text
Imports System.IO
Imports System.Text

Public Class frmSettingFont
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()

    End Sub

    Private Sub frmFont_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim objReader As System.IO.StreamReader = Nothing
        Dim line As String = ""
        Dim lineItem As String = ""
        Dim FontFolderName As String = "MS UI Gothic"
        Dim FontSizeFolder As String = "11"
        Dim FontMainName As String = "MS UI Gothic"
        Dim FontSizeMain As String = "11"
        Dim FontAttachName As String = "MS UI Gothic"
        Dim FontSizeAttach As String = "11"
        Dim FontListName As String = "MS UI Gothic"
        Dim FontSizeList As String = "11"


        Try

            objReader = New System.IO.StreamReader(ENVFILE, System.Text.Encoding.GetEncoding("Shift-jis"))
            ' Peek returns -1 at end of stream, so every line is read, including a final one
            ' without a line break.
            Do Until objReader.Peek < 0
                line = objReader.ReadLine()
                ' The key is the text before the first colon. A line with no colon gives IndexOf
                ' -1, Substring throws, and reading stops in the Catch below, keeping the values
                ' already read.
                lineItem = line.Substring(0, (line.IndexOf(":")))
                ' Lowercasing lets keys match in any case, for example "FontSizeMain" as well as
                ' "fontsizemain".
                Select Case lineItem.ToLower
                    Case "fontfolder"
                        ' The value is everything after the colon, trimmed. For "fontfolder:
                        ' Arial", lineItem has length 10, so the substring starts at index 11 and
                        ' " Arial" trims to "Arial".
                        FontFolderName = Trim(line.Substring(lineItem.Length + 1, line.Length - (lineItem.Length + 1)))
                    Case "fontsizefolder"
                        ' CInt rounds the number before it is stored back as a string, so "11.6"
                        ' becomes "12". A non-numeric value throws and ends reading.
                        FontSizeFolder = CInt(Trim(line.Substring(lineItem.Length + 1, line.Length - (lineItem.Length + 1))))
                    Case "fontmain"
                        FontMainName = Trim(line.Substring(lineItem.Length + 1, line.Length - (lineItem.Length + 1)))
                    Case "fontsizemain"
                        FontSizeMain = CInt(Trim(line.Substring(lineItem.Length + 1, line.Length - (lineItem.Length + 1))))
                    Case "fontattach"
                        FontAttachName = Trim(line.Substring(lineItem.Length + 1, line.Length - (lineItem.Length + 1)))
                    Case "fontsizeattach"
                        FontSizeAttach = CInt(Trim(line.Substring(lineItem.Length + 1, line.Length - (lineItem.Length + 1))))
                    Case "fontlist"
                        FontListName = Trim(line.Substring(lineItem.Length + 1, line.Length - (lineItem.Length + 1)))
                    Case "fontsizelist"
                        FontSizeList = CInt(Trim(line.Substring(lineItem.Length + 1, line.Length - (lineItem.Length + 1))))

                End Select
            Loop
            objReader.Close()
            objReader = Nothing
        Catch ex As Exception
            ' objReader is still Nothing if the constructor failed, so closing it is guarded by
            ' its own Try.
            Try

                objReader.Close()
                objReader = Nothing
            Catch exx As Exception
            End Try
            ' After this message, the defaults plus any values read before the error are still
            ' applied below.
            MsgBox("フォントファイル読み込みエラー" & vbCrLf & ex.Message)
        End Try
        Try
            lblF1.Text = FontFolderName & "," & FontSizeFolder
            ' The size string is converted implicitly to the Single that the Font constructor
            ' takes.
            lblF1.Font = New Font(FontFolderName, FontSizeFolder)
            lblF2.Text = FontMainName & "," & FontSizeMain
            lblF2.Font = New Font(FontMainName, FontSizeMain)
            lblF3.Text = FontAttachName & "," & FontSizeAttach
            lblF3.Font = New Font(FontAttachName, FontSizeAttach)
            lblF4.Text = FontListName & "," & FontSizeList
            lblF4.Font = New Font(FontListName, FontSizeList)
        Catch ex As Exception
            MsgBox("フォントファイル読み込みエラー" & vbCrLf & ex.Message)
        End Try
    End Sub

    Private Sub btnChange1_Click(sender As Object, e As EventArgs) Handles btnChange1.Click
        ' The dialog starts from this label's current face and size.
        Dim frm As New frmSettingFont2(lblF1.Font.Name, lblF1.Font.Size)
        Dim lblfName As String
        Dim lblfSize As Single
        frm.TopMost = True
        frm.ShowDialog()
        lblfSize = frm.fontsize
        lblfName = frm.fontname
        ' An empty name is treated as no choice, and the label is left unchanged.
        If lblfName <> "" Then
            lblF1.Text = lblfName & "," & CStr(lblfSize)
            ' A returned size of 0 keeps the label's current size and changes only the face.
            If lblfSize = 0.0 Then
                lblF1.Font = New Font(lblfName, lblF1.Font.Size)

            Else
                lblF1.Font = New Font(lblfName, lblfSize)
            End If
        End If
        ' A form shown with ShowDialog is not disposed when it closes, so it is released here
        ' after its results have been read.
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' Same flow as btnChange1_Click, applied to lblF2.
    ''' </summary>
    Private Sub btnChange2_Click(sender As Object, e As EventArgs) Handles btnChange2.Click
        Dim frm As New frmSettingFont2(lblF2.Font.Name, lblF2.Font.Size)
        Dim lblfName As String
        Dim lblfSize As Single
        frm.TopMost = True
        frm.ShowDialog()
        lblfSize = frm.fontsize
        lblfName = frm.fontname
        If lblfName <> "" Then
            lblF2.Text = lblfName & "," & CStr(lblfSize)
            If lblfSize = 0.0 Then
                lblF2.Font = New Font(lblfName, lblF2.Font.Size)

            Else
                lblF2.Font = New Font(lblfName, lblfSize)
            End If
        End If
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' Same flow as btnChange1_Click, applied to lblF3.
    ''' </summary>
    Private Sub btnChange3_Click(sender As Object, e As EventArgs) Handles btnChange3.Click
        Dim frm As New frmSettingFont2(lblF3.Font.Name, lblF3.Font.Size)
        Dim lblfName As String
        Dim lblfSize As Single
        frm.TopMost = True
        frm.ShowDialog()
        lblfSize = frm.fontsize
        lblfName = frm.fontname
        If lblfName <> "" Then
            lblF3.Text = lblfName & "," & CStr(lblfSize)
            If lblfSize = 0.0 Then
                lblF3.Font = New Font(lblfName, lblF3.Font.Size)

            Else
                lblF3.Font = New Font(lblfName, lblfSize)
            End If
        End If
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' Same flow as btnChange1_Click, applied to lblF4.
    ''' </summary>
    Private Sub btnChange4_Click(sender As Object, e As EventArgs) Handles btnChange4.Click
        Dim frm As New frmSettingFont2(lblF4.Font.Name, lblF4.Font.Size)
        Dim lblfName As String
        Dim lblfSize As Single
        frm.TopMost = True
        frm.ShowDialog()
        lblfSize = frm.fontsize
        lblfName = frm.fontname
        If lblfName <> "" Then
            lblF4.Text = lblfName & "," & CStr(lblfSize)
            If lblfSize = 0.0 Then
                lblF4.Font = New Font(lblfName, lblF4.Font.Size)

            Else
                lblF4.Font = New Font(lblfName, lblfSize)
            End If
        End If
        frm.Dispose()
    End Sub
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Dim WriteToItem As String
        Dim WriteToValue As StringBuilder
        ' The key names must stay in the same order as the values appended below, because both are
        ' passed as matching comma-separated lists.
        WriteToItem = "FontFolder,FontSizeFolder,FontMain,FontsizeMain,FontAttach,FontsizeAttach,FontList,FontsizeList"
        WriteToValue = New StringBuilder
        Try
            WriteToValue.Append(lblF1.Font.Name & ",")
            ' Sizes are saved as whole numbers, so a size of 10.75 is written as 11.
            WriteToValue.Append(CInt(lblF1.Font.Size) & ",")
            WriteToValue.Append(lblF2.Font.Name & ",")
            WriteToValue.Append(CInt(lblF2.Font.Size) & ",")
            WriteToValue.Append(lblF3.Font.Name & ",")
            WriteToValue.Append(CInt(lblF3.Font.Size) & ",")
            WriteToValue.Append(lblF4.Font.Name & ",")
            WriteToValue.Append(CInt(lblF4.Font.Size))
            WriteSettings(ENVFILE, WriteToItem, WriteToValue.ToString)
        Catch ex As Exception
            MsgBox("環境設定ファイル(env.txt)の更新に失敗しました。" & vbCrLf & ex.Message)
        End Try
        WriteToValue = Nothing
        ' The form closes whether or not the save succeeded.
        Me.Close()
    End Sub
End Class
