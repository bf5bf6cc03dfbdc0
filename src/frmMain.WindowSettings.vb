' Saves and restores the main window's layout and viewing preferences as "Key:value" lines in the
' Shift-JIS settings file DEFAULTFILE. WindowSettingRead parses the file line by line and applies
' column widths, form size and splitter positions at once. It holds position, window state and the
' HTML flags until the whole file has been read. WindowSettingWrite gathers the current state and
' rewrites the file with the same keys. Both methods share class-level fields such as SERVERWIDTH,
' POPUPX, PvCURRENTACCOUNT, PvSort, PvHTMLENCODESWITCH and SENDHTML, and Option Compare Text makes
' their string comparisons case-insensitive.
Option Compare Text

Imports System.IO

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    '画面で最後に表示していたフォルダ
    '画面で最後に表示していた行
    'ソート順
    'カレントアカウント
    'HTMLコードをエンコードするかどうか

    Private Sub WindowSettingRead()

        ' The reader is declared outside the Try so the Catch can still close it.
        Dim pr As StreamReader = Nothing
        Dim PvBuffer As String = ""
        Dim PvKey As String = ""
        ' If FormX or FormY is missing from the file, these defaults place the window at (10, 20).
        Dim PvX As Integer = 10
        Dim PvY As Integer = 20
        Dim PvWindowState As String = ""
        Dim PvReceiveDay As String = ""
        Dim PvServerName As String = ""
        Dim i As Integer = 0
        ' A "0" default means each HTML option stays off when its key is absent.
        Dim PvHTML As String = "0"
        Dim PvSendHTML As String = "0"
        Dim PvHTMLEncoding As String = "0"

        Try

            pr = New StreamReader(DEFAULTFILE, System.Text.Encoding.GetEncoding("Shift-jis"))

            Do While pr.Peek() >= 0

                PvBuffer = pr.ReadLine

                ' The key is the text before the first colon, and the value is everything after
                ' it, so "LastFolder:C:\Mail" yields the key "LastFolder" and the value "C:\Mail".
                ' A line with no colon, including an empty line, makes IndexOf return -1, so
                ' Substring throws and the rest of the file is skipped.
                PvKey = PvBuffer.Substring(0, PvBuffer.IndexOf(":"))
                ' Keys are matched in lower case, so any capitalisation works, and unknown keys
                ' are ignored.
                Select Case PvKey.ToLower

                    Case "formx"

                        ' The trimmed text is converted implicitly to Integer, so a non-numeric
                        ' value throws. A negative value is clamped, so "FormX: -5" gives 0.
                        PvX = Trim(PvBuffer.Substring(PvKey.Length + 1, PvBuffer.Length - (PvKey.Length + 1)))
                        If PvX < 0 Then PvX = 0

                    Case "formy"

                        PvY = Trim(PvBuffer.Substring(PvKey.Length + 1, PvBuffer.Length - (PvKey.Length + 1)))
                        If PvY < 0 Then PvY = 0

                    Case "subjectwidth"

                        ' Widths and splitter distances are written to the controls as soon as
                        ' they are read, unlike the buffered position and state.
                        dgvMain.Columns("clmSubject").Width = Trim(PvBuffer.Substring(PvKey.Length + 1, PvBuffer.Length - (PvKey.Length + 1)))

                    Case "senderwidth"

                        dgvMain.Columns("clmSender").Width = Trim(PvBuffer.Substring(PvKey.Length + 1, PvBuffer.Length - (PvKey.Length + 1)))

                    Case "datewidth"

                        dgvMain.Columns("clmReceiveDay").Width = Trim(PvBuffer.Substring(PvKey.Length + 1, PvBuffer.Length - (PvKey.Length + 1)))

                    Case "formwidth"

                        Width = Trim(PvBuffer.Substring(PvKey.Length + 1, PvBuffer.Length - (PvKey.Length + 1)))

                    Case "formheight"

                        Height = Trim(PvBuffer.Substring(PvKey.Length + 1, PvBuffer.Length - (PvKey.Length + 1)))

                    Case "container1width"

                        SplitContainer1.SplitterDistance = Trim(PvBuffer.Substring(PvKey.Length + 1, PvBuffer.Length - (PvKey.Length + 1)))

                    Case "container2height"

                        SplitContainer2.SplitterDistance = Trim(PvBuffer.Substring(PvKey.Length + 1, PvBuffer.Length - (PvKey.Length + 1)))

                    Case "container3height"

                        SplitContainer3.SplitterDistance = Trim(PvBuffer.Substring(PvKey.Length + 1, PvBuffer.Length - (PvKey.Length + 1)))

                    Case "serverwidth"

                        SERVERWIDTH = Trim(PvBuffer.Substring(PvKey.Length + 1, PvBuffer.Length - (PvKey.Length + 1)))
                        ' An empty value falls back to "500".
                        If SERVERWIDTH = "" Then
                            SERVERWIDTH = "500"
                        End If

                    Case "serverheight"

                        SERVERHEIGHT = Trim(PvBuffer.Substring(PvKey.Length + 1, PvBuffer.Length - (PvKey.Length + 1)))
                        If SERVERHEIGHT = "" Then
                            SERVERHEIGHT = "500"
                        End If


                    Case "popupx"

                        ' This value is not trimmed before the numeric check that clamps negatives
                        ' to 0.
                        POPUPX = PvBuffer.Substring(PvKey.Length + 1, PvBuffer.Length - (PvKey.Length + 1))
                        If POPUPX < 0 Then POPUPX = 0

                    Case "popupy"

                        POPUPY = PvBuffer.Substring(PvKey.Length + 1, PvBuffer.Length - (PvKey.Length + 1))
                        If POPUPY < 0 Then POPUPY = 0

                    Case "windowstate"

                        ' Stored now and applied after the loop.
                        PvWindowState = PvBuffer.Substring(PvKey.Length + 1, PvBuffer.Length - (PvKey.Length + 1))

                    Case "lastfolder"

                        PvLastFolder = PvBuffer.Substring(PvKey.Length + 1, PvBuffer.Length - (PvKey.Length + 1))

                    Case "lastaccount"

                        PvCURRENTACCOUNT = PvBuffer.Substring(PvKey.Length + 1, PvBuffer.Length - (PvKey.Length + 1))
                        ' The title is updated immediately, so "LastAccount:abc" gives "PuffMailer
                        ' -abc-".
                        Text = "PuffMailer -" & PvCURRENTACCOUNT & "-"

                    Case "lastrow"

                        PvLastRow = PvBuffer.Substring(PvKey.Length + 1, PvBuffer.Length - (PvKey.Length + 1))

                    Case "sort"

                        PvSort = PvBuffer.Substring(PvKey.Length + 1, PvBuffer.Length - (PvKey.Length + 1))

                    Case "html"

                        PvHTML = PvBuffer.Substring(PvKey.Length + 1, PvBuffer.Length - (PvKey.Length + 1))

                    Case "htmlencoding"

                        PvHTMLEncoding = PvBuffer.Substring(PvKey.Length + 1, PvBuffer.Length - (PvKey.Length + 1))

                    Case "sendhtml"

                        PvSendHTML = PvBuffer.Substring(PvKey.Length + 1, PvBuffer.Length - (PvKey.Length + 1))

                End Select

            Loop

            pr.Close()
            pr = Nothing

            ' Both coordinates are applied together after the whole file is read, so the order of
            ' FormX and FormY in the file does not matter.
            Location = New Point(PvX, PvY)

            ' Only "1" maximizes; any other value leaves the current window state unchanged.
            If PvWindowState = "1" Then
                WindowState = FormWindowState.Maximized
            End If

            ' The button check state and the reload button's visibility follow the HTML flag
            ' together.
            If PvHTML = "1" Then

                HTML = True
                tsbHTML.Checked = True
                tsbHTMLReload.Visible = True

            Else

                HTML = False
                tsbHTML.Checked = False
                tsbHTMLReload.Visible = False

            End If

            If PvHTMLEncoding = "1" Then

                PvHTMLENCODESWITCH = True

            Else

                PvHTMLENCODESWITCH = False

            End If

            If PvSendHTML = "1" Then

                SENDHTML = True

            Else

                SENDHTML = False

            End If

        Catch ex As Exception

            ' The inner Try absorbs the error from Close when the file could not be opened and pr
            ' is still Nothing.
            Try

                pr.Close()
                pr = Nothing

            Catch

            End Try

            ' Settings applied before the failing line stay in effect.
            MsgBox("初期設定ファイルの読み込みに失敗しました。" & vbCrLf & ex.Message())

        End Try

    End Sub

    ''' <summary>
    ''' Snapshots the current window state and preferences and rewrites the whole settings file in
    ''' the format WindowSettingRead parses.
    ''' </summary>
    Private Sub WindowSettingWrite()

        'ファイル書き込み
        Dim sb As New System.Text.StringBuilder()

        Try

            Dim filenum As Integer
            Dim PvReceiveDay As String = "0"
            Dim PvHTML As String = "0"
            Dim PvSendHTML As String = "0"
            Dim PvHTMLEncoding As String = "0"
            ' These locals shadow the class-level fields that WindowSettingRead fills. The values
            ' written come from the current tree and grid selection.
            Dim PvLastFolder As String = ""
            Dim PvLastRow As Integer = 0

            ' Without a selected folder node, LastFolder is written empty.
            If treFolders.SelectedNode IsNot Nothing Then
                PvLastFolder = treFolders.SelectedNode.FullPath
            End If

            ' PvReceiveDay holds the maximized flag and is written under the WindowState key.
            If WindowState = FormWindowState.Maximized Then

                PvReceiveDay = "1"

            Else

                PvReceiveDay = "0"

            End If

            If dgvMain.SelectedRows.Count > 0 Then

                ' The index of the first selected row is saved; with no selection, 0 is saved.
                PvLastRow = dgvMain.SelectedRows(0).Index.ToString()

            End If

            If tsbHTML.Checked Then

                PvHTML = "1"

            End If

            If PvHTMLENCODESWITCH Then

                PvHTMLEncoding = "1"

            End If

            If SENDHTML Then

                PvSendHTML = "1"

            End If

            sb.Append("FormX:" & Location.X & vbCrLf)
            sb.Append("FormY:" & Location.Y & vbCrLf)
            ' Sizes are written only when the window is not maximized, so the next read keeps the
            ' normal-size layout instead of the maximized dimensions. When the window is
            ' maximized, these keys are absent from the file and the controls keep their existing
            ' sizes on load.
            If PvReceiveDay = "0" Then

                sb.Append("SubjectWidth:" & dgvMain.Columns("clmSubject").Width & vbCrLf)
                sb.Append("SenderWidth:" & dgvMain.Columns("clmSender").Width & vbCrLf)
                sb.Append("DateWidth:" & dgvMain.Columns("clmReceiveDay").Width & vbCrLf)
                sb.Append("FormWidth:" & Width & vbCrLf)
                sb.Append("FormHeight:" & Height & vbCrLf)
                sb.Append("Container1Width:" & SplitContainer1.SplitterDistance & vbCrLf)
                sb.Append("Container2Height:" & SplitContainer2.SplitterDistance & vbCrLf)
                sb.Append("Container3Height:" & SplitContainer3.SplitterDistance & vbCrLf)

            End If

            sb.Append("ServerWidth:" & SERVERWIDTH & vbCrLf)
            sb.Append("ServerHeight:" & SERVERHEIGHT & vbCrLf)
            sb.Append("PopUpX:" & POPUPX & vbCrLf)
            sb.Append("PopUpY:" & POPUPY & vbCrLf)
            sb.Append("WindowState:" & PvReceiveDay & vbCrLf)
            sb.Append("LastFolder:" & PvLastFolder & vbCrLf)
            sb.Append("LastAccount:" & PvCURRENTACCOUNT & vbCrLf)
            sb.Append("LastRow:" & PvLastRow & vbCrLf)
            sb.Append("Sort:" & PvSort & vbCrLf)
            sb.Append("HTML:" & PvHTML & vbCrLf)
            sb.Append("HTMLEncoding:" & PvHTMLEncoding & vbCrLf)
            sb.Append("SendHTML:" & PvSendHTML & vbCrLf)

            ' FreeFile supplies an unused file number, and OpenMode.Output creates or truncates
            ' the file, so each call rewrites it whole.
            filenum = FreeFile()

            FileOpen(filenum, DEFAULTFILE, OpenMode.Output)
            Print(filenum, sb.ToString())
            ' FileClose with no arguments closes every file opened through FileOpen.
            FileClose()

        Catch ex As Exception

        End Try

    End Sub

End Class
