Option Compare Text

''' <summary>
''' Settings dialog for the view options. It is hidden rather than closed, so the caller can still
''' read the results through the read-only properties after the dialog goes away.
''' </summary>
Public Class frmSettingView

    Dim retSetView As Boolean                '環境設定実行
    Dim retPreview As Boolean                'プレビューの表示
    Dim retAttach As Boolean                'プレビューの添付ファイルの表示
    Dim retStatus As Boolean                'ステータスバー表示
    Dim retQuick As Boolean                 'ツールバー表示
    Dim retListFile As Boolean             'リスト　ファイル名表示
    Dim retListMID As Boolean              'リスト　メールID表示
    Dim retListUID As Boolean                'リスト　UID表示
    Dim retListAttach As Boolean      'リスト　添付ファイル表示
    Dim retMinimize As Boolean              '最小化 タスクトレイ/タスクバー
    Dim retBalloon As Boolean          'バルーンヒント 表示/非表示
    Dim retNewFolderReceive As String      '受信フォルダー名
    Dim retNewFolderSend As String      '送信フォルダー名
    Dim retNewFolderSave As String      '保存フォルダー名
    Dim retNewFolderTrash As String     'ごみ箱フォルダー名

    Private Sub frmView_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim objFile As System.IO.StreamReader = Nothing     'ファイル
        Dim strLine As String = ""                          '環境ファイル一行
        Dim strBuff As String = ""                          '環境ファイルバッファ
        Dim strFile As String = "0"                         'リスト　ファイル名表示
        Dim strMID As String = "0"                          'リスト　メッセージID表示
        Dim strUID As String = "0"                          'リスト　UID表示
        Dim strAttachL As String = "0"                      'リスト　添付ファイル表示
        Dim strMinimize As String = "0"                     '最小化 タスクトレイ/タスクバー
        Dim strPreviewInit As String = "1"                  'プレビューの表示
        Dim strAttachInit As String = "1"                   'プレビューの添付ファイルの表示
        Dim strQuickInit As String = "1"                    'ツールバー表示
        Dim strStatusInit As String = "1"                   'ステータスバー表示
        Dim strHTMLInit As String = "1"                     'HTMLメールを開く警告
        Dim strOAttachInit As String = "1"                  '添付ファイル警告
        Dim strBrowserInit As String = "1"                  '外部サイトを開く警告
        Dim strTopInit As String = "0"                      'フォルダー移動時の選択行
        Dim strBalloon As String = "0"                      'バルーンヒント 表示/非表示
        Dim arrSet As String()                              '環境設定

        '環境設定読込
        arrSet = Module1.ReadSettings(ENVFILE, "PreviewVisible,AttachVisible,QuickVisible,StatusVisible,AlertOpenHTML,AlertOpenAttach,AlertBrowser,SelectTopRow,ListFile,ListMID,ListUID,ListAttach,Minimize,Balloon,FolderReceive,FolderSend,FolderSave,FolderTrash").Split(","c)
        ' The field indexes 0 to 17 follow the order of the key list above, and btnOK writes the
        ' same key list. The reply must have at least 18 fields. If the first field is "-1", all
        ' the defaults above are kept and the folder boxes keep their designer text.
        If Not arrSet(0) = "-1" Then
            strPreviewInit = arrSet(0)      'プレビュー表示
            strAttachInit = arrSet(1)       'プレビューの添付ファイル
            strQuickInit = arrSet(2)        'ツールバー
            strStatusInit = arrSet(3)       'ステータスバー
            strHTMLInit = arrSet(4)         'HTMLメールを開く
            strOAttachInit = arrSet(5)      '添付ファイルを開く
            strBrowserInit = arrSet(6)      '外部サイト
            strTopInit = arrSet(7)          'フォルダー移動時の選択行
            strFile = arrSet(8)             'ファイル名
            strMID = arrSet(9)              'メッセージID
            strUID = arrSet(10)             'UID
            strAttachL = arrSet(11)         '添付ファイル
            strMinimize = arrSet(12)        '最小化
            strBalloon = arrSet(13)         'バルーンヒント
            ' The folder names are trimmed before they are shown. OK checks the characters of the
            ' untrimmed text and then saves the trimmed value.
            Me.txtFolderReceive.Text = Trim(arrSet(14))     '受信フォルダー名
            Me.txtFolderSend.Text = Trim(arrSet(15))        '送信フォルダー名
            Me.txtFolderSave.Text = Trim(arrSet(16))        '保存フォルダー名
            Me.txtFolderTrash.Text = Trim(arrSet(17))       'ごみ箱フォルダー名
        End If

        Try
            '画面設定
            'リスト----------------------------------------------------------
            'ファイル名
            If strFile = "1" Then
                Me.rdoFile1.Checked = True
            Else
                Me.rdoFile0.Checked = True
            End If
            'Message-ID
            If strMID = "1" Then
                Me.rdoMID1.Checked = True
            Else
                Me.rdoMID0.Checked = True
            End If
            'UID
            If strUID = "1" Then
                Me.rdoUID1.Checked = True
            Else
                Me.rdoUID0.Checked = True
            End If
            '添付ファイル
            If strAttachL = "1" Then
                Me.rdoAttachL1.Checked = True
            Else
                rdoAttachL0.Checked = True
            End If

            'プレビュー表示
            If strPreviewInit = "1" Then
                Me.rdoPreview1.Checked = True
                Me.GroupBox2.Enabled = True
            Else
                Me.rdoPreview0.Checked = True
                ' rdoPreview1 starts unchecked, so checking rdoPreview0 raises no CheckedChanged
                ' on rdoPreview1. The attachment group has to be disabled here directly.
                Me.GroupBox2.Enabled = False
            End If
            '添付ファイル表示
            Select Case strAttachInit
                Case "0"
                    rdoAttach0.Checked = True
                Case "1"
                    rdoAttach1.Checked = True
            End Select

            'ツールバー表示
            If strQuickInit = "1" Then
                Me.rdoQuick1.Checked = True
            Else
                Me.rdoQuick0.Checked = True
            End If

            'ステータスバー表示
            If strStatusInit = "1" Then
                Me.rdoStatus1.Checked = True
            Else
                Me.rdoStatus0.Checked = True
            End If

            'HTMLメールを開く際の警告
            If strHTMLInit = "1" Then
                Me.rdoHTML1.Checked = True
            Else
                Me.rdoHTML0.Checked = True
            End If
            '添付ファイルを開く際の警告
            If strOAttachInit = "1" Then
                Me.rdoOAttach1.Checked = True
            Else
                Me.rdoOAttach0.Checked = True
            End If
            '外部サイトを開く際の警告
            If strBrowserInit = "1" Then
                Me.rdoBrowser1.Checked = True
            Else
                Me.rdoBrowser0.Checked = True
            End If
            'フォルダー移動時の選択行
            Select Case strTopInit
                Case "0"
                    rdoRow0.Checked = True
                Case "1"
                    rdoRow1.Checked = True
                Case "2"
                    rdoRow2.Checked = True
            End Select

            '最小化
            If strMinimize = "1" Then
                Me.rdoMinimize1.Checked = True
                ' Balloon hints can only be chosen when minimizing to the task tray. This mirrors
                ' rdoMinimize0_CheckedChanged, which does not fire for the initial state.
                chkBalloon.Enabled = False
            Else
                Me.rdoMinimize0.Checked = True
                chkBalloon.Enabled = True
            End If

            'バルーンヒント
            If strBalloon = "1" Then
                Me.chkBalloon.Checked = True
            Else
                Me.chkBalloon.Checked = False
            End If
        Catch ex As Exception
            MsgBox("環境ファイル(env.txt)の読み込みに失敗しました。" & vbCrLf & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The earlier results stay as they were. Only SetView turns False, so the caller should check
    ''' SetView before reading the other properties.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        retSetView = False
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim strBuff As String = ""          '書き込み行

        Dim strNG As Char()
        ' These are the characters Windows rejects in a file name, including the path separators.
        ' Comma and period are not in this set, so they are checked separately below.
        strNG = System.IO.Path.GetInvalidFileNameChars

        'フォルダー名に使えない文字が入っていないかチェック
        If Me.txtFolderReceive.Text.IndexOfAny(strNG) > -1 Then
            MsgBox("受信フォルダー名に使用できない文字が使われています。")
            Exit Sub
        End If
        ' Values are stored as one comma-joined line and split on commas when loading. A comma
        ' inside a name would shift every field after it.
        If Me.txtFolderReceive.Text.IndexOf(",") > -1 _
            Or Me.txtFolderReceive.Text.IndexOf(".") > -1 Then
            MsgBox("受信フォルダー名に使用できない文字が使われています。")
            Exit Sub
        End If
        If Me.txtFolderSend.Text.IndexOfAny(strNG) > -1 Then
            MsgBox("送信フォルダー名に使用できない文字が使われています。")
            Exit Sub
        End If
        If Me.txtFolderSend.Text.IndexOf(",") > -1 _
            Or Me.txtFolderSend.Text.IndexOf(".") > -1 Then
            MsgBox("送信フォルダー名に使用できない文字が使われています。")
            Exit Sub
        End If
        If Me.txtFolderSave.Text.IndexOfAny(strNG) > -1 Then
            MsgBox("保存フォルダー名に使用できない文字が使われています。")
            Exit Sub
        End If
        If Me.txtFolderSave.Text.IndexOf(",") > -1 _
            Or Me.txtFolderSave.Text.IndexOf(".") > -1 Then
            MsgBox("保存フォルダー名に使用できない文字が使われています。")
            Exit Sub
        End If
        If Me.txtFolderTrash.Text.IndexOfAny(strNG) > -1 Then
            MsgBox("ごみ箱フォルダー名に使用できない文字が使われています。")
            Exit Sub
        End If
        If Me.txtFolderTrash.Text.IndexOf(",") > -1 _
            Or Me.txtFolderTrash.Text.IndexOf(".") > -1 Then
            MsgBox("ごみ箱フォルダー名に使用できない文字が使われています。")
            Exit Sub
        End If
        ' The empty checks run after the character checks. The first failing rule shows its
        ' message and leaves the dialog open without saving.
        If Trim(Me.txtFolderReceive.Text) = "" Then
            MsgBox("受信フォルダー名を入力して下さい。")
            Exit Sub
        End If
        If Trim(Me.txtFolderSend.Text) = "" Then
            MsgBox("送信フォルダー名を入力して下さい。")
            Exit Sub
        End If
        If Trim(Me.txtFolderSave.Text) = "" Then
            MsgBox("保存フォルダー名を入力して下さい。")
            Exit Sub
        End If
        If Trim(Me.txtFolderTrash.Text) = "" Then
            MsgBox("ごみ箱フォルダー名を入力して下さい。")
            Exit Sub
        End If

        Try

            'プレビュー表示
            If Me.rdoPreview1.Checked = True Then
                strBuff = "1"
                retPreview = True
            Else
                strBuff = "0"
                retPreview = False
            End If

            '添付ファイルの表示
            If Me.rdoAttach1.Checked = True Then
                strBuff = strBuff & ",1"
                retAttach = True
            Else
                strBuff = strBuff & ",0"
                retAttach = False
            End If

            'ツールバー表示
            If Me.rdoQuick1.Checked = True Then
                strBuff = strBuff & ",1"
                retQuick = True
            Else
                strBuff = strBuff & ",0"
                retQuick = False
            End If

            'ステータスバー表示
            If Me.rdoStatus1.Checked = True Then
                strBuff = strBuff & ",1"
                retStatus = True
            Else
                strBuff = strBuff & ",0"
                retStatus = False
            End If

            'HTMLメールを開く際の警告表示
            If Me.rdoHTML1.Checked = True Then
                strBuff = strBuff & ",1"
                ' These shared flags change here, before the file is written. They keep their new
                ' values even if WriteSettings throws.
                ALERTOPENHTML = True
            Else
                strBuff = strBuff & ",0"
                ALERTOPENHTML = False
            End If
            '添付ファイルを開く際の警告表示
            If Me.rdoOAttach1.Checked = True Then
                strBuff = strBuff & ",1"
                ALERTOPENATTACH = True
            Else
                strBuff = strBuff & ",0"
                ALERTOPENATTACH = False
            End If
            '外部サイトを開く際の警告表示
            If Me.rdoBrowser1.Checked = True Then
                strBuff = strBuff & ",1"
                ALERTBROWSER = True
            Else
                strBuff = strBuff & ",0"
                ALERTBROWSER = False
            End If
            'フォルダー移動時の選択行
            If Me.rdoRow0.Checked = True Then
                strBuff = strBuff & ",0"
                SELECTTOPROW = 0
            Else
                ' rdoRow2 is not tested directly. It is what gets saved whenever neither of the
                ' first two buttons is checked.
                If Me.rdoRow1.Checked = True Then
                    strBuff = strBuff & ",1"
                    SELECTTOPROW = 1
                Else
                    strBuff = strBuff & ",2"
                    SELECTTOPROW = 2
                End If
            End If

            '一覧 ファイル名
            If Me.rdoFile1.Checked = True Then
                strBuff = strBuff & ",1"
                retListFile = True
            Else
                strBuff = strBuff & ",0"
                retListFile = False
            End If

            '一覧 Message-ID
            If Me.rdoMID1.Checked = True Then
                strBuff = strBuff & ",1"
                retListMID = True
            Else
                strBuff = strBuff & ",0"
                retListMID = False
            End If
            '一覧 UID
            If Me.rdoUID1.Checked = True Then
                strBuff = strBuff & ",1"
                retListUID = True
            Else
                strBuff = strBuff & ",0"
                retListUID = False
            End If
            '一覧 添付ファイル
            If Me.rdoAttachL1.Checked = True Then
                strBuff = strBuff & ",1"
                retListAttach = True
            Else
                strBuff = strBuff & ",0"
                retListAttach = False
            End If

            '最小化 タスクトレイ/タスクバー
            If Me.rdoMinimize1.Checked = True Then
                strBuff = strBuff & ",1"
                retMinimize = True
            Else
                strBuff = strBuff & ",0"
                retMinimize = False
            End If

            '最小化時 バルーンヒント 表示/非表示
            If Me.chkBalloon.Checked = True Then
                strBuff = strBuff & ",1"
                retBalloon = True
            Else
                strBuff = strBuff & ",0"
                retBalloon = False
            End If

            ' Trimmed names are both returned and saved. The character checks above ran on the
            ' untrimmed text.
            retNewFolderReceive = Trim(Me.txtFolderReceive.Text)
            retNewFolderSend = Trim(Me.txtFolderSend.Text)
            retNewFolderSave = Trim(Me.txtFolderSave.Text)
            retNewFolderTrash = Trim(Me.txtFolderTrash.Text)
            strBuff = strBuff & "," & retNewFolderReceive _
                                & "," & retNewFolderSend _
                                & "," & retNewFolderSave _
                                & "," & retNewFolderTrash

            Call Module1.WriteSettings(ENVFILE, "PreviewVisible,AttachVisible,QuickVisible,StatusVisible,AlertOpenHTML,AlertOpenAttach,AlertBrowser,SelectTopRow,ListFile,ListMID,ListUID,ListAttach,Minimize,Balloon,FolderReceive,FolderSend,FolderSave,FolderTrash", strBuff)
            ' Set only after the write returns. On an exception the dialog still hides, with
            ' SetView False.
            retSetView = True
        Catch ex As Exception
            MsgBox("環境ファイル(env.txt)の更新に失敗しました。" & vbCrLf & ex.Message)
            retSetView = False
        End Try
        Me.Close()
    End Sub

    ''' <summary>
    ''' These properties report the choices from the last OK. Before any OK they are False, or
    ''' Nothing for the folder names.
    ''' </summary>
    Public ReadOnly Property preview() As Boolean
        Get
            Return retPreview
        End Get
    End Property

    Public ReadOnly Property status() As Boolean
        Get
            Return retStatus
        End Get
    End Property

    Public ReadOnly Property quick() As Boolean
        Get
            Return retQuick
        End Get
    End Property

    Public ReadOnly Property attach() As Boolean
        Get
            Return retAttach
        End Get
    End Property

    Public ReadOnly Property ListFile() As Boolean
        Get
            Return retListFile
        End Get
    End Property

    Public ReadOnly Property ListMID() As Boolean
        Get
            Return retListMID
        End Get
    End Property

    Public ReadOnly Property ListUID() As Boolean
        Get
            Return retListUID
        End Get
    End Property

    Public ReadOnly Property ListAttach() As Boolean
        Get
            Return retListAttach
        End Get
    End Property

    Public ReadOnly Property Minimize() As Boolean
        Get
            Return retMinimize
        End Get
    End Property

    Public ReadOnly Property Balloon() As Boolean
        Get
            Return retBalloon
        End Get
    End Property
    ''' <summary>
    ''' The preview's attachment-pane choice only applies while the preview is shown, so its group
    ''' is disabled otherwise. Its saved value is still written.
    ''' </summary>
    Private Sub rdoPreview1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoPreview1.CheckedChanged
        If rdoPreview1.Checked = True Then
            GroupBox2.Enabled = True
        Else
            GroupBox2.Enabled = False
        End If

    End Sub

    Public ReadOnly Property SetView() As Boolean
        Get
            Return retSetView
        End Get
    End Property

    Public ReadOnly Property NewFolderReceive() As String
        Get
            Return retNewFolderReceive
        End Get
    End Property

    Public ReadOnly Property NewFolderSend() As String
        Get
            Return retNewFolderSend
        End Get
    End Property

    Public ReadOnly Property NewFolderSave() As String
        Get
            Return retNewFolderSave
        End Get
    End Property

    Public ReadOnly Property NewFolderTrash() As String
        Get
            Return retNewFolderTrash
        End Get
    End Property

    ''' <summary>
    ''' Only the task-tray option allows the balloon hint. Switching to the taskbar disables the
    ''' checkbox but leaves it checked or unchecked as it was.
    ''' </summary>
    Private Sub rdoMinimize0_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoMinimize0.CheckedChanged
        If rdoMinimize0.Checked = True Then
            chkBalloon.Enabled = True
        Else
            chkBalloon.Enabled = False
        End If

    End Sub
End Class
