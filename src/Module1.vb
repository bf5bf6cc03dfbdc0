' Shared settings live in public module fields, and helper routines read and rewrite colon-keyed
' Shift-JIS settings files, decode mail text, update a folder's index.txt and save attachments.
' Decode and Decode2 walk a header value one encoded word at a time and pass each word to
' Converter. DecodeQuotedPrintable turns body escapes into %XX through decodeX2 and URL-decodes
' them in the given charset. SaveAttach checks names with AttachSameNameCheck and GetFileNameOnly,
' then reopens the mail file to write the chosen parts. Option Compare Text makes the = and <>
' string tests case-insensitive, but not String methods such as StartsWith or EndsWith.
Option Compare Text
Imports System.Text
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Web
Imports System.Net.Mail
Imports System.Drawing.Printing
Module Module1
    Public PAGESETTING As New PageSettings()
    ''' <summary>
    ''' OverwriteIndex joins this directly to a tree node's FullPath, which has no leading
    ''' separator, so the value is expected to end with a path separator.
    ''' </summary>
    Public ROOTPATH As String
    Public DEFAULTFILE As String
    Public ENVFILE As String
    Public RECEIVINGARR As New ArrayList
    ''' <summary>
    ''' When True, DecodeQuotedPrintable first undoes doubled dots at line starts, before it removes
    ''' soft line breaks.
    ''' </summary>
    Public HTML As Boolean
    Public ALERTOPENHTML As Boolean, ALERTOPENATTACH As Boolean, ALERTBROWSER As Boolean
    Public SELECTTOPROW As Integer, CLEARTEMP As String, CLEARDUST As String
    Public PREVIEW As Boolean
    Public SERVERWIDTH As String, SERVERHEIGHT As String
    Public fmS As frmSending
    Public POPUPX As Integer
    Public POPUPY As Integer
    Public RECEIVINGSTATUS As Integer
    Public SERVERSHOWING As Boolean
    Public CANCELED As Boolean
    Public MINIMIZE As Boolean
    ''' <summary>
    ''' DEFAULTCHARSET and DEFAULTMIME are the fallback charset and transfer encoding that Decode
    ''' and Decode2 apply to text with no encoded word; DEFAULTRECEIVECODE is the encoding
    ''' SaveAttach uses to read a stored mail file.
    ''' </summary>
    Public DEFAULTCHARSET As String, DEFAULTMIME As String, DEFAULTRECEIVECODE As String
    Public FOLDERRECEIVE As String, FOLDERSEND As String, FOLDERSAVE As String, FOLDERTRASH As String
    Public SENDHTML As Boolean
    Public gNOTIFYACCOUNT As String
    Public gNOTIFYPATH As String
    Public WINDOW_MAX As Boolean
    Public BLANKPATH As String


    ''' <summary>
    ''' Scans the file line by line and returns the text after the first 'key:' line, trimmed, with
    ''' the key matched case-insensitively. For key 'Root' and the line 'root: C:\mail\' the result
    ''' is 'C:\mail\'. A missing key and a read failure both return an empty string; the failure
    ''' also shows a message box.
    ''' </summary>
    Public Function ReadSetting(ByVal strPath As String, ByVal strKey As String) As String
        'ファイルサーチによる文字列検索での設定ファイル読み込み
        Dim sr As StreamReader
        Dim strBuf As String = ""
        Try

            sr = New StreamReader(strPath, System.Text.Encoding.GetEncoding("Shift-jis"))
            Do While sr.Peek() >= 0
                strBuf = sr.ReadLine()
                If strBuf.ToLower.StartsWith(strKey.ToLower + ":") Then
                    sr.Close()
                    sr = Nothing

                    ' The offset strKey.Length + 1 skips exactly the key and its colon, a prefix
                    ' the StartsWith test has already confirmed.
                    Dim strKeyword As String = Trim(strBuf.Substring(strKey.Length + 1, strBuf.Length - (strKey.Length + 1)))
                    Return strKeyword
                End If
            Loop
            sr.Close()
            sr = Nothing

        Catch ex As Exception
            MsgBox("設定ファイルの読み込みに失敗しました。" & vbCrLf & ex.Message)
            Return ""
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Joins every line with commas and splits the result again, so a comma inside a value also
    ''' starts a new piece. For each requested key, in request order, it appends the untrimmed text
    ''' after the first colon of the first matching piece, then a comma; a key with no match leaves
    ''' an empty slot. With keys 'a,b' and the lines 'a:1' and 'b:x:y' the result is '1,x:y,'. On
    ''' failure it returns '-1'.
    ''' </summary>
    Public Function ReadSettings(ByVal strPath As String, ByVal strKey As String) As String
        '複数の設定値読み込み
        '戻り値の文字列はカンマ区切り・戻り時設定キーのカンマ数-1の数カンマ連結されている→configファイルにない項目に当たる数カンマ
        Dim sr As StreamReader = Nothing
        Dim strBuf As String = ""
        ' Keys are lowercased but not trimmed, so a space after a comma in strKey becomes part of
        ' the next key and keeps that key from matching.
        Dim strKeys() As String = strKey.ToLower.Split(",")
        Dim strLines() As String
        Dim sb As New StringBuilder
        Dim sbReturn As New StringBuilder
        Try
            sr = New StreamReader(strPath, System.Text.Encoding.GetEncoding("Shift-jis"))
            Do While sr.Peek() >= 0
                strBuf = sr.ReadLine()
                sb.Append(strBuf + ",")
            Loop
            sr.Close()
            sr = Nothing
            strLines = sb.ToString.Split(",")
            sb.Clear()

            For Each s As String In strKeys
                For Each t As String In strLines
                    ' Only the first matching piece counts; Exit For leaves just the inner loop,
                    ' so the comma below is still added once per key.
                    If t.ToLower.StartsWith(s + ":") Then
                        sb.Append(t.Substring(t.IndexOf(":") + 1, t.Length - (t.IndexOf(":") + 1)))
                        Exit For
                    End If
                Next
                sb.Append(",")
            Next
            Return sb.ToString
        Catch ex As Exception
            Try
                sr.Close()
                sr = Nothing
                sb = Nothing
            Catch

            End Try
            MsgBox("設定ファイルの読み込みに失敗しました。" & vbCrLf & ex.Message)
            Return "-1"
        End Try
    End Function

    ''' <summary>
    ''' Rewrites the whole file. Lines whose key (the text before the first colon) matches a given
    ''' key case-insensitively are dropped, the other lines keep their order, and every given key is
    ''' appended at the end as 'key:value' in the caller's casing. Keys and values pair by position,
    ''' so strValue needs at least as many comma-separated parts as strKey. Too few values, or a
    ''' line with no colon, throws before the file is opened for writing, so the message box appears
    ''' and the file is left as it was.
    ''' </summary>
    Public Sub WriteSettings(ByVal strPath As String, ByVal strKey As String, ByVal strValue As String)
        '複数設定書き込み
        'キーをカンマ区切りで渡す。
        'キーとキーの間にデリミタ文字を含めるなら、数字に置き換えて`といったデリミタ文字をキーに使わない
        Dim Keys() As String = strKey.Split(",")
        Dim lKeys() As String = strKey.ToLower.Split(",") 'キーマッチ判定では小文字無視
        Dim Values() As String = strValue.Split(",")
        Dim sr As StreamReader
        Dim strBuf As String = ""
        Dim file_num As Integer
        Dim rst As New StringBuilder
        Try

            sr = New StreamReader(strPath, System.Text.Encoding.GetEncoding("Shift-jis"))
            While sr.Peek >= 0
                strBuf = sr.ReadLine
                ' IndexOf returns -1 for a line without a colon, and Substring(0, -1) then throws;
                ' an empty line has no colon either, so a blank line in the file also ends the
                ' write in the message box.
                Dim s As String = strBuf.Substring(0, strBuf.IndexOf(":"))
                If Array.IndexOf(lKeys, s.ToLower) > -1 Then
                Else
                    rst.Append(strBuf & vbCrLf)
                End If
            End While
            sr.Close()
            sr = Nothing

            For i As Integer = 0 To Keys.Count - 1
                rst.Append(Keys(i) & ":" & Values(i) & vbCrLf)
            Next

            ' FreeFile picks an unused VB file number. Output mode truncates the file, and Print
            ' adds no line break of its own, so the CRLFs already held in rst are the only ones
            ' written. FileClose with no argument closes every file opened through FileOpen.
            file_num = FreeFile()
            FileOpen(file_num, strPath, OpenMode.Output)
            Print(file_num, rst.ToString)
            FileClose()

        Catch ex As Exception
            MsgBox("設定ファイルの書き込みに失敗しました。" & vbCrLf & ex.Message)

        End Try
    End Sub

    ''' <summary>
    ''' Decodes a header value that mixes MIME encoded words (=?charset?B or Q?text?=) with plain
    ''' text. Each pass of the loop matches the first word in what is left, appends its decoded text
    ''' and goes on with the text after it. Q words go to sbQuoted and are decoded together later,
    ''' while B words are decoded at once. A non-empty pMIME or pCharset replaces every word's own
    ''' encoding or charset. For 'Re: =?utf-8?B?QUJD?=' a single pass appends 'Re: ABC' and leaves
    ''' nothing.
    ''' </summary>
    Public Function Decode(ByVal strEncodedPara As String, ByVal pMIME As String, ByVal pCharset As String) As String
        '2022.2.4発送メールの文字化け対策
        'MIMEデコード関数
        '宛先、CC、Bcc、件名、差出人感嘆符などメールアドレス以外の文字列で使用
        Dim strPara As String = strEncodedPara
        ' Without the space, the repeated group in the regex would take both adjacent encoded
        ' words in one match and keep only the last capture, losing the first word. The inserted
        ' space becomes preascii of the next pass and, being only whitespace, is dropped.
        strPara = strEncodedPara.Replace("?==?", "?= =?") 'MIMEデコード区切りが続いているときに半角スペース置き換え

        Dim sbResult As New StringBuilder
        Dim sbQuoted As New StringBuilder
        Dim curCharset As String = ""

        While strPara <> ""
            ' The lazy preascii stops at the first '=?'; charset and encoding each need at least
            ' one character, encodedtext may be empty, and postascii takes everything up to the
            ' end. The regex is built anew on each pass, so nothing from an earlier pass is kept
            ' in it.
            Dim MIMEreg As New Regex("^(?<preascii>.*?)(?:=\?(?<charset>.+?)\?(?<encoding>.+?)\?(?<encodedtext>.*?)\?=)+(?<postascii>.*?)$")
            Dim MIMEm As Match
            MIMEm = MIMEreg.Match(strPara)

            ' No encoded word remains. A failed Match leaves every group empty, so this branch
            ' handles plain text, and the charset and encoding lookups below fall back to
            ' pCharset, pMIME or the module defaults.
            If MIMEm.Groups("charset").Value = "" OrElse MIMEm.Groups("encoding").Value = "" Then
                '"=?","?","?="の3区切り以降が取得できない場合
                'デコード区切りが最後まで揃わない場合の処理


                If sbQuoted.ToString <> "" Then
                    'QPのバッファクリア、sbQuoted→sbResult
                    Dim stOut As String = ""
                    ' Q words collected on earlier passes are flushed first, so they come out
                    ' before the plain text that follows them.
                    stOut = sbQuoted.ToString
                    '末尾イコールが必要であれば追記
                    If stOut.Length Mod 2 > 0 AndAlso stOut.EndsWith("=") = False Then
                        stOut = stOut + "="
                    End If
                    ' Together with the step above, an odd-length buffer either loses a final '='
                    ' or gains one: 'abcd=' becomes 'abcd', while 'abcde' becomes 'abcde='. Even
                    ' lengths pass unchanged, and Converter later drops a single trailing '%' made
                    ' from a final '='.
                    If stOut.Length Mod 2 > 0 AndAlso stOut.EndsWith("=") Then
                        stOut = stOut.Substring(0, stOut.Length - 1)
                    End If
                    sbResult.Append(Converter(stOut, "quoted-printable", curCharset))
                End If
                sbQuoted.Clear()

                ' A remainder that is only whitespace skips decoding and is appended unchanged by
                ' the Else below.
                If Trim(strPara) <> "" And MIMEm.Groups("encodedtext").Value = "" Then
                    '末尾のデコード区切り文字列までを変換テキストにする
                    Dim enc As String, charset As String
                    enc = ""
                    charset = ""

                    ' pCharset wins; because the groups are empty in this branch, DEFAULTCHARSET
                    ' applies otherwise.
                    If pCharset <> "" Then
                        charset = pCharset 'MIME独自引数のchasetが設定されていれば優先
                    Else
                        If MIMEm.Groups("charset").Value <> "" Then
                            charset = MIMEm.Groups("charset").Value
                        Else
                            charset = DEFAULTCHARSET
                        End If
                    End If

                    ' pMIME wins; because the encoding group is empty in this branch, DEFAULTMIME
                    ' applies otherwise.
                    If pMIME <> "" Then
                        'デコードMIMEの指定があればそれを優先する
                        enc = pMIME
                    Else
                        If MIMEm.Groups("encoding").Value <> "" Then
                            If MIMEm.Groups("encoding").Value.ToLower = "b" Then
                                enc = "base64"
                            ElseIf MIMEm.Groups("encoding").Value.ToLower = "q" Then
                                enc = "quoted-printable"
                            Else
                                enc = DEFAULTMIME
                            End If
                        Else
                            enc = DEFAULTMIME
                        End If
                    End If
                    ' Plain text that decodes as quoted-printable joins the Q buffer, so it is
                    ' decoded in one run with the words before it; the flush after the loop writes
                    ' it out.
                    If enc = "quoted-printable" Then
                        'QPデコードは連続するものを集めてまとめてデコードするため、中断ののちもバッファとして使う
                        sbQuoted.Append(strPara)
                        curCharset = charset
                    Else
                        ' With pMIME given, the whole remainder is decoded as that encoding
                        ' without the ESC scan.
                        If pMIME <> "" Then
                            'base64の末尾
                            sbResult.Append(Converter(strPara, enc, charset))
                        Else
                            ' 制御文字や7ビット以外の文字があるかどうかのフラグ
                            Dim bytFlg As Boolean = False
                            ' バイト配列にAscIIでエンコードする
                            Dim abytResult As Byte() = System.Text.Encoding.GetEncoding("ascii").GetBytes(strPara)
                            ' 各文字をチェックする
                            Dim fch As Byte
                            ' ASCII GetBytes has already replaced every non-ASCII character with
                            ' "?". So the flag is set by an ESC byte, as found in ISO-2022-JP text.
                            For i As Integer = 0 To abytResult.Length - 1
                                fch = abytResult(i)
                                If fch <> 27 AndAlso fch < &H80 Then
                                    'ESC以外の7ビット文字だったら処理をスキップして次へ
                                Else
                                    ' 制御文字や非ASCII文字があった場合
                                    bytFlg = True
                                    ' On the first ESC the entire byte array, not only the part
                                    ' after ESC, is decoded in charset, and the scan stops there.
                                    sbResult.Append(System.Text.Encoding.GetEncoding(charset).GetString(abytResult))
                                    Exit For
                                End If
                            Next
                            'デコード処理後制御文字や7ビット文字のみ　→そのままメソッドに渡された文字列をそのままそっくり返す
                            If Not bytFlg Then sbResult.Append(strPara)
                        End If
                    End If
                Else
                    ' Whitespace left after the last word is kept unchanged.
                    sbResult.Append(strPara)

                End If
            Else
                '取得できる場合
                Dim rMIME As String = ""
                Dim rCharset As String = ""
                ' A non-empty pCharset or pMIME overrides what the word declares; an encoding
                ' letter other than B or Q falls back to DEFAULTMIME.
                If pCharset <> "" Then
                    rCharset = pCharset
                Else
                    rCharset = MIMEm.Groups("charset").Value.ToString
                End If
                If pMIME <> "" Then
                    rMIME = pMIME
                Else
                    If MIMEm.Groups("encoding").Value.ToLower = "b" Then
                        rMIME = "base64"
                    ElseIf MIMEm.Groups("encoding").Value.ToLower = "q" Then
                        rMIME = "quoted-printable"
                    Else
                        rMIME = DEFAULTMIME
                    End If
                End If

                ' Consecutive Q words are collected and decoded together, so a multibyte character
                ' split across two words is decoded from one byte sequence. A preascii that is not
                ' only whitespace flushes the buffer and is appended. The buffer is flushed with the
                ' charset of the last word added.
                If rMIME = "quoted-printable" Then
                    If Trim(MIMEm.Groups("preascii").Value) <> "" Then
                        If sbQuoted.ToString <> "" Then
                            sbResult.Append(Converter(sbQuoted.ToString, "quoted-printable", curCharset))
                            sbQuoted.Clear()
                        End If
                        sbResult.Append(MIMEm.Groups("preascii").Value)
                    End If
                    '多言語書き込みを可能にするためバイト逐次処理でデコードしていく。
                    sbQuoted.Append(MIMEm.Groups("encodedtext").Value.ToString.Replace("_", " "))
                    ' Underscores were turned back into spaces while buffering, because Q encoding
                    ' writes a space as '_'. The charset recorded here is the one used when the
                    ' whole buffer is finally decoded.
                    curCharset = rCharset
                Else
                    'バファクリア、sbQuoted→sbResult
                    Dim stOut As String = ""
                    ' A B word ends a run of Q words, so the buffer is flushed before the B word
                    ' is decoded, which keeps the text in order.
                    If sbQuoted.ToString <> "" Then
                        stOut = sbQuoted.ToString

                        '末尾イコールが必要であれば追記
                        If stOut.Length Mod 2 > 0 AndAlso stOut.EndsWith("=") = False Then
                            stOut = stOut + "="
                        End If
                        If stOut.Length Mod 2 > 0 AndAlso stOut.EndsWith("=") Then
                            stOut = stOut.Substring(0, stOut.Length - 1)
                        End If
                        sbResult.Append(Converter(stOut, "quoted-printable", curCharset))

                        sbQuoted.Clear()
                        curCharset = ""
                    End If
                    ' The B word's own text goes through the same parity step; a standard base64
                    ' word has a length that is a multiple of four and passes unchanged.
                    stOut = MIMEm.Groups("encodedtext").Value.ToString
                    '末尾イコールが必要であれば追記
                    If stOut.Length Mod 2 > 0 AndAlso stOut.EndsWith("=") = False Then
                        stOut = stOut + "="
                    End If
                    If stOut.Length Mod 2 > 0 AndAlso stOut.EndsWith("=") Then
                        stOut = stOut.Substring(0, stOut.Length - 1)
                    End If

                    ' Whitespace-only preascii, such as the space placed between two words, is
                    ' dropped; other preascii such as 'Re: ' is kept whole, trailing space
                    ' included.
                    sbResult.Append(If(Trim(MIMEm.Groups("preascii").Value) = "", "", MIMEm.Groups("preascii").Value) + Converter(stOut, rMIME, rCharset))
                End If
            End If

            ' The text after the matched word becomes the input of the next pass; a failed match
            ' gives an empty postascii, which ends the loop.
            strPara = MIMEm.Groups("postascii").Value
        End While
        '続きのデコード区切りが無い場合
        If sbQuoted.ToString <> "" Then
            'QPのバッファクリア、sbQuoted→sbResult
            Dim stOut As String = ""
            ' Q text still in the buffer when the input runs out is flushed here, with the same
            ' parity step as above.
            stOut = sbQuoted.ToString
            '末尾イコールが必要であれば追記
            If stOut.Length Mod 2 > 0 AndAlso stOut.EndsWith("=") = False Then
                stOut = stOut + "="
            End If
            If stOut.Length Mod 2 > 0 AndAlso stOut.EndsWith("=") Then
                stOut = stOut.Substring(0, stOut.Length - 1)
            End If
            sbResult.Append(Converter(stOut, "quoted-printable", curCharset))
        End If
        sbQuoted = Nothing
        Return sbResult.ToString
    End Function
    ''' <summary>
    ''' Same contract as Decode, but each encoded word is decoded on its own, preascii is kept even
    ''' when it is only whitespace, and an empty encoded word does not count as one.
    ''' </summary>
    Public Function Decode2(ByVal strEncodedPara As String, ByVal pMIME As String, ByVal pCharset As String) As String
        '2022.2.4発送メールの文字化け対策
        'MIMEデコード関数
        '宛先、CC、Bcc、件名、差出人感嘆符などメールアドレス以外の文字列で使用
        Dim strPara As String = strEncodedPara
        Dim sbResult As New StringBuilder
        Dim msg As String = ""
        ' Each pass appends preascii and one decoded word, then continues with postascii; unlike
        ' Decode, nothing is carried from one pass to the next.
        While strPara <> ""
            Dim MIMEreg As New Regex("^(?<preascii>.*?)(?:=\?(?<charset>.+?)\?(?<encoding>.+?)\?(?<encodedtext>.+?)\?=)+(?<postascii>.*?)$")
            Dim MIMEm As Match
            MIMEm = MIMEreg.Match(strPara)

            ' The condition is True whenever the match failed, since a failed match leaves all
            ' groups empty.
            If (MIMEm.Groups("charset").Value <> "" AndAlso MIMEm.Groups("encoding").Value <> "") = False OrElse MIMEm.Groups("encodedtext").Value = "" Then
                '単一デコード区切りが取得できない場合

                If Trim(strPara) <> "" And MIMEm.Groups("encodedtext").Value = "" Then
                    'デコード区切り文字列を見つけられなかった場合
                    Dim enc As String, charset As String
                    enc = ""
                    charset = ""

                    ' With no match the groups are empty, so pCharset or DEFAULTCHARSET decides
                    ' the charset, and pMIME or DEFAULTMIME decides the encoding.
                    If pCharset <> "" Then
                        charset = pCharset 'MIME独自引数のchasetが設定されていれば優先
                    Else
                        If MIMEm.Groups("charset").Value <> "" Then
                            charset = MIMEm.Groups("charset").Value
                        Else
                            charset = DEFAULTCHARSET
                        End If
                    End If

                    If pMIME <> "" Then
                        'デコードMIMEの指定があればそれを優先する
                        enc = pMIME
                    Else
                        If MIMEm.Groups("encoding").Value <> "" Then
                            enc = MIMEm.Groups("encoding").Value
                        Else  '区切りがない場合
                            enc = DEFAULTMIME  'デフォルトならquoted-printable
                        End If
                    End If
                    ' With pMIME set, the leftover text goes through Converter whatever bytes it
                    ' holds. Without pMIME, only text containing ESC is re-read in charset, and
                    ' anything else is appended unchanged.
                    If pMIME <> "" Then
                        '区切りなし pMIMEがencode指定 control・7bit以外文字ありの判別いらない
                        sbResult.Append(msg + Converter(strPara, enc, charset))
                    Else  '個別デコードではcontrol、7bit以外の文字がある場合にデコードを行う　pMIMEあればdisableになる
                        ' 制御文字や7ビット以外の文字があるかどうかのフラグ
                        Dim bytFlg As Boolean = False
                        ' バイト配列にAscIIでエンコードする
                        Dim abytResult As Byte() = System.Text.Encoding.GetEncoding("ascii").GetBytes(strPara)
                        ' 各文字をチェックする
                        Dim fch As Byte
                        For i As Integer = 0 To abytResult.Length - 1
                            fch = abytResult(i)
                            If fch <> 27 AndAlso fch < &H80 Then
                                'ESC以外の7ビット文字だったら処理をスキップして次へ
                            Else
                                ' 制御文字や非ASCII文字があった場合
                                bytFlg = True
                                sbResult.Append(msg + System.Text.Encoding.GetEncoding(charset).GetString(abytResult))
                                Exit For
                            End If
                        Next
                        'デコード処理後制御文字や7ビット文字のみ　→そのままメソッドに渡された文字列をそのままそっくり返す
                        If Not bytFlg Then sbResult.Append(msg + strPara)

                    End If
                Else
                    ' A remainder that is only whitespace is appended unchanged.
                    sbResult.Append(msg + strPara)

                End If
            Else
                'デコード区切りを特定できる場合処理一括
                Dim rMIME As String = ""
                Dim rCharset As String = ""
                ' An encoding letter other than B or Q leaves rMIME empty, and Converter then
                ' returns the word's text unchanged.
                If pCharset = "" Then
                    rCharset = MIMEm.Groups("charset").Value.ToString
                Else
                    rCharset = pCharset
                End If
                If pMIME = "" Then
                    If MIMEm.Groups("encoding").Value.ToLower = "b" Then
                        rMIME = "base64"
                    ElseIf MIMEm.Groups("encoding").Value.ToLower = "q" Then
                        rMIME = "quoted-printable"
                    Else
                    End If
                Else
                    rMIME = pMIME
                End If

                ' This is the same parity step as in Decode: an odd length either loses a final
                ' '=' or gains one.
                Dim stOut As String = MIMEm.Groups("encodedtext").Value.ToString
                '末尾イコールが必要であれば追記
                If stOut.Length Mod 2 > 0 AndAlso stOut.EndsWith("=") = False Then
                    stOut = stOut + "="
                End If
                If stOut.Length Mod 2 > 0 AndAlso stOut.EndsWith("=") Then
                    stOut = stOut.Substring(0, stOut.Length - 1)
                End If
                sbResult.Append(MIMEm.Groups("preascii").Value + Converter(stOut, rMIME, rCharset))

            End If

            ' postascii, which is empty after a failed match, feeds the next pass and ends the
            ' loop once it is empty.
            strPara = MIMEm.Groups("postascii").Value

        End While
        Return sbResult.ToString
    End Function
    ''' <summary>
    ''' Turns one encoded run into text. 'base64' decodes the characters to bytes and reads them in
    ''' strCharset. 'quoted-printable' removes soft line breaks, protects '+' as '=2b', turns every
    ''' '=' into '%', drops one trailing '%' and URL-decodes in strCharset, so '=41=42' becomes
    ''' 'AB'. Any other strMIME returns the input unchanged. A conversion error shows a message box
    ''' and returns an empty string.
    ''' </summary>
    Private Function Converter(ByVal strEncoded As String, ByVal strMIME As String, ByVal strCharset As String) As String
        Dim strReturn As String = ""

        If strMIME.ToLower = "base64" Then
            Dim bytResult() As Byte
            Dim cEncoded() As Char = strEncoded.ToCharArray
            Try
                'FromBase64はBase64スキームにエンコードされた文字列を8ビット符号形式の配列に変換します。すべての文字をデコードしなければなりません。
                'フォーマットされていない文字が含まれていると例外発生 "+","="が末尾以外にあるとダメ
                bytResult = Convert.FromBase64CharArray(cEncoded, 0, cEncoded.Length)
            Catch ex As Exception
                ' Text that is not valid base64 is kept as its own ASCII bytes, so it comes back
                ' close to how it was written.
                bytResult = Encoding.ASCII.GetBytes(strEncoded)
            End Try
            Try
                strReturn = System.Text.Encoding.GetEncoding(strCharset).GetString(bytResult)
            Catch ex As Exception
                MsgBox("文字の変換に失敗しました。" & strCharset & vbCrLf & ex.Message)
            End Try
        ElseIf strMIME.ToLower = "quoted-printable" Then
            Dim strWork As String = strEncoded
            Dim intStart As Integer = 0
            Dim intPos As Integer = 0
            Dim strParts As String = ""
            Try
                'System.Web.HttpUtilityからのデコードに必要な2文字区切りのための下処理
                strWork = strWork.Replace("=" & vbCrLf, "")
                ' The lone CR and LF forms are removed after the CRLF form, so that '=' CRLF
                ' leaves no stray LF behind.
                strWork = strWork.Replace("=" & vbCr, "")
                strWork = strWork.Replace("=" & vbLf, "")
                ' '+' is rewritten before the '=' to '%' step, so it ends up as '%2b' and
                ' UrlDecode returns '+' instead of a space.
                strWork = strWork.Replace("+", "=2b")
                strParts = strWork.Replace("=", "%")
                ' A final '=' turns into a lone '%', which is removed here.
                If strParts.EndsWith("%") Then strParts = strParts.Substring(0, strParts.Length - 1)
                strReturn = System.Web.HttpUtility.UrlDecode(strParts, System.Text.Encoding.GetEncoding(strCharset))

            Catch ex As Exception
                MsgBox("文字の変換に失敗しました。(quoted-printable)" & vbCrLf & ex.Message)
            End Try

        Else
            strReturn = strEncoded
        End If

        Return strReturn

    End Function


    ''' <summary>
    ''' Decodes a quoted-printable body into text. With HTML set, it first undoes doubled dots at
    ''' line starts, then removes soft line breaks. Text containing '=1B' is rebuilt by string
    ''' replacement and read as bytes in strCharset. Other text has its '=XX' escapes turned into
    ''' '%XX' by decodeX2 and is URL-decoded in strCharset, after which character 6 is removed.
    ''' </summary>
    Public Function DecodeQuotedPrintable(ByVal strEncoded As String, ByVal strCharset As String) As String
        'サーバーでデコード済みデータをデコード

        Dim strReturn As String = ""
        Dim strWork As String = strEncoded

        'html書き込み場合のドットエスケープ文字列を先に判別排除
        If HTML Then
            ' The soft-break forms are handled first, so '=' CRLF '..' keeps its '=' and loses one
            ' dot; if the hard-break replacements below ran first, it would become '==' CRLF '.'.
            strWork = strWork.Replace("=" & vbCrLf & "..", "=" & vbCrLf & ".")
            strWork = strWork.Replace("=" & vbCr & "..", "=" & vbCr & ".")
            strWork = strWork.Replace("=" & vbLf & "..", "=" & vbLf & ".")
            ' A hard break followed by '..' becomes a soft break followed by one dot, so the
            ' removal step below joins the two lines.
            strWork = strWork.Replace(vbCrLf & "..", "=" & vbCrLf & ".")
            strWork = strWork.Replace(vbLf & "..", "=" & vbLf & ".")
            strWork = strWork.Replace(vbCr & "..", "=" & vbCr & ".")
        End If


        ' Soft line breaks are removed here, the CRLF form first, for the same reason as in
        ' Converter.
        strWork = strWork.Replace("=" & vbCrLf, "")
        strWork = strWork.Replace("=" & vbCr, "")
        strWork = strWork.Replace("=" & vbLf, "")

        ' An escaped ESC marks 7-bit text such as ISO-2022-JP. This branch builds the characters
        ' by plain replacement and reads them as bytes, without URL decoding.
        If strWork.IndexOf("=1B") > -1 Then
            Dim strWork2 As String = strWork.Replace("=1B", Chr(27))
            ' Dropping '3D' leaves a bare '=' where '=3D' stood; any '=.' left over is turned back
            ' into '.' after decoding.
            strWork2 = strWork2.Replace("3D", "")
            strWork2 = strWork2.Replace("=20", " ")
            strWork2 = strWork2.Replace("=0D", Chr(13))
            strWork2 = strWork2.Replace("=0A", Chr(10))
            strWork2 = strWork2.Replace("=09", Chr(9))
            strWork2 = strWork2.Replace("=5F", "_")
            ' '=..' and then '..' collapse to a single dot.
            strWork2 = strWork2.Replace("=..", ".")
            strWork2 = strWork2.Replace("..", ".")
            ' Each character becomes one ASCII byte, with non-ASCII characters becoming '?'. The
            ' bytes are then read in strCharset, so ESC sequences switch the character set.
            Dim bytResult() As Byte = Encoding.GetEncoding("ascii").GetBytes(strWork2)
            strReturn = System.Text.Encoding.GetEncoding(strCharset).GetString(bytResult)
            strReturn = strReturn.Replace("=.", ".")
        Else
            ' '+' becomes '=2b' here and '%2b' in decodeX2, so URL decoding keeps it as '+'.
            strWork = strWork.Replace("+", "=2b")
            strWork = strWork.Replace("=1B", Chr(27))
            ' Doubled dots, and a dot after '=', collapse to one dot before decoding.
            strWork = strWork.Replace("..", ".")
            strWork = strWork.Replace("=.", ".")
            ' This one three-byte escape sequence is replaced by literal text before decodeX2 can
            ' turn it into bytes.
            strWork = strWork.Replace("=E2=80=99", "&nbsp;'")

            ' Only an '=' followed by two hex digits becomes '%'; any other '=' is left for
            ' UrlDecode to pass through.
            strWork = decodeX2(strWork)
            ' Mono's UrlDecode hands back a text that holds no "%" or "+" undecoded, so the raw ESC
            ' of ISO-2022-JP (as Mono's SmtpClient writes it in quoted-printable) goes as "%1B".
            strWork = strWork.Replace(Chr(27), "%1B")
            ' UrlDecode gathers consecutive %XX bytes and reads them in strCharset, so a multibyte
            ' character written as several escapes comes out as one character.
            strReturn = System.Web.HttpUtility.UrlDecode(strWork, System.Text.Encoding.GetEncoding(strCharset))
            strReturn = strReturn.Replace(Chr(6), "")
        End If

        Return strReturn
    End Function

    ''' <summary>
    ''' Replaces, in place, each '=' that is followed by two hex digits with '%', leaving the digits
    ''' and all other characters as they are: '=41=ZZ' becomes '%41=ZZ'. The parse into decoded
    ''' serves only as the hex test. Each '=' needs two characters after it, because c(i + 1) and
    ''' c(i + 2) are read outside the Try.
    ''' </summary>
    Private Function decodeX2(ByVal strQ As String) As String
        Dim c() As Char = strQ.ToCharArray
        Dim s As String = ""
        Dim decoded As Byte
        Dim strResult As String = ""
        For i As Integer = 0 To c.Length - 1
            If c(i) = "=" Then
                s = c(i + 1) & c(i + 2)
                Try
                    decoded = Convert.ToInt32(s, 16)
                    c(i) = "%"
                Catch ex As Exception

                End Try
            End If
        Next
        strResult = New String(c)
        c = Nothing
        Return strResult
    End Function


    ''' <summary>
    ''' Removes soft line breaks, then takes one of two paths. Text that begins with '=1B' has its
    ''' escapes replaced by plain characters and is read as ASCII bytes in ISO-2022-JP, whatever
    ''' strCharset says. Other text has '+' protected as '=2b', '=1B' turned into ESC and each hex
    ''' '=XX' rewritten as '%XX', and is then URL-decoded in strCharset: 'a=41b' becomes 'a%41b' and
    ''' then 'aAb'.
    ''' </summary>
    Public Function DecodeQuotedPrintable2(ByVal strEncoded As String, ByVal strCharset As String) As String
        Dim strReturn As String = ""
        Dim strWork As String = strEncoded
        Dim intStart As Integer = 0
        Dim intPos As Integer = 0
        Dim strParts As String = ""
        Dim decoded As Byte
        Dim sb As New StringBuilder
        strWork = strWork.Replace("=" & vbCrLf, "")
        strWork = strWork.Replace("=" & vbCr, "")
        strWork = strWork.Replace("=" & vbLf, "")
        If strWork.StartsWith("=1B") Then
            Dim strWorkx As String = strWork.Replace("=1B", Chr(27))
            strWorkx = strWorkx.Replace("3D", "")
            strWorkx = strWorkx.Replace("=20", " ")
            strWorkx = strWorkx.Replace("=0D", Chr(13))
            strWorkx = strWorkx.Replace("=0A", Chr(10))

            While intStart <= strWorkx.Length - 1
                intPos = strWorkx.IndexOf("=", intStart)
                If intPos >= 0 Then
                    If intPos + 3 <= strWorkx.Length Then
                        Try
                            strParts = strWorkx.Substring(intPos + 1, 2)
                            decoded = Convert.ToInt32(strParts, 16)
                            sb.Clear()
                            sb.Append(strWorkx.Substring(0, intPos))
                            sb.Append(strWorkx.Substring(intPos, 3))
                            sb.Append(strWorkx.Substring(intPos + 3))
                            strWorkx = sb.ToString
                        Catch ex As Exception

                        End Try
                    End If
                    intStart = intPos + 1
                Else
                    Exit While
                End If
            End While
            Dim bytResult() As Byte = Encoding.GetEncoding("ascii").GetBytes(strWorkx)
            strReturn = System.Text.Encoding.GetEncoding("iso-2022-jp").GetString(bytResult)
        Else
            strWork = strWork.Replace("+", "=2b")
            strWork = strWork.Replace("=1B", Chr(27))
            While intStart <= strWork.Length - 1
                intPos = strWork.IndexOf("=", intStart)
                If intPos >= 0 Then
                    ' Only an '=' with two characters after it is tested. Convert.ToInt32 throws
                    ' on a non-hex pair, and the Catch leaves that pair as it is.
                    If intPos + 3 <= strWork.Length Then
                        Try
                            strParts = strWork.Substring(intPos + 1, 2)
                            decoded = Convert.ToInt32(strParts, 16)
                            strWork = strWork.Substring(0, intPos) & "%" & strParts & strWork.Substring(intPos + 3)
                        Catch ex As Exception

                        End Try
                    End If
                    ' The rewrite keeps the length, so searching from one past the '=' position
                    ' resumes just after the new '%'.
                    intStart = intPos + 1
                Else
                    Exit While
                End If
            End While
            strReturn = System.Web.HttpUtility.UrlDecode(strWork, System.Text.Encoding.GetEncoding(strCharset))
        End If

        Return strReturn
    End Function

    ''' <summary>
    ''' Rewrites the folder's index.txt found under ROOTPATH plus the node's FullPath. Every
    ''' comma-separated line whose column 4 names one of the files in strFiles gets column intColNum
    ''' set to strValue; other lines are kept. The node turns red when any line, after the update,
    ''' has '0' in column 9, and black otherwise. The file is read fully before it is reopened for
    ''' writing, and empty lines are dropped. Returns False for an empty account, a node path
    ''' without '\' after its first character, or any error.
    ''' </summary>
    Public Function OverwriteIndex(ByVal nod As TreeNode, ByVal strFiles As String, ByVal intColNum As Integer, ByVal strValue As String, ByVal strAccount As String) As Boolean
        If strAccount = "" Then Return False

        ' IndexOf starting at position 1 needs a separator after the first character, so a
        ' top-level node such as 'Account' returns False while 'Account\Inbox' goes on.
        If nod.FullPath = "" OrElse nod.FullPath.IndexOf("\"c, 1) = -1 Then Return False
        Dim Files() As String = strFiles.Split(",") 'strFilesはカンマ区切り列挙文字列
        Dim strBuf As String
        Dim alBuf As New ArrayList
        Dim objStreamReader As StreamReader
        Dim objStreamWriter As StreamWriter
        Dim arrBuf() As String
        Dim sb As New StringBuilder
        Dim isRed As Boolean = False
        Try
            'すべての行を配列に
            objStreamReader = New StreamReader(ROOTPATH & nod.FullPath & "\index.txt", System.Text.Encoding.GetEncoding("UTF-8"))
            Do While objStreamReader.Peek() >= 0
                '読み込み
                strBuf = objStreamReader.ReadLine()
                '置換判定
                If strBuf <> "" Then
                    ' Each non-empty line needs at least ten fields. A shorter line throws at
                    ' arrBuf(4) or arrBuf(9), and the method ends in the message box without
                    ' rewriting the file.
                    arrBuf = strBuf.Split(",")
                    '置換不能エラー回避 置換するべきIndex行が別アカウントによりすでに削除されているかチェック
                    If Array.IndexOf(Files, arrBuf(4)) > -1 Then
                        arrBuf(intColNum) = strValue
                        ' The fields are joined again with commas, so a strValue that contains a
                        ' comma adds an extra field to the line.
                        For i As Integer = 0 To arrBuf.Count - 1
                            If i = arrBuf.Count - 1 Then
                                sb.Append(arrBuf(i))
                            Else
                                sb.Append(arrBuf(i) & ",")
                            End If
                        Next
                        strBuf = sb.ToString
                        sb.Clear()
                    End If
                    ' The check reads the updated fields, so setting column 9 to '0' in this call
                    ' turns the node red at once.
                    If arrBuf(9) = "0" Then isRed = True
                End If
                alBuf.Add(strBuf)
            Loop
            objStreamReader.Close()
            objStreamReader = Nothing

            If isRed Then
                nod.ForeColor = Color.Red
            Else
                nod.ForeColor = Color.Black
            End If
            'すべての行を上書き
            For Each str As String In alBuf
                If str <> "" Then sb.Append(str & vbCrLf)
            Next
            ' False opens the file for overwrite, and UTF-8 matches the encoding used for reading;
            ' the writer is created only after the reader is closed.
            objStreamWriter = New StreamWriter(ROOTPATH & nod.FullPath & "\index.txt", False, System.Text.Encoding.GetEncoding("UTF-8"))
            objStreamWriter.Write(sb.ToString)
            objStreamWriter.Close()
            objStreamWriter = Nothing
        Catch ex As Exception
            MsgBox("インデックスファイル(index.txt)の更新に失敗しました。" & vbCrLf & ex.Message)
            sb = Nothing
            Return False
        End Try
        Return True

    End Function

    ''' <summary>
    ''' Returns everything before the first blank line (CRLF CRLF) with folded lines joined, so
    ''' 'Subject: a' CRLF ' b' becomes 'Subject: a b'. Singleline lets '.' cross line breaks, and
    ''' the lazy header group stops at the first blank line. Text with no CRLF CRLF pair, including
    ''' mail stored with LF-only line ends, returns an empty string.
    ''' </summary>
    Public Function GetHeaderOnly(ByVal strAllMail As String) As String
        Dim strHeaderOnly As String = ""

        Dim mh As Match = Regex.Match(strAllMail, "^(?<header>.*?)\r\n\r\n(?<body>.*)$", RegexOptions.Singleline)
        strHeaderOnly = mh.Groups("header").Value
        Dim strHeaderOnly2 As String = Regex.Replace(strHeaderOnly, "\r\n\s+", " ") 'ヘッダー改行タブ対策


        Return strHeaderOnly2
    End Function

    ''' <summary>
    ''' Returns everything after the first CRLF CRLF, line breaks included; with no such pair the
    ''' match fails and the result is empty.
    ''' </summary>
    Public Function GetBodyOnly(ByVal strAllMail As String) As String
        Dim strBodyOnly As String = ""

        Dim mh As Match = Regex.Match(strAllMail, "^(?<header>.*?)\r\n\r\n(?<body>.*)$", RegexOptions.Singleline)
        strBodyOnly = mh.Groups("body").Value

        Return strBodyOnly
    End Function

    ''' <summary>
    ''' Cuts a list label such as 'mail001(B)' back to 'mail001' by dropping the text from the last
    ''' '(' on. The cut happens only when the name ends with 'B)', checked case-sensitively because
    ''' String.EndsWith is not affected by Option Compare Text. 'mail001(2)', 'x(B).txt' and names
    ''' without '(' come back unchanged.
    ''' </summary>
    Public Function GetFileNameOnly(ByVal strOldName As String) As String
        '2022.1.19辞書でのファイル判別のためTreeview振り分け時ファイル名(xxxxnnn(B).txtのファイル名からxxxxnnn)を返す 
        Dim intStart As Integer = -1
        Dim intEnd As Integer = -1
        Dim strRet As String
        intStart = strOldName.LastIndexOf("(")
        If intStart = -1 Then Return strOldName
        'ファイル名末尾が ～(2)(B).txt だった場合 のように(B)を含まない非本文添付ファイルを同一メールファイル内から判別する


        If strOldName.EndsWith("B)") Then
            'attachmentsブックの先頭項目のらその添付ファイルのメールソース
            '先頭以外の項目なら同一メール添付ファイル
            '--->添付ファイル(2)*.txtのケース
            strRet = strOldName.Substring(0, intStart)

        Else
            strRet = strOldName
        End If

        Return strRet
    End Function

    ''' <summary>
    ''' With two or more items selected, returns True as soon as a selected item shares its
    ''' GetFileNameOnly name with any other item in the list, selected or not. The count includes
    ''' the item itself, so c &gt; 1 means a second item was found. With zero or one item selected
    ''' it returns False without checking.
    ''' </summary>
    Public Function AttachSameNameCheck(ByRef lvwAttachR As ListView) As Boolean
        Dim i As Integer
        If lvwAttachR.SelectedItems.Count > 1 Then
            For Each lvwItem As ListViewItem In lvwAttachR.SelectedItems
                Dim c As Integer = 0
                For i = 0 To lvwAttachR.Items.Count - 1
                    Dim strAC As String = GetFileNameOnly(lvwAttachR.Items.Item(i).Text)
                    Dim strLI As String = GetFileNameOnly(lvwItem.Text)
                    If strAC = strLI Then c += 1
                Next
                If c > 1 Then Return True
            Next
        End If
        Return False
    End Function
    ''' <summary>
    ''' Decodes uuencoded lines into one character per byte. For each line longer than two
    ''' characters, the first character (the length count) is dropped. Every other character gives
    ''' six bits, its code minus 32, or zero for a backtick, and the bits are cut into bytes.
    ''' '#0V%T' gives 010000 110110 000101 110100, read as 67, 97, 116, which is 'Cat'. The length
    ''' count is not used to trim padding bytes.
    ''' </summary>
    Public Function DecodeUUEncode(ByVal strEncodedText As String) As String
        Dim iNum As Integer
        Dim sbTemp As New StringBuilder
        Dim sbResult As New StringBuilder
        Dim BinStr As String, BinStrDat As String
        Dim sr As New StringReader(strEncodedText)
        While sr.Peek > -1
            sbTemp.Clear()
            Dim strTemp As String = sr.ReadLine
            ' Lines of two characters or fewer, such as the lone '`' that closes uuencoded data,
            ' are skipped.
            If strTemp <> "" AndAlso strTemp.Length > 2 Then
                strTemp = strTemp.Substring(1, strTemp.Length - 1)
                For Each ch As String In strTemp
                    '1文字を-32して2進数化
                    If ch = "`" Then
                        BinStr = "000000"
                    Else
                        iNum = Asc(ch) - 32
                        BinStr = Convert.ToString(iNum, 2).PadLeft(6, "0")
                    End If
                    sbTemp.Append(BinStr)
                Next
                BinStrDat = sbTemp.ToString

                '8文字ずつ切り出して文字変換
                For i As Integer = 0 To BinStrDat.Length - 1 Step 8
                    '残り全体を取得したい場合
                    '前方一致のためndexOutOfRange例外は文字列末尾より前でも起きる
                    If i > BinStrDat.Length - 8 Then Exit For

                    ' A final group of fewer than eight bits never reaches this cut, because the
                    ' check before it ends the loop.
                    BinStr = BinStrDat.Substring(i, 8)
                    Try
                        ' ChrW maps each byte value from 0 to 255 to the character with the same
                        ' code, so the result is a byte string rather than text in any charset.
                        sbResult.Append(ChrW(Convert.ToInt32(BinStr, 2)))
                    Catch ex As Exception

                    End Try
                Next
            End If
        End While
        sr = Nothing
        Return sbResult.ToString
    End Function
    ''' <summary>
    ''' Decodes uu characters four at a time into three characters with arithmetic instead of bit
    ''' strings, after trimming and removing LF characters. A backtick (code 96) is treated as a
    ''' space (code 32), so it stands for zero. Counting starts at the first character, and no
    ''' length character is skipped. '0V%T' gives 16*4 + 54\16 = 67, 6*16 + 5\4 = 97 and 1*64 + 52 =
    ''' 116, which is 'Cat'.
    ''' </summary>
    Private Function DecodeUUEncode2(ByVal strEncodedText As String) As String
        '始点1
        strEncodedText = Trim(strEncodedText).Replace(vbLf, "")
        Dim s As String = ""
        Dim srcLen As Long = strEncodedText.Length ' 離散値対応   
        Dim i As Long
        Dim x As Double, y As Double
        For i = 1 To srcLen Step 4 ' 離散値対応   
            ' A Substring past the end throws, and the empty Catch keeps x and y from the previous
            ' read, so a short final group still yields three characters.
            Try
                x = Asc(strEncodedText.Substring(i - 1, 1))
                y = Asc(strEncodedText.Substring(i, 1))
            Catch ex As Exception
            End Try
            If x = 96 Then
                x = 32
            End If
            If y = 96 Then
                y = 32
            End If
            s = s & Chr(CInt((x - 32) * 4 + Convert.ToInt16((y - 32) \ 16)))
            Try
                x = Asc(strEncodedText.Substring(i, 1))
                y = Asc(strEncodedText.Substring(i + 1, 1))
            Catch ex As Exception
            End Try
            If x = 96 Then
                x = 32
            End If
            If y = 96 Then
                y = 32
            End If
            ' x Mod 16 on the raw code equals (x - 32) Mod 16 because 32 is a multiple of 16; the
            ' same holds for Mod 4 below.
            s = s & Chr((x Mod 16) * 16 + (y - 32) \ 4)
            Try
                x = Asc(strEncodedText.Substring(i + 1, 1))
                y = Asc(strEncodedText.Substring(i + 2, 1))
            Catch ex As Exception
            End Try
            If x = 96 Then
                x = 32
            End If
            If y = 96 Then
                y = 32
            End If
            s = s & Chr((x Mod 4) * 64 + (y - 32))
        Next
        Return s
    End Function

    ''' <summary>
    ''' Writes attachment bytes from alAttachmentsB to disk and returns the path built for
    ''' strAttachName, or an empty string after an error. Without strFixedPath, the file goes into a
    ''' temp-folder subfolder named after the mail file without '.txt', or after a random number
    ''' from 0 to 9998, and the subfolder is created if missing. intIndex plus intSameIndex selects
    ''' one item; a sum of -1 writes every item instead.
    ''' </summary>
    Public Function OpenAttachList(ByVal alAttachments As ArrayList, ByVal alAttachmentsB As ArrayList, ByVal strAttachName As String, ByVal strFixedPath As String, Optional ByVal strMailFileName As String = "", Optional ByVal intIndex As Integer = -1, Optional ByVal intSameIndex As Integer = 0) As String
        '添付ﾘｽﾄを戻したｵﾌﾞｼﾞｪｸﾄのインデックスは一つとは限らない。単一を受け取るなら0を渡す
        Dim strResult As String = ""
        Dim strTempPath As String = ""
        Dim strFilePath As String = ""
        Dim strName As String = ""

        ' The list label is reduced with GetFileNameOnly and any directory part is removed, so
        ' 'report(B)' is saved as 'report'.
        strName = System.IO.Path.GetFileName(GetFileNameOnly(strAttachName))
        Try
            Dim Fs As Stream
            Dim fwriter As BinaryWriter
            If strFixedPath = "" Then
                strTempPath = System.IO.Path.GetTempPath() + "PuffMailer\"
                If strMailFileName <> "" Then
                    strTempPath = strTempPath + strMailFileName.Replace(".txt", "") & "\"    'temp.htmlの場合だけは変更する
                Else
                    Dim wrk As New Random
                    strTempPath = strTempPath + wrk.Next(9999).ToString & "\"
                End If
                If System.IO.Directory.Exists(strTempPath) Then
                Else
                    Try
                        System.IO.Directory.CreateDirectory(strTempPath)
                    Catch ex As Exception
                        MsgBox(ex.Message)
                    End Try
                End If
                strFilePath = strTempPath & strName
            Else
                strFilePath = strFixedPath
            End If
            ' strFilePathの条件チェック
            intIndex += intSameIndex
            '多重首尾混合MIMEの場合添付リスト１項目をテンプレートとして同一ファイル複数のMIMEが複数含まれる可能性がある
            If intIndex = -1 Then
                '多重首尾混合MIME→Unionテンポラリ消し
                If strFixedPath = "" Then System.IO.File.Delete(strTempPath & "temp.html")
                ' temp.html was deleted just above, so the first temp.html item is written without
                ' a question and each later one asks: Yes keeps the file already written, No
                ' overwrites it. Each item is written under its own file name from alAttachments,
                ' paired with the bytes at the same index of alAttachmentsB.
                For i As Integer = 0 To alAttachments.Count - 1
                    If strFixedPath = "" Then
                        Dim strEntryName As String = System.IO.Path.GetFileName(alAttachments(i).ToString)
                        If strEntryName = "temp.html" And System.IO.File.Exists(strTempPath & strEntryName) Then
                            If MessageBox.Show("temp.htmlが複数あります。一つ目を表示しますか?" & vbCrLf & "(文字化けする場合は「エンコードを指定して開く」を選択してください。)", "HTML表示の確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                                Continue For
                            Else
                                Fs = System.IO.File.Open(strTempPath & strEntryName, System.IO.FileMode.Create)
                            End If
                        Else
                            '単体添付の場合
                            Fs = System.IO.File.Open(strTempPath & strEntryName, System.IO.FileMode.Create)
                        End If
                    Else
                        ' With a fixed path, every item reopens that one file with
                        ' FileMode.Create, so the file ends up holding the last item.
                        Fs = System.IO.File.Open(strFixedPath, System.IO.FileMode.Create)
                    End If

                    ' Closing the BinaryWriter also closes the FileStream under it.
                    fwriter = New BinaryWriter(Fs)
                    fwriter.Write(alAttachmentsB(i))
                    fwriter.Close()
                    fwriter.Dispose()
                Next
            Else
                If strFixedPath = "" Then
                    Fs = System.IO.File.Open(strFilePath, System.IO.FileMode.Create)
                Else
                    Fs = System.IO.File.Open(strFixedPath, System.IO.FileMode.Create)
                End If
                fwriter = New BinaryWriter(Fs)
                ' The element at the summed index is written; an index outside alAttachmentsB
                ' throws and ends in the message box with an empty result.
                fwriter.Write(alAttachmentsB(intIndex))
                fwriter.Close()
                fwriter.Dispose()
            End If
            ' Both cases return strFilePath: either the fixed path, or the temp folder plus the
            ' name derived from strAttachName.
            strResult = strFilePath
        Catch ex As Exception
            MsgBox("添付ファイルを保存中にエラーが発生しました" & vbCrLf & ex.Message)
            strResult = ""
        End Try
        Return strResult
    End Function

    ''' <summary>
    ''' Saves each selected attachment to a path the user picks. It refuses when several selected
    ''' items share a name. Otherwise it works out which same-named attachment the first selected
    ''' item is, reads the whole mail file in DEFAULTRECEIVECODE into a MailOpen, then, for each
    ''' selected item, shows the save dialog and has DecodeMail3.OpenAttach write the part. Cancel
    ''' skips only that item. At least one item must be selected, since SelectedItems.Item(0) is
    ''' read without a check.
    ''' </summary>
    Public Sub SaveAttach(ByRef lvwAttachR As ListView, ByVal strFilePath As String, ByRef SaveFileDialogAttach As SaveFileDialog)
        'Preview 2ndとして動作するのでGC.collect必須
        'リアルタイム解析方式のため添付ファイルリストの指定indexは多重首尾混合MIMEの場合indexが何通りかあることがある
        If AttachSameNameCheck(lvwAttachR) Then
            MsgBox("同じ名前の添付ファイルが複数あるときは、一つずつしか保存することができません。")
            Exit Sub
        End If
        'strFilePath・開く対象メールファイルパスの前提で処理を行う
        '開こうとしているメールファイル先頭から指定ファイル以降までの同一ファイル名さっちを取得し、添付ファイル先頭から何番目の同一FN添付を展開するかを知る
        Dim s As Integer = 0
        ' s counts the earlier list items whose name matches the first selected item. With the
        ' labels 'a(B)', 'b(B)', 'a(B)' and the third one selected, s is 1, meaning the second 'a'
        ' attachment.
        For i As Integer = 0 To lvwAttachR.SelectedItems.Item(0).Index - 1
            If GetFileNameOnly(lvwAttachR.Items.Item(i).Text) = GetFileNameOnly(lvwAttachR.SelectedItems.Item(0).Text) Then
                s += 1
            End If
        Next

        '開く添付メールファイルを読み込み
        'クラスfm3.OpenAttach　は複数のメインのMIMゾンが混合する多重首尾混合で別のKSの同一添付名リストをインデックスで参照するために元データの添付ファイルMIMEリストをインスタンスに与えておく必要があり、通常はそれが最初のivParts
        '通常の多重首尾混合劇は一つのインスタンスの参照インデックスを変えて行えばいいのだが、多重首尾混合+同一添付混合はそれぞれの参照indexに対応した、複数パートの先頭パートMIMEを同所インスタンスに与えないと本文抽出に失敗する。
        Dim strMailText As String = ""
        Dim fm2 As MailOpen
        Try
            Dim objStreamReader As StreamReader
            objStreamReader = New StreamReader(strFilePath, System.Text.Encoding.GetEncoding(DEFAULTRECEIVECODE))
            ' ReadToEnd consumes the whole stream, so this loop body runs once for a non-empty
            ' file, and an empty file leaves strMailText empty.
            Do While objStreamReader.Peek() >= 0
                strMailText = objStreamReader.ReadToEnd()
            Loop
            fm2 = New MailOpen(strMailText, "", "")
            objStreamReader.Close()
            objStreamReader = Nothing
        Catch ex As Exception
            MsgBox("メールファイル読み込み中にエラーが発生しました。" & vbCrLf & ex.Message)
            Exit Sub
        End Try

        '開く添付ファイル名取得
        Dim attFile As String = ""

        For Each lvwItem As ListViewItem In lvwAttachR.SelectedItems

            '開く添付メールファイルの添付ファイルから選択されたリスト項目が何番目のMIMЕないし何項目目のMIMEか(該当部分のNo.)
            attFile = GetFileNameOnly(lvwItem.Text)  'GetFileNameOnlyはxxx(n).txtまたはattachments()の文字列引数でattachmentsリスト表示変形文字列など括弧や拡張子が不足するとアルトゴリズムにより文字列末尾が失われる
            SaveFileDialogAttach.FileName = attFile
            Dim ret As DialogResult = SaveFileDialogAttach.ShowDialog()

            If ret = DialogResult.Cancel Then
            Else
                Try
                    ' The full list label, the path chosen in the dialog and the occurrence count
                    ' s are all handed to OpenAttach.
                    Dim fm3 As New DecodeMail3(fm2, attFile, "", "", "", "")
                    '↓の.OpenAttach　は複数のメインのMIMゾンが混合する多重首尾混合で別のKSの同一添付名リストをインデックスで参照するために元データの添付ファイルMIMEリストをインスタンスに与えておく必要があり、通常はそれが最初のivParts
                    fm3.OpenAttach(lvwItem.Text, SaveFileDialogAttach.FileName, "", 0, s)
                    fm2.Dispose()
                    fm3.Dispose()
                    GC.Collect()
                Catch ex As Exception
                    MsgBox("添付ファイルを保存中にエラーが発生しました。" & vbCrLf & ex.Message)
                End Try
            End If
        Next



    End Sub

    ''' <summary>index.txt の列 (ファイル名)</summary>
    Public Enum MAILINDEXTITLES
        ''' <summary>
        ''' Matches arrBuf(4), the column OverwriteIndex compares with strFiles.
        ''' </summary>
        fn = 4
    End Enum

    ''' <summary>OverwriteIndex に渡す index.txt の列 (既読フラグ)</summary>
    Public Enum CGFPLACE
        ''' <summary>
        ''' OverwriteIndex reads this column: '0' in any line turns the folder node red.
        ''' </summary>
        NEW_MESSAGES = 9
    End Enum

    ''' <summary>RECEIVINGSTATUS の値: 0 待機, 1 受信中, 2 エラー停止</summary>
    Public Enum RECEIVING_STATUS
        Ready = 0
    End Enum

    ''' <summary>ShowMail3 の種類: 1 返信, 2 転送</summary>
    Public Enum ShowMailType
        Reply = 1
        Forward = 2
    End Enum


    ''' <summary>
    ''' Page units for printing text. One unit stays 1/100 inch (0.72 point), as Display means on a
    ''' printer. Mono's printer Graphics (a 72-dpi PostScript page) places and sizes text without the
    ''' Display scaling but clips it to the scaled box, so lines that MeasureString counted were lost
    ''' at each page end; in points the two agree. Mono keeps one Graphics for all pages, so the
    ''' matrix is set, not multiplied.
    ''' </summary>
    Public Sub SetPrintPoints(ByVal g As Graphics)
        g.PageUnit = GraphicsUnit.Point
        ' Scaling by 0.72 in point units puts a coordinate of 850 at 612 points, which is 8.5
        ' inches, the same distance as 850 hundredths of an inch.
        g.Transform = New System.Drawing.Drawing2D.Matrix(0.72F, 0, 0, 0.72F, 0, 0)
    End Sub

    ''' <summary>
    ''' Raises every control of parent, last first, so the window stacking under Mono (X11) is the
    ''' order of Controls again, as Windows keeps it.
    ''' </summary>
    Public Sub RestackInControlsOrder(ByVal parent As Control)
        ' Controls is copied to an array because each BringToFront reorders the collection during
        ' the loop. BringToFront moves a control to index 0, so raising them from last to first
        ' puts the first control on top and leaves the collection in its original order.
        For Each c As Control In parent.Controls.Cast(Of Control).Reverse().ToArray()
            c.BringToFront()
        Next
    End Sub
End Module
