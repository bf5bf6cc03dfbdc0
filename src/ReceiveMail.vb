' Downloads mail from a POP3 server over a TcpClient, optionally wrapped in SslStream, and files
' each message as a text file plus one comma-separated line appended to index.txt in the chosen
' folder. The constructor connects and reads the greeting, and Login sends USER and PASS. One of
' GetMail, GetandDelMail or SearchServerMail then runs LIST, UIDL where needed, RETR and DELE, and
' calls CloseConnection when it completes, so each instance serves one pass. Every reply comes
' through the shared reader field, which the fetching methods replace to change the character set
' a message is decoded with. Progress appears on the frmReceiving form passed in, the global
' CANCELED flag is polled between lines and messages, and Option Compare Text makes the =, <>, >=
' and Select Case string tests here ignore case.
Option Compare Text
Imports System.IO
Imports System.Net.Sockets
Imports System.Net.Security
Imports System.Text
Imports System.Text.RegularExpressions

Public Class ReceiveMail

    '-----------------------------------
    'TCPオブジェクト変数
    '-----------------------------------
    Private tcp As TcpClient = Nothing
    ''' <summary>
    ''' Decodes every server reply. It is created as ASCII for the greeting and login; the fetching
    ''' methods replace it with a reader of another character set over the same tcp or SSL stream,
    ''' and CloseConnection closes it.
    ''' </summary>
    Private reader As StreamReader = Nothing
    ''' <summary>
    ''' Set by the constructor: True only when the connection, the optional TLS handshake and a +OK
    ''' greeting all succeeded; read through ConstOK.
    ''' </summary>
    Private booConst As Boolean
    ''' <summary>
    ''' Progress form whose lblStatus, lblNum1, lblNum2 and pgb1 show the current reply, the message
    ''' counter, the total and the progress bar.
    ''' </summary>
    Private PvfmR As frmReceiving
    ''' <summary>
    ''' List of "subject,from,folder" strings for the messages saved by the last completed GetMail
    ''' or GetandDelMail run, with commas in subject and sender turned into &lt;COMMA&gt;; Nothing
    ''' before any run completes.
    ''' </summary>
    Private retArrNew As ArrayList
    ''' <summary>
    ''' Error text of GetMail; each assignment replaces the previous one, so after a run it holds
    ''' only the last error, sort result or delete result written.
    ''' </summary>
    Private retError As String
    ''' <summary>
    ''' Count of messages saved by GetMail; it is never reset, so it adds up over every GetMail call
    ''' on the same instance.
    ''' </summary>
    Private retNewMailNum As Integer = 0

    '---SSL
    Private SSLstream As SslStream
    ''' <summary>
    ''' 0 means plain TCP; any other value makes the constructor wrap the socket in SslStream, and
    ''' every reader swap and SendLine then go through SSLstream.
    ''' </summary>
    Private PvSSL As Integer

    '=============================================================================
    'コンストラクタ
    '=============================================================================
    Public Sub New(ByVal strHostName As String, _
                   ByVal strPort As String, ByRef fmR As frmReceiving, _
                   Optional ByVal lngTimeout As Long = 10000, _
                   Optional ByVal intSSL As Integer = 0 _
                   )
        ' Any exception in the body, such as an unresolvable host, a refused connection, a failed
        ' TLS handshake or a port that is not a number, leaves booConst False; callers test
        ' ConstOK before Login.
        Try
            PvfmR = fmR
            ' An empty port falls back to 110, the standard POP3 port.
            If strPort = "" Then
                strPort = "110"
            End If

            ' The port string is converted to the Integer that the TcpClient constructor takes; a
            ' non-numeric value throws and ends in the Catch.
            tcp = New TcpClient(strHostName, strPort)

            '---リーダーの生成
            PvSSL = intSSL
            ' With SSL the handshake must finish before the reader is built, because the greeting
            ' arrives encrypted through SSLstream.
            If PvSSL = 0 Then
                reader = New StreamReader(tcp.GetStream(), _
                                          Encoding.GetEncoding("ASCII"))

            Else
                SSLstream = New SslStream(tcp.GetStream())
                ' AuthenticateAsClient checks the server certificate against strHostName with the
                ' default validation; a name mismatch or an untrusted certificate throws.
                SSLstream.AuthenticateAsClient(strHostName) '認証

                reader = New StreamReader(SSLstream, _
                                          Encoding.GetEncoding("ASCII"))
            End If

            ' A timeout of 0 is replaced by 10000 ms, because 0 on the socket would mean no
            ' timeout at all; the Long is narrowed to the Integer the timeout properties hold.
            If lngTimeout = 0 Then
                lngTimeout = 10000
            End If
            ' Timeouts are set before the greeting is read, so a silent server makes the read
            ' throw after the limit instead of blocking.
            tcp.ReceiveTimeout = lngTimeout
            tcp.SendTimeout = lngTimeout

            ' The server speaks first; its greeting line is read and shown before any command is
            ' sent.
            Dim recMsg As String = reader.ReadLine()
            PvfmR.lblStatus.Text = recMsg
            PvfmR.Refresh()

            ' ToUpper makes the +OK test case-insensitive: "+ok ready" counts as success, while
            ' "-ERR busy" closes the socket and leaves booConst False.
            If Not recMsg.ToUpper.StartsWith("+OK") Then
                tcp.Close()
                booConst = False
            Else
                booConst = True
            End If
        Catch ex As Exception
            booConst = False
        End Try

    End Sub

    '=============================================================================
    'ログイン
    '=============================================================================
    Public Function Login(ByVal strUserName As String, ByVal strPass As String) As Boolean

        'ユーザー名送信
        SendLine("USER " & strUserName & vbCrLf)
        ' Only the command word is put on the status label, so neither the user name nor the
        ' password is displayed.
        PvfmR.lblStatus.Text = "USER" & vbCrLf
        Dim recMsg As String = ReadLine()
        PvfmR.lblStatus.Text &= recMsg & vbCrLf
        PvfmR.Refresh()

        '失敗
        If Not recMsg.ToUpper.StartsWith("+OK") Then
            ' A rejected USER ends the login before the password is sent; the caller gets False
            ' with the connection still open.
            Return False
        End If

        'パスワード送信
        SendLine("PASS " & strPass & vbCrLf)
        ' Login returns True only when both USER and PASS got a reply starting with +OK.
        PvfmR.lblStatus.Text &= "PASS" & vbCrLf
        recMsg = ReadLine()
        PvfmR.lblStatus.Text &= recMsg
        PvfmR.Refresh()
        If Not recMsg.ToUpper.StartsWith("+OK") Then
            Return False
        End If

        Return True
    End Function

    'メール受信処理
    'まず一覧を取得し、受信済みファイルから受信してあるやつを判定して読み込む・・・格納先フォルダ名がUIDなのでUIDを見て読み込む
    '一覧とUIDの関係をコマンドで取得

    '=============================================================================
    'メール受信
    '=============================================================================
    Public Function GetMail(ByVal strDefaultPath As String, ByVal strAccount As String, _
                            ByVal strDel As String, ByVal strUIDorMID As String, _
                            ByVal strSort As String, _
                         Optional ByVal strCharsetP As String = "") As String


        '---各変数
        Dim arrRecList As New ArrayList             'メールサーバーに保存されている一覧
        Dim arrExistUID As New ArrayList            '既に取得済みのUID一覧
        Dim arrMailNumOfUID As New ArrayList        '各メールのUID一覧
        Dim arrMailIDs As New ArrayList             '新たに取得したメールのリスト
        Dim arrSort As ArrayList                    '振り分けリスト
        Dim intMagorFile As Integer                 'ファイル番号
        Dim recMsg As String
        Dim intCount As Integer                     'メール件数のカウント
        Dim booNewMailExist As Boolean = False      '新着あり
        Dim sr1 As System.IO.StreamWriter = Nothing 'インデックスファイルへの書き込み

        ' GetMail lists the mailbox, drops messages already on disk, downloads the rest one by one
        ' with RETR, sorts and saves them, optionally deletes them on the server, and closes the
        ' connection. strUIDorMID "0" matches by UID and "1" by Message-ID; strDel "1" deletes
        ' after saving; strSort "1" or more applies sort.txt. It returns "" on success or after a
        ' cancel, and an error word when LIST or RETR is refused; softer failures are left in
        ' ErrorMSG, which is cleared here for this run.
        retError = ""
        Dim strCharset As String

        '=====リスト取得=====
        SendLine("LIST" & vbCrLf)
        PvfmR.lblStatus.Text = "LIST" & vbCrLf
        recMsg = ReadLine()
        PvfmR.lblStatus.Text &= recMsg
        PvfmR.Refresh()
        ' On a refused LIST the method returns without QUIT, so the connection stays open for the
        ' caller.
        If Not recMsg.ToUpper.StartsWith("+OK") Then
            arrRecList = Nothing
            arrMailIDs = Nothing
            arrExistUID = Nothing
            Return "LISTエラー"
        End If

        '----実行
        '戻りのデータを一覧に取り込み
        Do
            recMsg = ReadLine()
            PvfmR.lblStatus.Text = recMsg
            PvfmR.Refresh()
            ' LIST output is a multi-line POP3 response ending with a line holding only ".", which
            ' stops the loop.
            If recMsg = "." Then
                Exit Do
            Else
                ' Each line is "number size"; only the message number before the first space is
                ' kept, e.g. "3 2560" adds "3". A line with no space, or one starting with a
                ' space, is ignored.
                Dim intL As Integer = recMsg.IndexOf(" ")
                If intL > 0 Then
                    arrRecList.Add(recMsg.Substring(0, intL))
                End If
            End If
        Loop

        '=====各メールのUID取得=====
        Dim boo5 As Boolean = True
        ' boo5 becomes False when UIDL is refused or strUIDorMID is "1"; only then can the
        ' Message-ID skip after each download apply.
        SendLine("UIDL" & vbCrLf)
        PvfmR.lblStatus.Text = "UIDL" & vbCrLf
        recMsg = ReadLine()
        PvfmR.lblStatus.Text &= recMsg
        PvfmR.Refresh()
        If Not recMsg.ToUpper.StartsWith("+OK") Then
            boo5 = False
        Else
            '----実行
            Do
                ' UIDL lines are "number uid" in the same order as the LIST lines, so position i
                ' in arrMailNumOfUID pairs with position i in arrRecList.
                recMsg = ReadLine()
                PvfmR.lblStatus.Text = recMsg & vbCrLf
                PvfmR.Refresh()
                If recMsg = "." Then
                    Exit Do
                ElseIf recMsg.IndexOf(" ") > 0 Then
                    '取得リストにUIDを設定
                    Dim arrL() As String = recMsg.Split(" ")
                    ' Commas in a UID become "-" because the UID is stored as a field of the
                    ' comma-separated index.txt; e.g. "a,b" is kept as "a-b", and the same
                    ' replacement here keeps the comparison with stored values consistent.
                    arrMailNumOfUID.Add(arrL(1).Replace(",", "-"))
                    arrL = Nothing
                Else
                    ' A line without a UID still adds an empty entry so later positions stay
                    ' aligned with arrRecList.
                    arrMailNumOfUID.Add("")
                End If
            Loop


            '全てのUIDの読み込み
            If strUIDorMID = "0" Then
                ' Collects column 6, the UID, of index.txt in the account folder and in every
                ' folder below it, so messages that sorting placed elsewhere are still recognised.
                GetReceivedIDs(ROOTPATH & "\" & strAccount, "UID", arrExistUID)

                ' A matching UID blanks the message number at the same position instead of
                ' removing it, which keeps both lists aligned; blank numbers are passed over in
                ' the download loop but still counted.
                For i As Integer = 0 To arrMailNumOfUID.Count - 1
                    If arrExistUID.Contains(arrMailNumOfUID(i)) = True Then
                        'UIDが既にあれば、メールNoを消す
                        arrRecList(i) = ""
                    End If
                Next

                'Message-IDのみを取得
            ElseIf strUIDorMID = "1" Then
                ' In Message-ID mode every message is still downloaded; the known IDs from column
                ' 5 are checked against each parsed message before it is saved.
                boo5 = False
                GetReceivedIDs(ROOTPATH & "\" & strAccount, "Message-ID", arrExistUID)
            End If
        End If


        '----読み込みリストから受信済みのメールはリストから取り除く※UIDL未対応サーバーの場合はメッセージIDで対応
        PvfmR.lblNum2.Text = arrRecList.Count
        PvfmR.pgb1.Maximum = arrRecList.Count

        '=============================================================================
        '=====受信処理=====
        '=============================================================================
        '1メールずつ処理。

        '----まず振り分けリストを読み込み
        arrSort = New ArrayList
        ' With Option Compare Text this is a string comparison: "1", "2" or "9" load sort.txt,
        ' while "0" or "" do not.
        If strSort >= "1" Then
            Dim sr2 As System.IO.StreamReader = Nothing
            Dim strBuf As String = ""
            Try
                If System.IO.File.Exists(ROOTPATH & "\" & strAccount & "\sort.txt") = True Then
                    ' sort.txt is read as Shift-JIS; each non-empty line is one rule in the format
                    ' SortMail parses.
                    sr2 = New System.IO.StreamReader(ROOTPATH & "\" & strAccount & "\sort.txt", Encoding.GetEncoding("Shift-jis"))
                    Do While sr2.Peek() >= 0
                        strBuf = sr2.ReadLine() '1行読み込む()
                        If strBuf <> "" Then
                            arrSort.Add(strBuf)
                        End If
                    Loop
                    sr2.Close()
                    sr2 = Nothing
                End If
            Catch ex As Exception
                Try
                    sr2.Close()
                    sr2 = Nothing
                Catch

                End Try
                ' If the rule file cannot be read, the run continues with sorting switched off and
                ' the error left in retError.
                retError = "振り分けファイルの読み込みに失敗しました。"
                strSort = "0"
            End Try
        End If

        '1メールずつ処理。
        Dim sb As New StringBuilder        '受信データバッファ
        intCount = 0                        'メール件数のカウント
        Dim strNow As String = ""
        ' rData supplies a random suffix for file names so that two messages saved within the same
        ' second usually get different names.
        Dim rData As New Random

        Dim strSaveFileName As String = ""
        Dim strSaveUIDL As String = ""
        Dim strNewFolgerOnly As String = "0"
        Dim strSaveFile As String
        Dim strNewFolgerID As String
        Dim strNewFolgerBC As String


        '受信文字コードの決定
        If strCharsetP <> "" Then
            ' An explicit strCharsetP overrides DEFAULTRECEIVECODE and also turns off the
            ' per-message re-download in the charset the message declares.
            strCharset = strCharsetP
        Else
            strCharset = DEFAULTRECEIVECODE
        End If

        ' recNo is the server's message number string from LIST; intCount is its position in
        ' arrRecList and so also indexes arrMailNumOfUID.
        For Each recNo As String In arrRecList

            ' Blank numbers mark messages already received by UID; they are skipped without any
            ' server command, but intCount still advances below.
            If recNo <> "" Then
                PvfmR.lblNum1.Text = intCount       '件数表示
                PvfmR.pgb1.Value = intCount         'プログレスバー
                PvfmR.Refresh()

                '----文字コード指定
                Try
                    ' A fresh reader is made before RETR is sent; by then the previous response
                    ' has been read through its final ".", so no reply bytes are left in the
                    ' discarded reader's buffer.
                    If PvSSL = 0 Then
                        reader = New StreamReader(tcp.GetStream(), _
                                                  Encoding.GetEncoding(strCharset))
                    Else
                        reader = New StreamReader(SSLstream, _
                                                  Encoding.GetEncoding(strCharset))
                    End If

                Catch ex As Exception
                    '文字コードエラー
                    If PvSSL = 0 Then
                        ' An unknown charset name makes GetEncoding throw; the reader falls back
                        ' to DEFAULTRECEIVECODE, and strCharset is switched to it for the rest of
                        ' the run.
                        reader = New StreamReader(tcp.GetStream(), _
                                                  Encoding.GetEncoding(DEFAULTRECEIVECODE))
                    Else
                        reader = New StreamReader(SSLstream, _
                                                  Encoding.GetEncoding(DEFAULTRECEIVECODE))
                    End If
                    strCharset = DEFAULTRECEIVECODE
                End Try

                sb.Clear()

                SendLine("RETR " & recNo & vbCrLf)

                '----本文取得
                PvfmR.lblStatus.Text = "RETR" & vbCrLf
                '----実行
                recMsg = ReadLine()
                PvfmR.lblStatus.Text = recMsg & vbCrLf
                PvfmR.Refresh()
                If Not recMsg.ToUpper.StartsWith("+OK") Then
                    CloseConnection()
                    arrRecList = Nothing
                    arrMailIDs = Nothing
                    arrMailNumOfUID = Nothing
                    Return "RETRエラー"
                End If
                Do
                    ' A cancel leaves the For loop directly, so the partly read message is not
                    ' saved and the connection is then closed with QUIT.
                    If CANCELED = True Then
                        retError = "強制終了"
                        Exit For
                    End If

                    recMsg = ReadLine(False)
                    ' A dropped or timed-out connection gives Nothing: this mail is left unsaved
                    ' and the run ends with an error.
                    If recMsg Is Nothing Then retError = "RETRエラー" : Exit For
                    ' DoEvents lets the form process pending events while the download loop runs
                    ' on the UI thread.
                    System.Windows.Forms.Application.DoEvents()
                    ' Only a line holding just "." ends the message; every other line is appended
                    ' with the CRLF that ReadLine strips put back.
                    If recMsg = "." Then
                        Exit Do
                    Else
                        sb.Append(recMsg & vbCrLf)
                    End If
                Loop

                '=====メール受信&保存=====
                strNow = Format(Now, "yyyyMMddHHmmss")
                ' The name is the current time as yyyyMMddHHmmss followed by Next(9999), a number
                ' from 0 to 9998 without padding; e.g. a draw of 57 gives the 14 time digits, then
                ' "57.txt".
                strSaveFileName = strNow & rData.Next(9999).ToString & ".txt"
                ' The folder and the three sort outputs are reset for each message because
                ' SortMail changes them only when a rule matches.
                strSaveFile = strDefaultPath
                strNewFolgerOnly = "0"
                strNewFolgerID = ""
                strNewFolgerBC = ""

                ' m parses the raw text and dm2 decodes it. m.MessageID also drives the skip test
                ' below, which passes over a message only when strUIDorMID is non-empty, boo5 is
                ' False and its non-empty Message-ID is already in arrExistUID. A skipped message
                ' has been downloaded but is neither saved nor deleted.
                Dim strMailData As String = sb.ToString
                Dim m As New MailOpen(strMailData, "", "")
                Dim dm2 As New DecodeMail2(m, "")

                '----メールの焼き直し（日本国内以外からのメールに関してはUTF-8保存とする）
                If dm2.Mail8bit And strCharsetP = "" Then
                    ' When no charset was forced and the message reports 8-bit content in a
                    ' charset other than the one just used, e.g. "utf-8" against a strCharset of
                    ' "shift_jis", it is fetched a second time and decoded as that charset.
                    If dm2.Mail8bitCharset <> "" And dm2.Mail8bitCharset.ToLower <> strCharset.ToLower Then
                        Try
                            If PvSSL = 0 Then
                                reader = New StreamReader(tcp.GetStream(), _
                                                          Encoding.GetEncoding(dm2.Mail8bitCharset))
                            Else
                                reader = New StreamReader(SSLstream, _
                                                          Encoding.GetEncoding(dm2.Mail8bitCharset))
                            End If

                        Catch ex As Exception
                            '文字コードエラー
                            If PvSSL = 0 Then
                                reader = New StreamReader(tcp.GetStream(), _
                                                          Encoding.GetEncoding(strCharset))
                            Else
                                reader = New StreamReader(SSLstream, _
                                                          Encoding.GetEncoding(strCharset))
                            End If

                        End Try

                        sb.Clear()
                        ' RETR does not remove the message, so the same number can be requested
                        ' again within the session.
                        SendLine("RETR " & recNo & vbCrLf)

                        '----本文取得
                        recMsg = ReadLine()
                        PvfmR.lblStatus.Text = recMsg & vbCrLf
                        PvfmR.Refresh()
                        If Not recMsg.ToUpper.StartsWith("+OK") Then
                            MsgBox("RETRエラー" & vbCrLf & recMsg)
                            CloseConnection()
                            arrRecList = Nothing
                            arrMailIDs = Nothing
                            arrMailNumOfUID = Nothing
                            Return "RETRエラー"
                        End If
                        Do
                            If CANCELED = True Then
                                retError = "強制終了"
                                Exit For
                            End If

                            recMsg = ReadLine(False)
                            If recMsg Is Nothing Then retError = "RETRエラー" : Exit For
                            System.Windows.Forms.Application.DoEvents()
                            If recMsg = "." Then
                                Exit Do
                            Else
                                sb.Append(recMsg & vbCrLf)
                            End If
                        Loop

                        ' Only strMailData takes the second download; m and dm2 remain built from
                        ' the first, so index fields and sorting use the first decoding while the
                        ' saved file gets the second.
                        strMailData = sb.ToString

                        '----文字コード指定
                        If PvSSL = 0 Then
                            ' The reader is put back to strCharset so the reply to the next
                            ' command is decoded as before.
                            reader = New StreamReader(tcp.GetStream(), _
                                                      Encoding.GetEncoding(strCharset))
                        Else
                            reader = New StreamReader(SSLstream, _
                                                      Encoding.GetEncoding(strCharset))
                        End If

                    End If
                End If


                '----ファイルネームの決定(受信済みファイル名の検索はUIDかMessage-IDのいずれか)
                If (strUIDorMID <> "" And boo5 = False) AndAlso (arrExistUID.Contains(m.MessageID) = True And m.MessageID <> "") Then
                    '----中断
                Else

                    '----振り分け設定がある場合振り分け処理を行う
                    If strSort >= "1" Then
                        ' SortMail may change the folder, the delete-only flag and the two colour
                        ' fields; its return value, "" when there is no error, overwrites
                        ' retError.
                        retError = SortMail(m, arrSort, strSaveFile, strNewFolgerOnly, strNewFolgerID, strNewFolgerBC, strAccount, strSort)
                    End If

                    ' strSaveUIDL is the full path of the message file inside the folder chosen
                    ' after sorting.
                    strSaveUIDL = strSaveFile & "\" & strSaveFileName

                    '----メールの保存
                    'メールの振り分けで指定されたフォルダに移動する場合元情報を表示する必要がないがデータとしてUIDLとUID等を作っては置いたほうが良いかも
                    If strNewFolgerOnly <> "1" Then
                        Dim strDataBuf As String
                        Dim strFromBuf As String = m.from
                        ' When From is empty, the To address stands in, so the sender column shows
                        ' the recipient instead of nothing.
                        If strFromBuf = "" Then
                            strFromBuf = m.to1
                        End If

                        ' Layout of the index.txt line, 12 fields: 0 subject, 1 sender, 2
                        ' recipient, 3 date, 4 file name, 5 Message-ID, 6 UID, 7 and 8 the colour
                        ' values from sorting, 9 the constant 0, 10 attachment names, 11
                        ' References. Commas in subject, sender, recipient and References become
                        ' <COMMA>; GetReceivedIDs reads columns 5 and 6 by position.
                        strDataBuf = m.subject.Replace(",", "<COMMA>") & ","
                        strDataBuf &= strFromBuf.Replace(",", "<COMMA>") & ","
                        strDataBuf &= m.to1.Replace(",", "<COMMA>") & ","
                        strDataBuf &= m.rdate & ","
                        strDataBuf &= strSaveFileName & ","
                        strDataBuf &= m.MessageID & ","
                        ' arrMailNumOfUID is indexed by intCount, which counts every LIST entry
                        ' including skipped ones (see the increment after the If). This keeps
                        ' field 6 on the UID of the same LIST position as recNo. When the server
                        ' refused UIDL the list is empty and field 6 stays empty.
                        strDataBuf &= If(intCount < arrMailNumOfUID.Count, arrMailNumOfUID(intCount).ToString, "") & ","
                        ' strNewFolgerID and strNewFolgerBC hold the text colour and background
                        ' colour values set by a matching sort rule, and are empty otherwise.
                        strDataBuf &= strNewFolgerID & "," & strNewFolgerBC & ",0,"
                        strDataBuf &= dm2.AttachNamesJ & ","
                        ' References has both ASCII and full-width commas escaped.
                        strDataBuf &= m.References.Replace(",", "<COMMA>").Replace("，", "<COMMA>")
                        'dm2.AttachNamesJ   2005.12.02追加

                        'インデックスファイルへの書き込み
                        Try
                            ' The index file is opened in append mode as UTF-8 for each message
                            ' and closed at once, so lines written before a later failure stay on
                            ' disk.
                            sr1 = New System.IO.StreamWriter(strSaveFile & "\index.txt", True, Encoding.GetEncoding("UTF-8")) '追加書き込み
                            sr1.Write(strDataBuf & vbCrLf)
                            sr1.Flush()
                            sr1.Close()
                            sr1 = Nothing
                        Catch ex As Exception
                            retError = "インデックスファイル更新エラー"
                        End Try

                        ' The NewMails entry keeps only subject, sender and folder, escaped the
                        ' same way.
                        arrMailIDs.Add(m.subject.Replace(",", "<COMMA>") & "," & strFromBuf.Replace(",", "<COMMA>") & "," & strSaveFile)
                        ' The counter rises once the index line has been attempted, even when
                        ' writing the index or the message file fails.
                        retNewMailNum += 1
                        '----メールをファイルとして保存
                        Try
                            ' FreeFile gives an unused VB file number. FileOpen with Output
                            ' creates or overwrites the file, Print writes the text without adding
                            ' a line break of its own, and FileClose with no argument closes every
                            ' file opened this way.
                            intMagorFile = FreeFile()
                            'メールプレビューも含め、受信保存のみ＝Shift-JIS保存
                            FileOpen(intMagorFile, strSaveUIDL, OpenMode.Output)
                            Print(intMagorFile, strMailData & vbCrLf)
                            FileClose()

                        Catch ex As Exception
                            retError = "メールファイル作成失敗"
                        End Try
                        booNewMailExist = True

                        'サーバーからの削除チェックボックスがONなら削除する
                        If strDel = "1" Then
                            ' DELE is sent only after the save attempts, and the deletion takes
                            ' effect when CloseConnection sends QUIT. A successful delete returns
                            ' "", which also clears any error left in retError from this message.
                            retError = DeleteMail(recNo)
                        End If
                    Else
                        '受信せずに削除
                        retError = DeleteMail(recNo)
                    End If
                End If

                ' m and dm2 are disposed and a collection is forced after each message to release
                ' the parsed message before the next download.
                m.Dispose()
                dm2.Dispose()
                m = Nothing
                dm2 = Nothing
                GC.Collect()
            End If
            ' intCount advances for blank, skipped and saved entries alike, keeping it equal to
            ' the LIST position used for the UID column.
            intCount += 1

            '-------------------- 中断ボタン処理
            If CANCELED = True Then
                Exit For
            End If
            '--------------------
        Next

        sb = Nothing
        ' CloseConnection sends QUIT, and at that point a POP3 server applies every DELE from this
        ' session.
        CloseConnection()

        ' CANCELED is cleared so the next run starts uncancelled, and the form's counters are
        ' reset and the form hidden.
        CANCELED = False
        PvfmR.Visible = False
        PvfmR.lblNum1.Text = "0"
        PvfmR.lblNum2.Text = "0"
        PvfmR.pgb1.Value = 0

        ' retArrNew keeps the list object; clearing arrMailIDs below only drops the local
        ' reference.
        retArrNew = arrMailIDs

        arrRecList = Nothing
        arrMailIDs = Nothing
        arrExistUID = Nothing
        arrSort = Nothing


        Return ""

    End Function

    '=============================================================================
    'メールの仕分け処理
    '=============================================================================
    Private Function SortMail(ByRef mo As MailOpen, _
                              ByRef arrSort As ArrayList, _
                              ByRef strPath As String, _
                              ByRef strDelOnly As String, _
                              ByRef strForeColor As String, _
                              ByRef strBackColor As String, _
                              ByVal strAccount As String, _
                              ByVal strSort As String _
                          ) As String

        ' SortMail runs every rule in arrSort against one message and, for each rule whose
        ' conditions all hold, applies its action through the ByRef arguments. Later matching
        ' rules overwrite earlier ones; e.g. two matching move rules leave the folder of the
        ' second. A rule line is "conditions action", split at the first space, so the condition
        ' part can contain no spaces. dm8 supplies the decoded body and the attachment names. The
        ' return is "", or an error text on any exception, with the outputs left as the rules
        ' applied so far set them.
        Dim dm8 As New DecodeMail2(mo, "")
        Dim m As Match
        Dim strLHS As String = ""   '左半分
        Dim strRHS As String = ""   '右半分
        Dim strF1 As String = ""    '前(条件)
        Dim strR1 As String = ""    '後(実行)
        Dim strL1 As String = ""    '前半
        Dim strR2 As String = ""    '後半
        Dim strL2 As String = ""    '処理
        Dim si As Integer = -1      'セパレータ位置
        Dim str As String = ""
        Dim strData As String = ""
        Dim boo As Boolean = False
        Dim boo2 As Boolean = False


        Try
            For Each strTarget As String In arrSort
                ' A line without a space has no action and is ignored.
                si = strTarget.IndexOf(" ")
                If si > -1 Then
                    ' <かつ> is accepted as a spelling of &, the AND separator, so
                    ' "<大小><件名>が<abc><を含む>&<大小><差出人>が<x><を含む>" requires both conditions.
                    strF1 = strTarget.Substring(0, si).Replace("<かつ>", "&")
                    strR1 = strTarget.Substring(si + 1, strTarget.Length - (si + 1))
                    If strF1 <> "" Then
                        '条件がセット

                        boo2 = False
                        ' Splitting on "&" ANDs the conditions: the first one that fails ends the
                        ' loop with boo2 False.
                        Dim arrSortJoken() As String = strF1.Split("&") 'And条件
                        For Each arrJ As String In arrSortJoken
                            ' Each condition is "<mode><field>が<text><operator>" with an optional
                            ' trailing 時; text that does not match the pattern leaves all four
                            ' groups empty.
                            m = Regex.Match(arrJ, "^<(?<ULWN>.*?)><(?<select>.*?)>が<(?<wo>.*?)><(?<fukumu>.*?)>時?$", RegexOptions.Singleline)
                            strL1 = m.Groups("ULWN").Value
                            strLHS = m.Groups("select").Value
                            strRHS = m.Groups("wo").Value
                            strR2 = m.Groups("fukumu").Value

                            '置き換える内容の取得
                            Select Case strLHS
                                ' Only these four fields load strData; 添付ファイル is tested against
                                ' dm8.AttachNames further down.
                                Case "差出人"
                                    strData = Trim(mo.from)
                                Case "宛先"
                                    strData = Trim(mo.to1)
                                Case "件名"
                                    strData = Trim(mo.subject)
                                Case "本文"
                                    strData = dm8.MailBody
                                Case Else
                                    'データタイプがなし＝添付ファイル
                                    '後で個別処理
                            End Select

                            ' The mode decides how both sides are normalised: 大小半全 compares them
                            ' as they are, 大小 folds full-width characters to narrow, 半全
                            ' lowercases, and any other mode does both. IndexOf, StartsWith and
                            ' EndsWith are String methods, so Option Compare Text does not make
                            ' them case-insensitive; only this step does.
                            Select Case strL1
                                Case "大小半全"
                                    '特になし
                                Case "大小"
                                    strData = StrConv(strData, vbNarrow)
                                    strRHS = StrConv(strRHS, vbNarrow)
                                Case "半全"
                                    strData = strData.ToLower
                                    strRHS = strRHS.ToLower
                                Case Else
                                    strData = StrConv(strData.ToLower, vbNarrow)
                                    strRHS = StrConv(strRHS.ToLower, vbNarrow)
                            End Select

                            If strLHS = "添付ファイル" Then
                                '添付ファイルの場合やり方が変わるので特別処理

                                Dim arrData() As String
                                '添付ファイル名
                                Select Case strL1
                                    Case "大小半全"
                                        ' Attachment names come as one space-separated string, so
                                        ' a file name containing a space is tested as separate
                                        ' pieces.
                                        arrData = dm8.AttachNames.Split(" ")
                                    Case "大小"
                                        arrData = StrConv(dm8.AttachNames, vbNarrow).Split(" ")
                                    Case "半全"
                                        arrData = dm8.AttachNames.ToLower.Split(" ")
                                    Case Else
                                        arrData = StrConv(dm8.AttachNames.ToLower, vbNarrow).Split(" ")
                                End Select

                                ' For を含まない the result starts True and any name containing the
                                ' text turns it False; for the other operators it starts False and
                                ' any matching name turns it True. E.g. names "a.pdf b.zip" with
                                ' を含む "zip" give True.
                                boo = (strR2 = "を含まない")
                                For Each strData In arrData
                                    Select Case strR2
                                        Case "を含む"
                                            If strData.IndexOf(strRHS) > -1 Then
                                                boo = True
                                                Exit For
                                            End If
                                        Case "を含まない"
                                            If strData.IndexOf(strRHS) > -1 Then
                                                '一つでも該当するファイル名があればFalse
                                                boo = False
                                                Exit For
                                            End If
                                        Case "から始まる"
                                            If strData.StartsWith(strRHS) Then
                                                boo = True
                                                Exit For
                                            End If
                                        Case "で終わる"
                                            If strData.EndsWith(strRHS) Then
                                                boo = True
                                                Exit For
                                            End If
                                    End Select
                                Next

                                ' One failed attachment condition fails the whole rule.
                                If boo = False Then
                                    boo2 = False
                                    Exit For
                                Else
                                    boo2 = True
                                End If

                            Else
                                ' For other fields, を含む, から始まる and で終わる set boo2 from the single
                                ' test, and を含まない fails on any occurrence; an operator not listed
                                ' leaves boo2 unchanged.
                                Select Case strR2
                                    Case "を含む"
                                        '単純処理
                                        If strData.IndexOf(strRHS) = -1 Then
                                            boo2 = False
                                        Else
                                            boo2 = True
                                        End If

                                    Case "を含まない"
                                        '単純処理
                                        If strData.IndexOf(strRHS) > -1 Then
                                            boo2 = False
                                            Exit For
                                        End If
                                        boo2 = True

                                    Case "から始まる"
                                        If strData.StartsWith(strRHS) = False Then
                                            boo2 = False
                                        Else
                                            boo2 = True
                                        End If

                                    Case "で終わる"
                                        If strData.EndsWith(strRHS) = False Then
                                            boo2 = False
                                        Else
                                            boo2 = True
                                        End If

                                End Select
                                If boo2 = False Then Exit For
                            End If

                        Next

                        If boo2 = True Then
                            '実行コードの取得
                            m = Regex.Match(strR1, "^<(?<syori>.*?)><?(?<dou>.*?)>?$", RegexOptions.Singleline)
                            ' The action is "<verb>" or "<verb><argument>"; the optional second
                            ' angle brackets let "<受信せずに削除>" match with an empty argument and
                            ' "<移動><D:\Box>" give the folder D:\Box.
                            strL2 = m.Groups("syori").Value
                            str = m.Groups("dou").Value

                            If strL2 <> "" Then
                                Select Case strL2
                                    Case "移動"
                                        ' A move target that does not exist as a directory is
                                        ' replaced by the account's FOLDERRECEIVE folder under
                                        ' ROOTPATH.
                                        If System.IO.Directory.Exists(str) = False Then
                                            strPath = ROOTPATH & "\" & strAccount & "\" & FOLDERRECEIVE
                                        Else
                                            strPath = str
                                        End If

                                    Case "受信せずに削除"
                                        ' Delete-only makes GetMail send DELE without saving or
                                        ' indexing the message.
                                        strDelOnly = "1"

                                    Case "文字色変更"
                                        ' The colour arguments are stored as given and end up in
                                        ' columns 7 and 8 of the index line.
                                        strForeColor = str

                                    Case "背景色変更"
                                        strBackColor = str
                                End Select
                            End If

                        End If

                    End If

                End If
            Next

            dm8 = Nothing
            m = Nothing
            GC.Collect()

        Catch ex As Exception
            Try
                dm8 = Nothing
                m = Nothing
            Catch
            End Try
            ' GetMail stores this text in retError, and GetandDelMail shows it in a MsgBox.
            Return "メールの振り分けエラー"
        End Try

        Return ""

    End Function

    ''' <summary>
    ''' Walks strParentPath and all its subfolders recursively. It adds each distinct value of
    ''' column 6 (strType "UID") or column 5 ("Message-ID") found in any index.txt to arrReceived,
    ''' which the caller owns and passes in empty. Contains on the ArrayList makes each add a linear
    ''' scan.
    ''' </summary>
    Private Sub GetReceivedIDs(ByVal strParentPath As String, ByVal strType As String, ByRef arrReceived As ArrayList)
        Dim sri As System.IO.StreamReader

        'INDEXファイルを開いてUIDをArgListに追加
        If System.IO.File.Exists(strParentPath & "\index.txt") Then
            sri = New System.IO.StreamReader(strParentPath & "\index.txt", Encoding.GetEncoding("UTF-8"))
            Try
                Dim td As String = ""
                Do While sri.Peek() >= 0
                    td = sri.ReadLine() '1行読み込む()

                    If td <> "" Then
                        ' Lines are split on every comma; a line with too few fields throws on the
                        ' index, and the Catch then closes that file, shows the error and skips
                        ' the rest of that file.
                        Dim tds() As String = td.Split(",")

                        Select Case strType
                            Case "UID"
                                If arrReceived.Contains(tds(6)) = False Then
                                    arrReceived.Add(tds(6))
                                End If

                            Case "Message-ID"
                                If arrReceived.Contains(tds(5)) = False Then
                                    arrReceived.Add(tds(5))
                                End If
                        End Select
                    End If

                Loop
                sri.Close()
            Catch ex As Exception
                sri.Close()
                MsgBox("ReceiveMail-GetMailIDs" & vbCrLf & ex.Message)
            End Try
        End If
        sri = Nothing

        ' Subfolders are searched even when the folder has no index.txt; GetDirectories throws if
        ' strParentPath itself does not exist.
        For Each strPath As String In System.IO.Directory.GetDirectories(strParentPath, "*", System.IO.SearchOption.TopDirectoryOnly)
            GetReceivedIDs(strPath, strType, arrReceived)
        Next
    End Sub

    '=============================================================================
    'サーバー内メール検索
    'サーバー内のサブジェクトと送信者、サイズを取得する
    '=============================================================================
    Public Function SearchServerMail(ByVal strAccount As String) As Boolean
        ' Builds server.txt in the account folder, describing every message still on the server
        ' without saving any of them: each message is fetched in full with RETR only to read its
        ' subject, sender and date. Returns True after writing the file and closing the
        ' connection, and False on a refused LIST or RETR or a lost connection.
        PvfmR.Text = "サーバー内を検索中..." & strAccount

        Dim arrRecList As New ArrayList             'メールサーバーに保存されている一覧
        Dim arrRecSize As New ArrayList             'メールサーバーに保存されている一覧
        Dim recMsg As String

        '=====リスト取得=====
        SendLine("LIST" & vbCrLf)
        PvfmR.lblStatus.Text = "LIST" & vbCrLf
        recMsg = ReadLine()
        PvfmR.lblStatus.Text &= recMsg
        PvfmR.Refresh()
        If Not recMsg.ToUpper.StartsWith("+OK") Then
            MsgBox("LISTエラー" & vbCrLf & recMsg)
            Return False
        End If

        '----実行
        '戻りのデータを一覧に取り込み
        Do
            recMsg = ReadLine()
            PvfmR.lblStatus.Text = recMsg
            PvfmR.Refresh()
            If recMsg = "." Then
                Exit Do
            Else
                Dim intL As Integer = recMsg.IndexOf(" ")
                If intL > 0 Then
                    arrRecList.Add(recMsg.Substring(0, intL))
                    ' The size part after the space is kept in arrRecSize at the same position as
                    ' its number, e.g. "3 2560" stores "3" and "2560".
                    arrRecSize.Add(recMsg.Substring(intL + 1, recMsg.Length - intL - 1))
                End If
            End If
        Loop

        PvfmR.lblNum2.Text = arrRecList.Count
        PvfmR.pgb1.Maximum = arrRecList.Count
        PvfmR.Refresh()

        Dim sb As New StringBuilder        '受信データバッファ
        Dim sb2 As New StringBuilder
        ' intCount starts at 1 here for display, so the size of the current message is read at
        ' intCount - 1.
        Dim intCount As Integer = 1         'メール件数のカウント

        'サーバーメールどうしのインデックスファイルへの書き込み
        If PvSSL = 0 Then
            ' The reader is set once to DEFAULTRECEIVECODE for all messages; this method makes no
            ' per-message charset switch.
            reader = New StreamReader(tcp.GetStream(), Encoding.GetEncoding(DEFAULTRECEIVECODE))
        Else
            reader = New StreamReader(SSLstream, Encoding.GetEncoding(DEFAULTRECEIVECODE))
        End If

        For Each recNo As String In arrRecList
            PvfmR.lblNum1.Text = intCount       '件数表示
            PvfmR.pgb1.Value = intCount         'プログレスバー
            PvfmR.Refresh()
            SendLine("RETR " & recNo & vbCrLf)

            '----本文取得
            PvfmR.lblStatus.Text = "RETR" & vbCrLf
            '----実行
            recMsg = ReadLine()
            PvfmR.lblStatus.Text &= recMsg
            PvfmR.Refresh()
            If Not recMsg.ToUpper.StartsWith("+OK") Then
                MsgBox("RETRエラー" & vbCrLf & recMsg)
                ' Returns without QUIT and without writing server.txt, leaving the connection
                ' open.
                Return False
            End If

            sb.Clear()
            Do
                If CANCELED = True Then
                    ' A cancel skips the partly read message but still writes server.txt for the
                    ' messages done before it.
                    Exit For
                End If

                recMsg = ReadLine(False)
                If recMsg Is Nothing Then Return False
                System.Windows.Forms.Application.DoEvents()

                If recMsg = "." Then
                    Exit Do
                Else
                    sb.Append(recMsg & vbCrLf)
                End If
            Loop
            Dim source As String = sb.ToString
            '----
            Dim m As New MailOpen(source, "", "")
            Dim key As String

            '--- データはカンマ区切り。対象項目は件名、送信者、Date、サイズ、メール番号
            key = "," & m.subject.Replace(",", "<COMMA>") & "," & m.from.Replace(",", "<COMMA>") & "," & m.rdate & "," & Format(CType((arrRecSize(intCount - 1) / 1000), Single), "0.0").ToString & "KB" & "," & recNo & ",0"
            ' Each line starts with a comma, so field 0 is empty; the fields that follow are
            ' subject, sender, date, size, message number and 0. Size is the LIST octet count
            ' divided by 1000 in "0.0" format, e.g. 2560 becomes "2.6KB".
            sb2.Append(key & vbCrLf)

            m.Dispose()
            m = Nothing

            intCount += 1

            '-------------------- 中断ボタン処理
            If CANCELED = True Then
                Exit For
            End If
            '----
        Next
        GC.Collect()

        Dim strOutPath As String = ROOTPATH & "\" & strAccount & "\server.txt"
        ' False for append means server.txt is rewritten from scratch on each search.
        Dim sr1 As New System.IO.StreamWriter(strOutPath, False, Encoding.GetEncoding("UTF-8"))
        sr1.Write(sb2.ToString)
        sr1.Flush()
        sr1.Close()
        sr1 = Nothing

        sb = Nothing
        sb2 = Nothing
        arrRecList = Nothing

        CloseConnection()
        PvfmR.Visible = False
        PvfmR.lblStatus.Text = ""
        PvfmR.lblNum1.Text = "0"
        PvfmR.lblNum2.Text = "0"
        PvfmR.pgb1.Value = 0

        Return True
    End Function


    '=============================================================================
    '取得と削除
    'ファイルのメール受信とメールサーバーのメール削除を行う
    '=============================================================================
    Public Function GetandDelMail(ByVal strCurrentPath As String, ByVal strReceives As String, _
                                  ByVal strDeletes As String, _
                                  ByVal strDel As String, ByVal strSort As String, _
                               Optional ByVal strCharsetP As String = "", _
                               Optional ByVal strAccount As String = "") As Boolean

        ' GetandDelMail acts on chosen message numbers: strReceives and strDeletes are
        ' comma-separated lists, e.g. "1,4" and "2". Each LIST number found in strReceives is
        ' downloaded, sorted and saved to strCurrentPath or a sort folder, then deleted when
        ' strDel is "1"; each number found in strDeletes is deleted. Problems are shown with
        ' MsgBox rather than kept in ErrorMSG, and nothing is checked against already received
        ' IDs.
        Dim arrReceives() As String = strReceives.Split(",")    '受信するIDの配列

        ' Array.IndexOf matches whole entries exactly, so numbers must be written without spaces:
        ' " 4" does not match "4".
        Dim arrDeletes() As String = strDeletes.ToLower.Split(",")
        Dim arrMailNumOfUID As New ArrayList 'UID一覧
        Dim arrRecList As New ArrayList  'メールサーバーに保存されている一覧(メール番号は離散するので仮に取り出す)
        Dim arrMailIDs As New ArrayList  '新たに取得したメールのリスト
        Dim recMsg As String = ""

        Dim sr1 As System.IO.StreamWriter = Nothing

        Dim sb As New StringBuilder        '受信データバッファ
        Dim intCount As Integer = 0         'メール件数のカウント
        Dim intMagorFile As Integer
        Dim strNow As String = ""   '確認用時間表示
        Dim strSaveFileName As String = ""
        Dim strSaveUIDL As String = ""
        Dim strSaveFile As String = ""
        Dim rData As New Random
        Dim strNewFolgerOnly As String = ""
        Dim strNewFolgerID As String = ""
        Dim strNewFolgerBC As String = ""
        Dim strMailData As String = ""
        Dim arrSort As New ArrayList         '振り分けリスト
        Dim strCharset As String = ""


        '=====リスト取得=====
        SendLine("LIST" & vbCrLf)
        PvfmR.lblStatus.Text = "LIST" & vbCrLf
        recMsg = ReadLine()
        PvfmR.lblStatus.Text &= recMsg
        PvfmR.Refresh()
        If Not recMsg.ToUpper.StartsWith("+OK") Then
            MsgBox("LISTエラー" & vbCrLf & recMsg)
            CloseConnection()
            arrRecList = Nothing
            arrMailIDs = Nothing
            arrMailNumOfUID = Nothing
            Return False
        End If

        '----実行
        '戻りのデータを一覧に取り込み
        Do
            recMsg = ReadLine()
            PvfmR.lblStatus.Text = recMsg
            PvfmR.Refresh()
            If recMsg = "." Then
                Exit Do
            Else
                Dim intL As Integer = recMsg.IndexOf(" ")
                If intL > 0 Then
                    arrRecList.Add(recMsg.Substring(0, intL))
                End If
            End If
        Loop


        '=====各メールのUID取得=====
        Dim boo5 As Boolean = True
        SendLine("UIDL" & vbCrLf)
        PvfmR.lblStatus.Text = "UIDL" & vbCrLf
        recMsg = ReadLine()
        PvfmR.lblStatus.Text &= recMsg
        PvfmR.Refresh()
        If Not recMsg.ToUpper.StartsWith("+OK") Then
            '失敗
            MsgBox("UIDLエラー" & vbCrLf & recMsg)
            ' A refused UIDL does not stop the run; arrMailNumOfUID stays empty, and the UID
            ' column of each index line is left blank.
            boo5 = False
        Else
            '----実行
            Do
                recMsg = ReadLine()
                PvfmR.lblStatus.Text = recMsg
                PvfmR.Refresh()
                If recMsg = "." Then
                    Exit Do
                ElseIf recMsg.IndexOf(" ") > 0 Then
                    'UIDを取る
                    Dim arrL() As String = recMsg.Split(" ")
                    arrMailNumOfUID.Add(arrL(1).Replace(",", "-"))
                    arrL = Nothing
                Else
                    arrMailNumOfUID.Add("")
                End If
            Loop
        End If

        PvfmR.lblNum2.Text = arrRecList.Count
        PvfmR.pgb1.Maximum = arrRecList.Count

        '----まず振り分けリストを読み込み
        If strSort >= "1" Then
            Dim sr2 As System.IO.StreamReader = Nothing
            Dim strBuf As String = ""
            Try
                If System.IO.File.Exists(ROOTPATH & "\" & strAccount & "\sort.txt") = True Then
                    sr2 = New System.IO.StreamReader(ROOTPATH & "\" & strAccount & "\sort.txt", Encoding.GetEncoding("Shift-jis"))
                    Do While sr2.Peek() >= 0
                        strBuf = sr2.ReadLine() '1行読み込む()
                        If strBuf <> "" Then
                            arrSort.Add(strBuf)
                        End If
                    Loop
                    sr2.Close()
                    sr2 = Nothing
                End If
            Catch ex As Exception
                Try
                    sr2.Close()
                    sr2 = Nothing
                Catch

                End Try
                MsgBox("振り分けファイルの読み込みに失敗しました。" & vbCrLf & ex.Message)
                strSort = "0"
            End Try
        End If

        '-----取り込んだリストの各メールについて保存を実行

        If strCharsetP <> "" Then
            strCharset = strCharsetP
        Else
            strCharset = DEFAULTRECEIVECODE
        End If

        ' As in GetMail, intCount counts every listed message, selected or not, so it indexes
        ' arrMailNumOfUID at the same LIST position.
        For Each recNo As String In arrRecList
            PvfmR.lblNum1.Text = intCount       '件数表示
            PvfmR.pgb1.Value = intCount         'プログレスバー
            PvfmR.Refresh()

            '---文字コード指定
            Try
                ' The reader is rebuilt for every listed number, including ones that are neither
                ' received nor deleted.
                If PvSSL = 0 Then
                    reader = New StreamReader(tcp.GetStream(), _
                                              Encoding.GetEncoding(strCharset))
                Else
                    reader = New StreamReader(SSLstream, _
                                              Encoding.GetEncoding(strCharset))
                End If

            Catch ex As Exception
                '文字コードエラー
                If PvSSL = 0 Then
                    reader = New StreamReader(tcp.GetStream(), _
                                              Encoding.GetEncoding(DEFAULTRECEIVECODE))
                Else
                    reader = New StreamReader(SSLstream, _
                                              Encoding.GetEncoding(DEFAULTRECEIVECODE))
                End If

                strCharset = DEFAULTRECEIVECODE
            End Try


            '受信対象か？
            If Array.IndexOf(arrReceives, recNo) > -1 Then
                '===== 取り込み =====
                sb.Clear()
                ' Only numbers in strReceives are fetched; the download, the charset re-fetch and
                ' the cancel handling follow GetMail.
                SendLine("RETR " & recNo & vbCrLf)

                '----本文取得
                recMsg = ReadLine()
                PvfmR.lblStatus.Text = recMsg
                PvfmR.Refresh()
                If Not recMsg.ToUpper.StartsWith("+OK") Then
                    MsgBox("RETRエラー" & vbCrLf & recMsg)
                    CloseConnection()
                    arrRecList = Nothing
                    arrMailIDs = Nothing
                    arrMailNumOfUID = Nothing
                    Return False
                End If
                '何か不具合があった場合エスケープ処理をユーザー側に設ける必要あり
                Do
                    If CANCELED = True Then
                        Exit For
                    End If

                    recMsg = ReadLine(False)
                    If recMsg Is Nothing Then Return False
                    System.Windows.Forms.Application.DoEvents()

                    If recMsg = "." Then
                        Exit Do
                    Else
                        sb.Append(recMsg & vbCrLf)
                    End If
                Loop

                strNow = Format(Now, "yyyyMMddHHmmss")
                strSaveFileName = strNow & rData.Next(9999).ToString & ".txt"
                strSaveFile = strCurrentPath
                strNewFolgerOnly = "0"
                strNewFolgerID = ""
                strNewFolgerBC = ""

                strMailData = sb.ToString
                ' m and dm8 parse the first download; as in GetMail, a re-fetch below replaces
                ' only strMailData.
                Dim m As New MailOpen(strMailData, "", "")
                Dim dm8 As New DecodeMail2(m, "")

                '----文字コードエラー (本文の文字コードが設定とは異なる場合の再処理)
                If dm8.Mail8bit And strCharsetP = "" Then
                    If dm8.Mail8bitCharset <> "" And dm8.Mail8bitCharset.ToLower <> strCharset.ToLower Then
                        '----文字コード指定
                        Try
                            If PvSSL = 0 Then
                                reader = New StreamReader(tcp.GetStream(), _
                                                          Encoding.GetEncoding(dm8.Mail8bitCharset))
                            Else
                                reader = New StreamReader(SSLstream, _
                                                          Encoding.GetEncoding(dm8.Mail8bitCharset))
                            End If

                        Catch ex As Exception
                            '文字コードエラー
                            If PvSSL = 0 Then
                                reader = New StreamReader(tcp.GetStream(), _
                                                          Encoding.GetEncoding(strCharset))
                            Else
                                reader = New StreamReader(SSLstream, _
                                                          Encoding.GetEncoding(strCharset))
                            End If

                        End Try

                        sb.Clear()

                        SendLine("RETR " & recNo & vbCrLf)

                        '----本文取得
                        recMsg = ReadLine()
                        PvfmR.lblStatus.Text = recMsg & vbCrLf
                        PvfmR.Refresh()
                        If Not recMsg.ToUpper.StartsWith("+OK") Then
                            MsgBox("RETRエラー" & vbCrLf & recMsg)
                            CloseConnection()
                            arrRecList = Nothing
                            arrMailIDs = Nothing
                            arrMailNumOfUID = Nothing
                            Return False
                        End If
                        Do
                            If CANCELED = True Then
                                Exit For
                            End If

                            recMsg = ReadLine()
                            If recMsg = "." Then
                                Exit Do
                            Else
                                sb.Append(recMsg & vbCrLf)
                            End If
                        Loop

                        strMailData = sb.ToString

                        '----文字コード指定
                        If PvSSL = 0 Then
                            reader = New StreamReader(tcp.GetStream(), _
                                                      Encoding.GetEncoding(strCharset))
                        Else
                            reader = New StreamReader(SSLstream, _
                                                      Encoding.GetEncoding(strCharset))
                        End If

                    End If
                End If

                '---メールの振り分け
                If strSort >= "1" Then
                    ' A 受信せずに削除 rule sets strNewFolgerOnly, but this method does not read it, so a
                    ' selected message is still saved; only the folder and colours from sorting
                    ' are used.
                    Dim strSortErr As String = SortMail(m, arrSort, strSaveFile, strNewFolgerOnly, strNewFolgerID, strNewFolgerBC, strAccount, strSort)
                    If strSortErr <> "" Then
                        MsgBox(strSortErr)
                    End If
                End If

                strSaveUIDL = strSaveFile & "\" & strSaveFileName

                'インデックスファイルへの書き込み
                Dim strDataBuf As String
                Dim strFromBuf As String = m.from
                If strFromBuf = "" Then
                    strFromBuf = m.to1
                End If

                strDataBuf = m.subject.Replace(",", "<COMMA>") & ","
                strDataBuf &= strFromBuf.Replace(",", "<COMMA>") & ","
                strDataBuf &= m.to1.Replace(",", "<COMMA>") & ","
                strDataBuf &= m.rdate & ","
                strDataBuf &= strSaveFileName & ","
                strDataBuf &= m.MessageID & ","
                ' The UID column uses the same LIST position as in GetMail and is empty when UIDL
                ' was refused.
                strDataBuf &= If(intCount < arrMailNumOfUID.Count, arrMailNumOfUID(intCount).ToString, "") & ","
                strDataBuf &= strNewFolgerID & "," & strNewFolgerBC & ",0,"
                '2005.12.02 添付ファイル名追加
                strDataBuf &= dm8.AttachNamesJ & ","
                strDataBuf &= m.References.Replace(",", "<COMMA>").Replace("，", "<COMMA>")

                'インデックスファイルへの書き込み
                Try
                    sr1 = New System.IO.StreamWriter(strSaveFile & "\index.txt", True, Encoding.GetEncoding("UTF-8")) '追加書き込み
                    sr1.Write(strDataBuf & vbCrLf)
                    sr1.Flush()
                    sr1.Close()
                    sr1 = Nothing
                Catch ex As Exception
                    MsgBox("インデックスファイル(index.txt)の更新に失敗しました。" & vbCrLf & ex.Message)
                End Try

                'add 2005.08.26
                arrMailIDs.Add(m.subject.Replace(",", "<COMMA>") & "," & strFromBuf.Replace(",", "<COMMA>") & "," & strSaveFile)
                'add 2005.08.26

                '窓の内容を開放用
                m.Dispose()
                ' The parsed objects are released before the file is written; strMailData still
                ' holds the text.
                dm8.Dispose()
                m = Nothing
                dm8 = Nothing
                GC.Collect()

                'ファイルへの書き込み
                Try
                    intMagorFile = FreeFile()
                    'メールプレビューも含め、受信保存のみ＝Shift-JIS保存
                    FileOpen(intMagorFile, strSaveUIDL, OpenMode.Output)
                    Print(intMagorFile, strMailData & vbCrLf)
                    FileClose()
                Catch ex As Exception
                    MsgBox("メールファイルの作成に失敗しました。" & vbCrLf & ex.Message)
                End Try

                'ファイル削除
                If strDel = "1" Then
                    ' With strDel "1" a received message is deleted here; if the same number is
                    ' also in strDeletes, a second DELE follows below, and its reply is shown when
                    ' it is not +OK.
                    Dim strDelErr As String = DeleteMail(recNo)
                    If strDelErr <> "" Then
                        MsgBox(strDelErr)
                    End If
                End If
            End If

            '削除対象か？
            If Array.IndexOf(arrDeletes, recNo) > -1 Then
                '===== 削除 =====
                Dim strDelErr As String = DeleteMail(recNo)
                If strDelErr <> "" Then
                    MsgBox(strDelErr)
                End If
            End If

            intCount += 1

            '-------------------- 中断ボタン処理
            If CANCELED = True Then
                Exit For
            End If
            '--------------------
        Next

        sb = Nothing
        CloseConnection()

        CANCELED = False
        PvfmR.Visible = False
        PvfmR.lblNum1.Text = "0"
        PvfmR.lblNum2.Text = "0"
        PvfmR.pgb1.Value = 0

        ' As in GetMail, NewMails then returns the subject, sender and folder of each saved
        ' message.
        retArrNew = arrMailIDs

        arrRecList = Nothing
        arrMailIDs = Nothing
        arrMailNumOfUID = Nothing

        Return True
    End Function

    ''' <summary>
    ''' Sends DELE for one message number and returns "" on +OK, or "DEL エラー" followed by the server
    ''' reply. POP3 only marks the message; the server removes it when the session ends with QUIT.
    ''' </summary>
    Public Function DeleteMail(ByVal strMailNum As String) As String
        SendLine("DELE " & strMailNum & vbCrLf)
        Dim recMsg As String = ReadLine()
        If Not recMsg.ToUpper.StartsWith("+OK") Then
            Return "DEL エラー" & recMsg
        End If
        Return ""
    End Function

    ''' <summary>
    ''' Sends QUIT, reads its reply, then closes the reader, which also closes the stream under it,
    ''' and the socket. Any failure is shown in a MsgBox and swallowed.
    ''' </summary>
    Public Sub CloseConnection()
        Try
            SendLine("QUIT" & vbCrLf)
            Dim strReturn As String = ReadLine()
            ' The QUIT reply is read only to consume it; its content does not change what follows.
            If Not strReturn.ToUpper.StartsWith("+OK") Then
            End If
            reader.Close()
            reader = Nothing
            tcp.Close()
            tcp = Nothing
        Catch ex As Exception
            MsgBox("切断エラー" & vbCrLf & ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Commands go out as ASCII bytes, so any non-ASCII character in a user name or password is
    ''' sent as "?". strMsg.Length equals the byte count because ASCII uses one byte per character.
    ''' A write failure is shown and swallowed.
    ''' </summary>
    Private Sub SendLine(ByVal strMsg As String)
        Try
            Dim data As Byte() = Encoding.ASCII.GetBytes(strMsg)
            If PvSSL = 0 Then
                tcp.GetStream.Write(data, 0, strMsg.Length)
            Else
                SSLstream.Write(data, 0, strMsg.Length)

            End If
        Catch ex As Exception
            MsgBox("SendLineエラー" & vbCrLf & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' With ErrCheck an -ERR/+ERR reply is shown but still returned. Callers make their own +OK
    ''' test. If the read throws, for example on timeout, "" is returned and that test fails.
    ''' A body line (ErrCheck False) that cannot be read comes back as Nothing, as at a closed
    ''' connection, so the body loops stop.
    ''' </summary>
    Private Function ReadLine(Optional ByVal ErrCheck As Boolean = True) As String
        Dim buffer As String = ""
        Try
            buffer = reader.ReadLine()

            If ErrCheck = True Then
                If buffer.ToLower.StartsWith("-err") Or buffer.ToLower.StartsWith("+err") Then
                    MsgBox("メッセージ応答エラー" & vbCrLf & buffer)
                End If
            End If

        Catch ex As Exception
            MsgBox("メッセージ応答エラー" & vbCrLf & ex.Message)
            If ErrCheck = False Then buffer = Nothing
        End Try

        Return buffer

    End Function

    ''' <summary>
    ''' Reads until the stream ends; on an open POP3 session that means waiting until the receive
    ''' timeout makes the read throw, after which "" is returned.
    ''' </summary>
    Private Function ReadLineAll() As String
        Dim buffer As String = ""
        Try

            buffer = reader.ReadToEnd()
        Catch ex As Exception
            MsgBox("メッセージ応答エラー" & vbCrLf & ex.Message)
        End Try

        Return buffer

    End Function

    ''' <summary>
    ''' True when the constructor connected and got a +OK greeting; Login and the fetching methods
    ''' assume this was checked.
    ''' </summary>
    Public ReadOnly Property ConstOK() As Boolean
        Get
            Return booConst
        End Get
    End Property

    ''' <summary>
    ''' The list from the most recent completed GetMail or GetandDelMail; a run ended early by a
    ''' refused RETR leaves the previous value.
    ''' </summary>
    Public ReadOnly Property NewMails() As ArrayList
        Get
            Return retArrNew
        End Get
    End Property

    ''' <summary>
    ''' Last error text from GetMail; GetandDelMail and SearchServerMail report through MsgBox and
    ''' do not set it.
    ''' </summary>
    Public ReadOnly Property ErrorMSG() As String
        Get
            Return retError
        End Get
    End Property

    ''' <summary>
    ''' Total number of messages saved by GetMail over the life of this instance.
    ''' </summary>
    Public ReadOnly Property NewMailNum() As Integer
        Get
            Return retNewMailNum
        End Get
    End Property

End Class
