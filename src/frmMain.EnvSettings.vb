' Loads the main form's look and behaviour from the key:value file ENVFILE and applies the values
' to fonts, list columns, panes, timers and class-level flags. EnvSettingRead is the full pass: it
' gathers every known key into locals that start at defaults, applies the fonts, and then applies
' visibility, timers and the auto-receive account list. FontSettingRead and ViewSetting redo only
' the font step or only the pane step, and the font menu handler calls FontSettingRead after its
' dialog closes. GetAccountName takes an account name from the path of the selected folder node.
' Errors appear in message boxes and are never rethrown.
Option Compare Text
Option Explicit On
Imports System.IO
Imports System.Text
Imports System.Web
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every key starts from a default held in a local, so a key missing from the file keeps that
    ''' default. Some keys (ALERTOPENHTML, PvTimerInterval, DEFAULTCHARSET and others) are written
    ''' straight into class fields as they are read, so such a field keeps its earlier value when
    ''' its key is absent. The function returns True in all cases, and failures appear only as
    ''' message boxes.
    ''' </summary>
    Private Function EnvSettingRead() As Boolean
        Dim sr As StreamReader = Nothing
        Dim strbuff As String = ""
        Dim strname As String = ""
        ' Font sizes are held as strings and converted to Single only when each Font is built.
        Dim strFontFolder As String = "MS UI Gothic"
        Dim strFontSizeFolder As String = "11"
        Dim strFontMain As String = "MS UI Gothic"
        Dim strFontSizeMain As String = "11"
        Dim strFontAttach As String = "MS UI Gothic"
        Dim strFontSizeAttach As String = "11"
        Dim strFontList As String = "MS UI Gothic"
        Dim strFontSizeList As String = "11"
        ' List-column, pane, minimize and balloon flags count as on only when their text is
        ' exactly "1". Any other value, including an empty one, turns the item off.
        Dim sListFile As String = "0"
        Dim sListMID As String = "0"
        Dim sListUID As String = "0"
        Dim sListAttach As String = "0"
        Dim strPreviewVisible As String = "1"
        Dim strAttachVisible As String = "1"
        Dim strQuickVisible As String = "1"
        Dim strStatusVisible As String = "1"
        Dim strAutoReceiveAccounts As String = ""
        Dim strLP As String = ""
        ' lngOpenMailSec stays 0 unless openmailsec is read, and 0 later selects the long fallback
        ' interval for tmrOpen.
        Dim lngOpenMailSec As Long = 0
        Dim strMinimize = "0"
        Dim strBalloon = "1"
        Try
            sr = New StreamReader(ENVFILE, System.Text.Encoding.GetEncoding("Shift-jis"))
            ' Peek returns -1 at the end of the stream, so the loop reads every line including the
            ' last.
            Do While sr.Peek() >= 0
                strbuff = sr.ReadLine
                ' Each line is split at its first colon: the key is the text before it and the
                ' value is everything after, so a value may itself contain colons. A line with no
                ' colon, including an empty line, is skipped.
                If strbuff.IndexOf(":") < 0 Then Continue Do
                strname = strbuff.Substring(0, strbuff.IndexOf(":"))
                ' Key matching ignores case in two ways: the key is lowered here, and Option
                ' Compare Text also makes Select Case case-insensitive. Surrounding spaces are
                ' trimmed from every value.
                Select Case strname.ToLower
                    Case "fontfolder"
                        strFontFolder = Trim(strbuff.Substring(strname.Length + 1, strbuff.Length - (strname.Length + 1)))
                    Case "fontsizefolder"
                        ' CInt checks the size: "10.5" rounds to even and gives 10. Non-numeric
                        ' text throws and jumps to the outer Catch, which drops the remaining
                        ' lines and skips every font change.
                        strFontSizeFolder = CInt(Trim(strbuff.Substring(strname.Length + 1, strbuff.Length - (strname.Length + 1))))
                    Case "fontmain"
                        strFontMain = Trim(strbuff.Substring(strname.Length + 1, strbuff.Length - (strname.Length + 1)))
                    Case "fontsizemain"
                        strFontSizeMain = CInt(Trim(strbuff.Substring(strname.Length + 1, strbuff.Length - (strname.Length + 1))))
                    Case "fontattach"
                        strFontAttach = Trim(strbuff.Substring(strname.Length + 1, strbuff.Length - (strname.Length + 1)))
                    Case "fontsizeattach"
                        strFontSizeAttach = CInt(Trim(strbuff.Substring(strname.Length + 1, strbuff.Length - (strname.Length + 1))))
                    Case "fontlist"
                        strFontList = Trim(strbuff.Substring(strname.Length + 1, strbuff.Length - (strname.Length + 1)))
                    Case "fontsizelist"
                        strFontSizeList = CInt(Trim(strbuff.Substring(strname.Length + 1, strbuff.Length - (strname.Length + 1))))
                    Case "listfile"
                        sListFile = Trim(strbuff.Substring(strname.Length + 1, strbuff.Length - (strname.Length + 1)))
                    Case "listmid"
                        sListMID = Trim(strbuff.Substring(strname.Length + 1, strbuff.Length - (strname.Length + 1)))
                    Case "listuid"
                        sListUID = Trim(strbuff.Substring(strname.Length + 1, strbuff.Length - (strname.Length + 1)))
                    Case "listattach"
                        sListAttach = Trim(strbuff.Substring(strname.Length + 1, strbuff.Length - (strname.Length + 1)))
                    Case "minimize"
                        strMinimize = Trim(strbuff.Substring(strname.Length + 1, strbuff.Length - (strname.Length + 1)))
                    Case "balloon"
                        strBalloon = Trim(strbuff.Substring(strname.Length + 1, strbuff.Length - (strname.Length + 1)))
                    Case "previewvisible"
                        strPreviewVisible = Trim(strbuff.Substring(strname.Length + 1, strbuff.Length - (strname.Length + 1)))
                    Case "attachvisible"
                        strAttachVisible = Trim(strbuff.Substring(strname.Length + 1, strbuff.Length - (strname.Length + 1)))
                    Case "quickvisible"
                        strQuickVisible = Trim(strbuff.Substring(strname.Length + 1, strbuff.Length - (strname.Length + 1)))
                    Case "statusvisible"
                        strStatusVisible = Trim(strbuff.Substring(strname.Length + 1, strbuff.Length - (strname.Length + 1)))
                    Case "alertopenhtml"
                        ALERTOPENHTML = Trim(strbuff.Substring(strname.Length + 1, strbuff.Length - (strname.Length + 1)))
                    Case "alertopenattach"
                        ALERTOPENATTACH = Trim(strbuff.Substring(strname.Length + 1, strbuff.Length - (strname.Length + 1)))
                    Case "alertbrowser"
                        ALERTBROWSER = Trim(strbuff.Substring(strname.Length + 1, strbuff.Length - (strname.Length + 1)))
                    Case "selecttoprow"
                        SELECTTOPROW = Trim(strbuff.Substring(strname.Length + 1, strbuff.Length - (strname.Length + 1)))
                    Case "receivetimer"
                        ' receivetimer is given in minutes and stored in milliseconds: "5" gives
                        ' 5*1000*60 = 300000, and "0.5" gives 30000.
                        PvTimerInterval = CSng(Trim(strbuff.Substring(strname.Length + 1, strbuff.Length - (strname.Length + 1)))) * 1000 * 60
                    Case "autoreceiveaccounts"
                        strAutoReceiveAccounts = Trim(strbuff.Substring(strname.Length + 1, strbuff.Length - (strname.Length + 1)))
                    Case "receiveload"
                        PvReceiveLoad = Trim(strbuff.Substring(strname.Length + 1, strbuff.Length - (strname.Length + 1)))
                    Case "lp"
                        strLP = Trim(strbuff.Substring(strname.Length + 1, strbuff.Length - (strname.Length + 1)))
                    Case "cleartemp"
                        CLEARTEMP = Trim(strbuff.Substring(strname.Length + 1, strbuff.Length - (strname.Length + 1)))
                    Case "cleardust"
                        CLEARDUST = Trim(strbuff.Substring(strname.Length + 1, strbuff.Length - (strname.Length + 1)))
                    Case "openmailsec"
                        ' Val reads only the leading number and gives 0 when there is none, so a
                        ' bad openmailsec never throws. For example, "3s" gives 3.
                        lngOpenMailSec = Val(Trim(strbuff.Substring(strname.Length + 1, strbuff.Length - (strname.Length + 1))))
                    Case "defaultcharset"
                        ' Charset, MIME and folder names are stored lowercased, whatever case the
                        ' file uses.
                        DEFAULTCHARSET = Trim(strbuff.Substring(strname.Length + 1, strbuff.Length - (strname.Length + 1))).ToLower
                    Case "defaultmime"
                        DEFAULTMIME = Trim(strbuff.Substring(strname.Length + 1, strbuff.Length - (strname.Length + 1))).ToLower
                    Case "defaultreceivecharset"
                        DEFAULTRECEIVECODE = Trim(strbuff.Substring(strname.Length + 1, strbuff.Length - (strname.Length + 1))).ToLower
                    Case "folderreceive"
                        FOLDERRECEIVE = Trim(strbuff.Substring(strname.Length + 1, strbuff.Length - (strname.Length + 1))).ToLower
                    Case "foldersend"
                        FOLDERSEND = Trim(strbuff.Substring(strname.Length + 1, strbuff.Length - (strname.Length + 1))).ToLower
                    Case "foldersave"
                        FOLDERSAVE = Trim(strbuff.Substring(strname.Length + 1, strbuff.Length - (strname.Length + 1))).ToLower
                    Case "foldertrash"
                        FOLDERTRASH = Trim(strbuff.Substring(strname.Length + 1, strbuff.Length - (strname.Length + 1))).ToLower
                End Select
            Loop
            ' The reader is closed before the fonts are applied, so a font failure cannot leave
            ' the file open.
            sr.Close()
            sr = Nothing
            ' The font step has its own Try, so a bad font, such as a size of 0 or less, shows its
            ' own message and is not reported as a read error.
            Try
                treFolders.Font = New Font(strFontFolder, CSng(strFontSizeFolder))
                txtMain1.Font = New Font(strFontMain, CSng(strFontSizeMain))
                lvwAttach.Font = New Font(strFontAttach, CSng(strFontSizeAttach))
                dgvMain.Font = New Font(strFontList, CSng(strFontSizeList))
                ' Mono's cells keep the grid's first font, and Mono draws no text in a cell whose line is
                ' taller than the cell (Windows clips it); the cells get the list font and rows tall
                ' enough for it (21 is the designer's height).
                dgvMain.DefaultCellStyle.Font = dgvMain.Font
                ' For example, a list font of height 15 gives Max(21, 19) = 21, and a height of 20
                ' gives 24.
                dgvMain.RowTemplate.Height = Math.Max(21, dgvMain.Font.Height + 4)
            Catch ex As Exception
                MsgBox("環境ファイル(env.txt) フォント設定エラー" + vbCrLf + ex.Message)
            End Try
        Catch ex As Exception
            ' sr is still Nothing when the file could not be opened, so Close can fail here. The
            ' empty Catch swallows that failure so the read error message is still shown.
            Try
                sr.Close()
                sr = Nothing
            Catch

            End Try
            MsgBox("環境ファイル(env.txt)読み込みエラー" + vbCrLf + ex.Message)
        End Try
        'クイック一覧表示
        Try
            ' This block runs even after a read error, using whatever values were gathered before
            ' the failure, or else the defaults.
            If sListFile = "1" Then
                dgvMain.Columns.Item("clmFileName").Visible = True
            Else
                dgvMain.Columns.Item("clmFileName").Visible = False
            End If
            If sListMID = "1" Then
                dgvMain.Columns.Item("clmMessageID").Visible = True
            Else
                dgvMain.Columns.Item("clmMessageID").Visible = False
            End If
            If sListUID = "1" Then
                dgvMain.Columns.Item("clmUID").Visible = True
            Else
                dgvMain.Columns.Item("clmUID").Visible = False
            End If
            If sListAttach = "1" Then
                dgvMain.Columns.Item("clmAttach").Visible = True
            Else
                dgvMain.Columns.Item("clmAttach").Visible = False
            End If
            If strMinimize = "1" Then
                MINIMIZE = True
            Else
                MINIMIZE = False
            End If
            If strBalloon = "1" Then
                PvBalloon = True
            Else
                PvBalloon = False
            End If
            If strPreviewVisible = "1" Then
                PREVIEW = True
                ' attachvisible counts only when the preview is on. With the preview off, both
                ' attachment controls are hidden regardless.
                If strAttachVisible = "1" Then
                    picAttach.Visible = True
                    lvwAttach.Visible = True
                Else
                    picAttach.Visible = False
                    lvwAttach.Visible = False
                End If
                ' The HTML field, which is not read from the file here, chooses between webMain1
                ' and txtMain1. Any value other than True is reset to False.
                If HTML = True Then
                    webMain1.Visible = True
                    txtMain1.Visible = False
                Else
                    HTML = False
                    webMain1.Visible = False
                    txtMain1.Visible = True
                End If
            Else
                PREVIEW = False
                txtMain1.Visible = False
                webMain1.Visible = False
                picAttach.Visible = False
                lvwAttach.Visible = False
            End If
            If strQuickVisible = "1" Then
                ToolStrip1.Visible = True
            Else
                ToolStrip1.Visible = False
            End If
            If strStatusVisible = "1" Then
                tbsUnder1.Visible = True
            Else
                tbsUnder1.Visible = False
            End If
            ' openmailsec is given in seconds: 3 gives a tmrOpen.Interval of 3000 ms. Zero or a
            ' negative value gives 999999 ms, about 16.7 minutes.
            If lngOpenMailSec > 0 Then
                tmrOpen.Interval = lngOpenMailSec * 1000
            Else
                tmrOpen.Interval = 999999
            End If
            ' PvTimerInterval is a field, so when receivetimer is absent its earlier value decides
            ' the timer state here. This method never sets tmrReceive's own Interval.
            If PvTimerInterval > 0 Then
                tmrReceive.Enabled = True
                tbsUnder1.Text = "自動受信待機中..."
            Else
                tmrReceive.Enabled = False
                tbsUnder1.Text = "自動受信OFF"
            End If
            ' Account names are separated by "/". An empty setting gives an array holding one
            ' empty string, not an empty array.
            PvAutoReceives = strAutoReceiveAccounts.Split("/")
        Catch ex As Exception
            MsgBox("環境ファイル(env.txt)設定エラー" + vbCrLf + ex.Message)
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Re-reads only the font keys from ENVFILE and applies them. The colon rule is the same as in
    ''' EnvSettingRead; a bad size stops reading early.
    ''' </summary>
    Private Sub FontSettingRead()
        Dim sr As StreamReader = Nothing
        Dim strbuff As String = ""
        Dim strname As String = ""
        Dim strFontFolder As String = "MS UI Gothic"
        Dim strFontSizeFolder As String = "11"
        Dim strFontMain As String = "MS UI Gothic"
        Dim strFontSizeMain As String = "11"
        Dim strFontAttach As String = "MS UI Gothic"
        Dim strFontSizeAttach As String = "11"
        Dim strFontList As String = "MS UI Gothic"
        Dim strFontSizeList As String = "11"
        Try
            ' Keys other than the eight font keys are read and ignored.
            sr = New StreamReader(ENVFILE, System.Text.Encoding.GetEncoding("Shift-jis"))
            Do While sr.Peek() >= 0
                strbuff = sr.ReadLine
                If strbuff.IndexOf(":") < 0 Then Continue Do
                strname = strbuff.Substring(0, strbuff.IndexOf(":"))
                Select Case strname.ToLower
                    Case "fontfolder"
                        strFontFolder = Trim(strbuff.Substring(strname.Length + 1, strbuff.Length - (strname.Length + 1)))
                    Case "fontsizefolder"
                        strFontSizeFolder = CInt(Trim(strbuff.Substring(strname.Length + 1, strbuff.Length - (strname.Length + 1))))
                    Case "fontmain"
                        strFontMain = Trim(strbuff.Substring(strname.Length + 1, strbuff.Length - (strname.Length + 1)))
                    Case "fontsizemain"
                        strFontSizeMain = CInt(Trim(strbuff.Substring(strname.Length + 1, strbuff.Length - (strname.Length + 1))))
                    Case "fontattach"
                        strFontAttach = Trim(strbuff.Substring(strname.Length + 1, strbuff.Length - (strname.Length + 1)))
                    Case "fontsizeattach"
                        strFontSizeAttach = CInt(Trim(strbuff.Substring(strname.Length + 1, strbuff.Length - (strname.Length + 1))))
                    Case "fontlist"
                        strFontList = Trim(strbuff.Substring(strname.Length + 1, strbuff.Length - (strname.Length + 1)))
                    Case "fontsizelist"
                        strFontSizeList = CInt(Trim(strbuff.Substring(strname.Length + 1, strbuff.Length - (strname.Length + 1))))
                End Select
            Loop
            sr.Close()
            sr = Nothing
            Try
                treFolders.Font = New Font(strFontFolder, CSng(strFontSizeFolder))
                txtMain1.Font = New Font(strFontMain, CSng(strFontSizeMain))
                lvwAttach.Font = New Font(strFontAttach, CSng(strFontSizeAttach))
                dgvMain.Font = New Font(strFontList, CSng(strFontSizeList))
                ' The cell font and row height follow the same rule as in EnvSettingRead, so rows
                ' stay tall enough after a font change.
                dgvMain.DefaultCellStyle.Font = dgvMain.Font
                dgvMain.RowTemplate.Height = Math.Max(21, dgvMain.Font.Height + 4)
            Catch ex As Exception
                MsgBox("環境ファイル(env.txt)設定-フォント設定" + vbCrLf + ex.Message)
            End Try
        Catch ex As Exception
            ' As in EnvSettingRead, sr is Nothing when opening failed, and the swallowed Close
            ' failure lets the message still appear.
            Try
                sr.Close()
                sr = Nothing
            Catch

            End Try
            MsgBox("環境ファイル(env.txt)設定-フォント設定" + vbCrLf + ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Re-applies only the preview, toolbar and status bar visibility, fetching the three values
    ''' through ReadSettings instead of scanning the file. No attachvisible key is requested, so
    ''' unlike EnvSettingRead a visible preview always shows the attachment controls.
    ''' </summary>
    Private Sub ViewSetting()
        Dim sr As StreamReader = Nothing
        Dim strbuff As String = ""
        Dim strname As String = ""
        Dim strPreviewVisible As String = "1"
        Dim strQuickVisible As String = "1"
        Dim strStatusVisible As String = "1"
        Dim sa() As String
        ' The key list is passed as one comma-separated string and the result is split on commas,
        ' so the values come back in the order the names are given. When the first value is "-1",
        ' all three keep their default of "1".
        sa = ReadSettings(ENVFILE, "previewvisible,quickvisible,statusVisible").Split(",")
        If Not sa(0) = "-1" Then
            strPreviewVisible = sa(0)
            strQuickVisible = sa(1)
            strStatusVisible = sa(2)
        End If
        Try
            ' As in EnvSettingRead, only the exact text "1" turns a part on.
            If strPreviewVisible = "1" Then
                PREVIEW = True
                lvwAttach.Visible = True
                picAttach.Visible = True
                If HTML = "1" Then
                    webMain1.Visible = True
                    txtMain1.Visible = False
                Else
                    HTML = False
                    webMain1.Visible = False
                    txtMain1.Visible = True
                End If
            Else
                PREVIEW = False
                txtMain1.Visible = False
                webMain1.Visible = False
                lvwAttach.Visible = False
                picAttach.Visible = False
            End If
            If strQuickVisible = "1" Then
                ToolStrip1.Visible = True
            Else
                ToolStrip1.Visible = False
            End If
            If strStatusVisible = "1" Then
                tbsUnder1.Visible = True
            Else
                tbsUnder1.Visible = False
            End If
        Catch ex As Exception
            Try
                sr.Close()
                sr = Nothing
            Catch

            End Try
            MsgBox("環境ファイル(env.txt)の読み込みに失敗しました。" + vbCrLf + ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the account part of the selected folder node's FullPath: the first character is
    ''' dropped and the text runs up to the next backslash. For "\acct\inbox", IndexOf("\", 1) is 5
    ''' and Substring(1, 4) gives "acct". For "\acct", which has no later backslash, the rest of the
    ''' path, "acct", is returned. No selection or an empty path gives "".
    ''' </summary>
    Private Function GetAccountName() As String
        Dim strFullPath As String
        Dim strAccountName As String = ""
        If IsNothing(treFolders.SelectedNode) = False Then
            strFullPath = treFolders.SelectedNode.FullPath
            If strFullPath = "" Then Return strAccountName
            ' The search starts at index 1, so a leading backslash is never taken as the end of
            ' the account name.
            If strFullPath.IndexOf("\"c, 1) = -1 Then
                strAccountName = strFullPath.Substring(1, strFullPath.Length - 1)
            Else
                strAccountName = strFullPath.Substring(1, strFullPath.IndexOf("\", 1) - 1)
            End If
        Else
            strAccountName = ""
        End If
        Return strAccountName
    End Function

    ''' <summary>
    ''' ShowDialog blocks until the font dialog closes, and only then does FontSettingRead re-read
    ''' ENVFILE and apply the fonts. The dialog is disposed afterwards, because ShowDialog leaves
    ''' the form undisposed.
    ''' </summary>
    Private Sub フォントFToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles フォントFToolStripMenuItem1.Click
        Dim myForm As frmSettingFont
        myForm = New frmSettingFont
        myForm.ShowDialog()
        FontSettingRead()
        myForm.Dispose()

    End Sub


End Class
