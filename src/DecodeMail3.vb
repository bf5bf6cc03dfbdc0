' Collects the attachments of a parsed mail and decodes MIME encoded-word header text. DecodeMail3
' reads a MailOpen: a single-part body is either a begin/end block or a text/html body, and a
' multipart body is split on its boundary, with nested multiparts handled by a recursive
' DecodeMail3 whose results are merged. Each kept part adds a name and a byte array to two
' parallel lists, which OpenAttach hands on together. DecodeMultiLine2 walks header text one
' =?charset?enc?text?= word at a time and joins consecutive Q words before decoding them. Option
' Compare Text makes every = and Select Case string test in this file case-insensitive.
Option Compare Text

Imports System.Text
Imports System.Text.RegularExpressions
''' <summary>
''' Fills alAttachments and alAttachmentsB in its constructor; after that the instance only hands
''' out what it collected.
''' </summary>
Public Class DecodeMail3
    Implements IDisposable

    ''' <summary>
    ''' Parallel lists: entry i of alAttachments is the file name for the byte array at entry i of
    ''' alAttachmentsB. Every add below adds one entry to each, or adds to neither.
    ''' </summary>
    Private alAttachments As New ArrayList
    Private alAttachmentsB As New ArrayList
    ''' <summary>
    ''' Starts as Nothing, which VB's = treats as equal to "". Because of this the "take only if
    ''' empty" tests below work before any HTML part is seen.
    ''' </summary>
    Private PvHTMLCharset As String
    Private Mail1 As MailOpen '最も外側のMailOpen
    Private PvCount As Integer = 0
    ''' <summary>
    ''' Counts parts that have neither name nor filename. It belongs to this instance, so a nested
    ''' DecodeMail3 starts its own count again at 0.
    ''' </summary>
    Private NoNameAttachCount As Integer = 0

    ''' <summary>
    ''' Holds no resources; the calls made in this file release nothing.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub

    ''' <summary>
    ''' strOpenAttachFiles is a comma-separated list of names to keep, where "" keeps every part.
    ''' CodeA and MIMEA, when set, override the charset and transfer encoding of every part. CodeB
    ''' and MIMEB are passed to MailOpen when a part is parsed.
    ''' </summary>
    Public Sub New(ByVal mo As MailOpen, Optional ByVal strOpenAttachFiles As String = "", Optional ByVal CodeB As String = "", Optional ByVal CodeA As String = "", Optional ByVal MIMEB As String = "", Optional ByVal MIMEA As String = "")

        Mail1 = mo

        Dim header As String = mo.header
        Dim body As String = mo.body
        Dim contenttype As String = Trim(mo.contenttype).ToLower
        Dim charset As String = mo.charset.ToLower
        Dim boundary As String = mo.boundary
        Dim encode As String = mo.encoding.ToLower
        Dim mimetype As String = ""
        Dim AttachList() As String = strOpenAttachFiles.Split(",")

        ' With no boundary the mail is single-part. Only two kinds are kept: a begin/end block, or
        ' a text/html body. Any other single-part body adds nothing.
        If boundary = "" Then
            'バイナリファイルでない場合
            If Trim(body.ToLower).StartsWith("begin ") = True AndAlso Trim(body).Length >= 9 AndAlso Trim(body.ToLower.Substring(body.Length - 9, 9)).IndexOf("end") > -1 Then
                ' Singleline lets . cross line breaks. The lazy num and filename groups each stop
                ' at the next whitespace, and the greedy content runs up to the last "end". For
                ' "begin 644 a.txt\r\nDATA\r\nend", num is "644", filename is "a.txt" and content
                ' is the text in between.
                Dim mt0 As Match = Regex.Match(body, "^.*begin\s(?<num>.*?)\s(?<filename>.*?)\s(?<content>.*)end.*$", RegexOptions.Singleline)

                ' Quotes are removed, and commas become "_" so the name can still be matched
                ' against the comma-split list. Spaces also become "_".
                Dim strFileName As String = Decode(mt0.Groups("filename").Value, charset, encode)
                strFileName = strFileName.Replace("""", "")
                strFileName = strFileName.Replace(",", "_")
                strFileName = strFileName.Replace(" ", "_")

                Try
                    ' Keeps only the last path segment. If the name has characters GetFileName
                    ' rejects, the exception is swallowed and the cleaned name is kept as it is.
                    strFileName = IO.Path.GetFileName(strFileName)
                Catch ex As Exception
                End Try

                ' Array.IndexOf compares strings with Equals, so the filter is case-sensitive even
                ' under Option Compare Text. Or evaluates both sides, which does no harm here.
                If strOpenAttachFiles = "" Or Array.IndexOf(AttachList, strFileName) > -1 Then

                    'デコード開始
                    Dim dc() As Byte
                    Dim CodeStr0 As String
                    ' In the uuencoded path the part's own charset is ignored: only CodeA or
                    ' iso-8859-1 is used. iso-8859-1 turns each decoded character (0 to 255) back
                    ' into the same byte.
                    If CodeA <> "" Then
                        CodeStr0 = CodeA
                    Else
                        CodeStr0 = "iso-8859-1"
                    End If

                    Dim MIMEStr0 As String
                    ' Without a MIMEA override the block is taken as uuencoded, which falls
                    ' through to the final Else below.
                    If MIMEA <> "" Then
                        MIMEStr0 = MIMEA
                    Else
                        MIMEStr0 = "uuencoded"
                    End If

                    Dim MIMEStr As String

                    If MIMEStr0 = "base64" Then

                        Try
                            ' Base64 is tried in three steps. First the whole text is decoded.
                            ' Then CRLFs are removed and the text is cut to a multiple of 4
                            ' characters: 10 characters give mex 2, so only the first 8 are
                            ' decoded. Last, the raw characters are kept as bytes in CodeStr0.
                            dc = System.Convert.FromBase64String(DecodeUUEncode(Trim(mt0.Groups("content").Value)))
                        Catch ex As Exception
                            Try
                                Dim strx As String = DecodeUUEncode(Trim(mt0.Groups("content").Value)).Replace(vbCrLf, "")
                                Dim mex As Integer = strx.Length Mod 4
                                dc = System.Convert.FromBase64String(strx.Substring(0, strx.Length - mex))
                            Catch ex2 As Exception
                                dc = Encoding.GetEncoding(CodeStr0).GetBytes(DecodeUUEncode(Trim(mt0.Groups("content").Value)))
                            End Try
                        End Try

                    ElseIf MIMEStr0 = "quoted-printable" Then

                        Try
                            dc = Encoding.GetEncoding(CodeStr0).GetBytes(DecodeQuotedPrintable(DecodeUUEncode(Trim(mt0.Groups("content").Value)), CodeStr0))
                        Catch ex As Exception
                            ' Returns from the constructor with neither list changed, so the
                            ' parallel lists stay aligned.
                            MsgBox("添付ファイルのデコード(quoted-printable)に失敗しました。" & ex.Message)
                            Return
                        End Try

                    Else

                        ' The decoded text goes back to bytes through CodeStr0. With the default
                        ' iso-8859-1, each character from 0 to 255 becomes one byte.
                        dc = Encoding.GetEncoding(CodeStr0).GetBytes(DecodeUUEncode(Trim(mt0.Groups("content").Value)))

                    End If

                    MIMEStr = ""

                    alAttachmentsB.Add(dc)
                    alAttachments.Add(strFileName)
                End If

            Else
                ' A single-part text/html body is stored under the fixed name "temp.html".
                If mo.contenttype.ToLower = "text/html" Then
                    If strOpenAttachFiles = "" Or Array.IndexOf(AttachList, "temp.html") > -1 Then

                        Dim dc() As Byte

                        ' With no override and no encoding or charset on the part, the body is
                        ' stored as ASCII bytes. Any character above 127 becomes "?", and
                        ' PvHTMLCharset stays unset.
                        If CodeA = "" And MIMEA = "" And mo.encoding = "" And mo.charset = "" Then
                            dc = Encoding.ASCII.GetBytes(mo.body)
                            alAttachmentsB.Add(dc)
                        Else

                            ' デコード開始

                            Dim CodeStr0 As String
                            ' Charset priority is CodeA, then the part's own charset, then
                            ' DEFAULTCHARSET. The choice is recorded as the HTML charset.
                            If CodeA <> "" Then
                                CodeStr0 = CodeA
                            Else
                                If mo.charset <> "" Then
                                    CodeStr0 = mo.charset
                                Else
                                    CodeStr0 = DEFAULTCHARSET
                                End If
                            End If
                            PvHTMLCharset = CodeStr0

                            Dim MIMEStr0 As String
                            If MIMEA <> "" Then
                                MIMEStr0 = MIMEA
                            Else
                                If mo.encoding <> "" Then
                                    MIMEStr0 = mo.encoding
                                Else
                                    MIMEStr0 = DEFAULTMIME
                                End If
                            End If

                            ' Case Else first tries base64 with the same two steps as the base64
                            ' case. If both fail, it falls back to quoted-printable decoding in
                            ' CodeStr0.
                            Select Case MIMEStr0
                                Case "base64"
                                    Try
                                        dc = System.Convert.FromBase64String(mo.body)
                                    Catch ex As Exception
                                        Try
                                            Dim strx As String = mo.body.Replace(vbCrLf, "")
                                            Dim mex As Integer = strx.Length Mod 4
                                            dc = System.Convert.FromBase64String(strx.Substring(0, strx.Length - mex))
                                        Catch ex2 As Exception
                                            dc = Encoding.ASCII.GetBytes(mo.body)
                                        End Try
                                    End Try
                                    alAttachmentsB.Add(dc)
                                Case "quoted-printable"
                                    ' This call is not wrapped in Try. A decoding failure here
                                    ' leaves the constructor as an exception, and nothing is added
                                    ' to either list.
                                    dc = Encoding.GetEncoding(CodeStr0).GetBytes(DecodeQuotedPrintable(mo.body, CodeStr0))
                                    alAttachmentsB.Add(dc)
                                Case Else
                                    'Base64でエンコードする必要ないものは強制的にBase64
                                    Try
                                        dc = System.Convert.FromBase64String(mo.body)
                                    Catch ex As Exception
                                        Try
                                            Dim strx As String = mo.body.Replace(vbCrLf, "")
                                            Dim mex As Integer = strx.Length Mod 4
                                            dc = System.Convert.FromBase64String(strx.Substring(0, strx.Length - mex))
                                        Catch ex2 As Exception
                                            dc = Encoding.GetEncoding(CodeStr0).GetBytes(DecodeQuotedPrintable(mo.body, CodeStr0))
                                        End Try
                                    End Try
                                    alAttachmentsB.Add(dc)
                            End Select
                            dc = Nothing
                        End If

                        ' The name is added only after the bytes, which were added on every branch
                        ' above.
                        alAttachments.Add("temp.html")

                    End If
                End If
            End If
        Else
            'バイナリ型メールの場合
            Try
                Dim strTest As String = ""
                boundary = mo.boundary
                ' mimetype holds the text not yet split. Each pass of the loop removes the part
                ' before the next delimiter.
                mimetype = body

                ' Appending a closing delimiter when it is missing gives the last part a delimiter
                ' to end at.
                If mimetype.IndexOf("--" & boundary & "--") = -1 Then
                    mimetype = mimetype & "--" & boundary & "--"
                End If

                Dim newmail As MailOpen = Nothing
                Dim body1 As String = ""
                Dim nobodyendname As String = ""

                ' The loop ends when no delimiter is left. The remainder is then set to "", so any
                ' text after the closing delimiter is never parsed.
                Do Until mimetype = ""
                    body1 = ""
                    nobodyendname = ""

                    '次のパートの切り取り
                    Dim intBoundaryStartPosition As Integer = mimetype.IndexOf("--" + boundary)
                    If intBoundaryStartPosition > -1 Then
                        body1 = mimetype.Substring(0, intBoundaryStartPosition)
                        ' body1 is the text before "--"+boundary, and nobodyendname is everything
                        ' after it. With boundary "B" and "pre\r\n--B\r\nH\r\n\r\nX\r\n--B--", the
                        ' first pass gives "pre\r\n", the second gives the part
                        ' "\r\nH\r\n\r\nX\r\n", and the third pass, on "--", finds no delimiter
                        ' and ends.
                        nobodyendname = mimetype.Substring(intBoundaryStartPosition + boundary.Length + 2, mimetype.Length - body1.Length - boundary.Length - 2)
                    End If

                    ' Blank segments, such as an empty preamble, are skipped. Text before the
                    ' first delimiter that is not blank is parsed like any other part.
                    If Trim(body1) <> "" Then
                        newmail = New MailOpen(body1, MIMEB, CodeB)
                        If newmail.body <> "" Then

                            ' A part with its own boundary is itself multipart. It is decoded by a
                            ' child DecodeMail3 with the same arguments, and the child's two lists
                            ' are added in the same order, so the pairs stay aligned.
                            If newmail.boundary <> "" Then
                                ''再起関数
                                Dim dm2 As New DecodeMail3(newmail, strOpenAttachFiles, CodeB, CodeA, MIMEB, MIMEA)
                                alAttachments.AddRange(dm2.alAttachments)
                                alAttachmentsB.AddRange(dm2.alAttachmentsB)
                                ' The first HTML charset found, here or in an earlier part, is
                                ' kept.
                                If PvHTMLCharset = "" Then
                                    PvHTMLCharset = dm2.HTML_Charset
                                End If
                                dm2.Dispose()
                                dm2 = Nothing
                            Else

                                'body1を本文として処理

                                If newmail.disposition.ToLower = "attachment" OrElse newmail.contenttype.ToLower = "text/html" OrElse (newmail.contenttype.ToLower <> "text/plain" And newmail.contenttype <> "" And (newmail.name <> "" Or newmail.filename <> "")) Then

                                    Dim strAttName As String
                                    ' name is used before filename.
                                    If newmail.name = "" Then
                                        strAttName = newmail.filename
                                    Else
                                        strAttName = newmail.name
                                    End If

                                    ' The counter moves before the filter check. For the same
                                    ' mail, the generated names are therefore the same whether or
                                    ' not strOpenAttachFiles is given, so a name from a full pass
                                    ' can be asked for in a later pass.
                                    If newmail.name = "" And newmail.filename = "" Then
                                        strAttName = "tempfilename" & NoNameAttachCount.ToString & ".txt"
                                        NoNameAttachCount += 1
                                    End If

                                    ' Every HTML part is named "temp.html", even when it has a
                                    ' name of its own, so several HTML parts share this name.
                                    If newmail.contenttype.ToLower = "text/html" Then
                                        strAttName = "temp.html"
                                    End If

                                    strAttName = strAttName.Replace(" ", "_").Replace(",", "_")

                                    Try
                                        strAttName = IO.Path.GetFileName(strAttName)
                                    Catch ex As Exception
                                    End Try

                                    ' Same case-sensitive filter as in the single-part path.
                                    If strOpenAttachFiles = "" Or Array.IndexOf(AttachList, strAttName) > -1 Then
                                        Dim dc() As Byte

                                        ' The same decoding as the single-part HTML branch above,
                                        ' applied to this part.
                                        If CodeA = "" And MIMEA = "" And newmail.encoding = "" And newmail.charset = "" Then
                                            dc = Encoding.ASCII.GetBytes(newmail.body)
                                            alAttachmentsB.Add(dc)
                                        Else

                                            ' デコード開始

                                            Dim CodeStr0 As String
                                            If CodeA <> "" Then
                                                CodeStr0 = CodeA
                                            Else
                                                If newmail.charset <> "" Then
                                                    CodeStr0 = newmail.charset
                                                Else
                                                    CodeStr0 = DEFAULTCHARSET
                                                End If
                                            End If
                                            ' Only an HTML part sets the HTML charset, and only if
                                            ' none is set yet.
                                            If newmail.contenttype.ToLower = "text/html" Then
                                                If PvHTMLCharset = "" Then
                                                    PvHTMLCharset = CodeStr0
                                                End If
                                            End If

                                            Dim MIMEStr0 As String
                                            If MIMEA <> "" Then
                                                MIMEStr0 = MIMEA
                                            Else
                                                If newmail.encoding <> "" Then
                                                    MIMEStr0 = newmail.encoding
                                                Else
                                                    MIMEStr0 = DEFAULTMIME
                                                End If
                                            End If

                                            Select Case MIMEStr0
                                                Case "base64"
                                                    Try
                                                        dc = System.Convert.FromBase64String(newmail.body)
                                                    Catch ex As Exception
                                                        Try
                                                            Dim strx As String = newmail.body.Replace(vbCrLf, "")
                                                            Dim mex As Integer = strx.Length Mod 4
                                                            dc = System.Convert.FromBase64String(strx.Substring(0, strx.Length - mex))
                                                        Catch ex2 As Exception
                                                            dc = Encoding.ASCII.GetBytes(newmail.body)
                                                        End Try
                                                    End Try
                                                    alAttachmentsB.Add(dc)
                                                Case "quoted-printable"
                                                    dc = Encoding.GetEncoding(CodeStr0).GetBytes(DecodeQuotedPrintable(newmail.body, CodeStr0))
                                                    alAttachmentsB.Add(dc)
                                                Case Else
                                                    'Base64でエンコードする必要ないものは強制的にBase64
                                                    Try
                                                        dc = System.Convert.FromBase64String(newmail.body)
                                                    Catch ex As Exception
                                                        Try
                                                            Dim strx As String = newmail.body.Replace(vbCrLf, "")
                                                            Dim mex As Integer = strx.Length Mod 4
                                                            dc = System.Convert.FromBase64String(strx.Substring(0, strx.Length - mex))
                                                        Catch ex2 As Exception
                                                            dc = Encoding.GetEncoding(CodeStr0).GetBytes(DecodeQuotedPrintable(newmail.body, CodeStr0))
                                                        End Try
                                                    End Try

                                                    alAttachmentsB.Add(dc)
                                            End Select

                                            dc = Nothing
                                        End If

                                        alAttachments.Add(strAttName)
                                    End If
                                End If

                            End If

                        End If

                        mimetype = nobodyendname
                        newmail.Dispose()
                        newmail = Nothing
                        ' Each part's MailOpen is disposed before the next part is parsed.
                        GC.Collect()
                    Else
                        ' A blank segment still moves the loop on to the remainder.
                        mimetype = nobodyendname
                    End If
                Loop

            Catch ex As Exception
                ' Any exception during the split stops the remaining parts. What was already
                ' collected stays in both lists.
                MsgBox("メールのデコードに失敗しました" & vbCrLf & ex.Message)
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Hands both parallel lists to Module1.OpenAttachList together with the caller's selectors, so
    ''' that code can pair a name with its bytes by position.
    ''' </summary>
    Public Function OpenAttach(ByVal strAttachName As String, ByVal strFixedPath As String, Optional ByVal strMailFileName As String = "", Optional ByVal intIndex As Integer = -1, Optional ByVal intSameIndex As Integer = 0) As String
        Return Module1.OpenAttachList(alAttachments, alAttachmentsB, strAttachName, strFixedPath, strMailFileName, intIndex, intSameIndex)
    End Function

    ''' <summary>
    ''' Returns the list itself, not a copy. Adding or removing entries through it changes this
    ''' instance and puts it out of line with the byte list.
    ''' </summary>
    Public ReadOnly Property Attachments() As ArrayList
        Get
            Return alAttachments
        End Get
    End Property

    ''' <summary>
    ''' Nothing or "" when no HTML part was decoded through a charset, for example when an HTML body
    ''' took the raw ASCII path.
    ''' </summary>
    Public ReadOnly Property HTML_Charset() As String
        Get
            Return PvHTMLCharset
        End Get
    End Property

End Class


''' <summary>
''' Decodes text that may hold RFC 2047 encoded words. The result is in DecodedText, and Charset and
''' MIME keep the values used for the last piece handled.
''' </summary>
Public Class DecodeMultiLine2
    Implements IDisposable

    Private PvCharset As String = ""
    Private PvMIME As String = ""
    Private PvDecoded As String = ""

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub

    ''' <summary>
    ''' A non-empty pCharset or pMIME overrides the charset or encoding named in every word.
    ''' </summary>
    Public Sub New(ByVal strEncodedPara As String, ByVal pMIME As String, ByVal pCharset As String)

        Dim strEncodedPara_ As String = strEncodedPara ' 変換対象の文字列"

        ' .NET keeps only the last capture of a repeated group, so two words written back to back
        ' would be matched as one repetition and the first would be lost. With a space between
        ' them, each pass matches a single word.
        strEncodedPara_ = strEncodedPara.Replace("?==?", "?= =?")

        Dim sbDecoded As New System.Text.StringBuilder  '変換結果文字列
        ' Holds the text of consecutive Q words until a piece of another kind arrives, so a
        ' character whose bytes are split across two words is decoded as one run.
        Dim sbBuff As New System.Text.StringBuilder     '中間データ(quuted-printableのデータ)
        Dim sbBase64 As New System.Text.StringBuilder   '中間データ(Base64されたデータ)
        ' The charset of the last word added to sbBuff; the whole buffer is decoded with it.
        Dim strbkCharset As String = ""                 'quuoted-printableで利用されていたcharset(データのcharsetのわり込み用に利用)
        Dim strDecode64 As String                       '中間データ(Base64は文字数が4の倍数でないとデコードできない)

        ' Each pass takes the text before one encoded word, plus the word itself, and carries
        ' postascii into the next pass.
        Do Until strEncodedPara_ = ""
            '正規表現にマッチした文字列の切り分け
            Dim regEncodedPara As Regex = New Regex("^(?<preascii>.*?)(?:=\?(?<charset>.+?)\?(?<encoding>.+?)\?(?<encodedtext>.+?)\?=)+(?<postascii>.*?)$")
            Dim regMatch As Match = regEncodedPara.Match(strEncodedPara_)
            ' A successful match makes charset, encoding and encodedtext all non-empty because of
            ' .+?, so this branch means no encoded word is left.
            If regMatch.Groups("charset").Value = "" OrElse regMatch.Groups("encoding").Value = "" OrElse regMatch.Groups("encodedtext").Value = "" Then
                ' Buffered Q words are decoded before the plain text so the output keeps its
                ' order.
                If sbBuff.ToString <> "" Then
                    Dim strQP As String = ""

                    strQP = sbBuff.ToString

                    ' Odd-length text ending in "=" loses that "=": length 3 "ab=" becomes "ab".
                    ' Other text is left alone. The same rule is applied
                    ' at each flush below.

                    If strQP.Length Mod 2 > 0 AndAlso strQP.EndsWith("=") = True Then
                        strQP = strQP.Substring(0, strQP.Length - 1)
                    End If

                    sbDecoded.Append(Converter(strQP, "quoted-printable", strbkCharset))
                End If
                sbBuff.Clear()

                ' Non-blank plain text takes its charset and encoding from the overrides or the
                ' defaults. A blank remainder is appended unchanged.
                If Trim(strEncodedPara_) <> "" And regMatch.Groups("encodedtext").Value = "" Then
                    If pCharset <> "" Then
                        PvCharset = pCharset    '無条件にCharsetの指定があればそれを優先
                    Else
                        If regMatch.Groups("charset").Value <> "" Then
                            PvCharset = regMatch.Groups("charset").Value    'データをエンコードしてCharsetがない場合
                        Else
                            PvCharset = DEFAULTCHARSET            'データをエンコードしておらず、Charsetの指定もない場合
                        End If
                    End If

                    '実際に利用されているMIMEを取得
                    If pMIME <> "" Then
                        PvMIME = pMIME  '無条件にMIMEの指定があればそれを優先
                    Else
                        If regMatch.Groups("encoding").Value <> "" Then
                            If regMatch.Groups("encoding").Value.ToLower = "b" Then
                                PvMIME = "base64"
                            ElseIf regMatch.Groups("encoding").Value.ToLower = "q" Then
                                PvMIME = "quoted-printable"
                            Else
                                PvMIME = DEFAULTMIME
                            End If
                        Else
                            PvMIME = DEFAULTMIME
                        End If
                    End If

                    ' This happens only when pMIME or DEFAULTMIME is quoted-printable. The plain
                    ' text is then joined to the buffer and decoded at the next flush.
                    If PvMIME = "quoted-printable" Then
                        sbBuff.Append(strEncodedPara_)
                        strbkCharset = PvCharset
                    Else
                        '変換の実施
                        If pMIME <> "" Then
                            sbDecoded.Append(Converter(strEncodedPara_, PvMIME, PvCharset))
                        Else
                            'テキストに7bitcode(ascii)以外の文字があるか確認
                            Dim blnNoAscii As Boolean = False
                            Dim bytVal As Byte
                            ' Text that contains ESC (0x1B), as raw ISO-2022-JP text does, is
                            ' turned back into bytes and read again in PvCharset. Other text is
                            ' appended unchanged.
                            For Each bytVal In System.Text.Encoding.GetEncoding("ascii").GetBytes(strEncodedPara_)

                                ' デコードすべき行であるのに、最初から7bitコードに変換されている可能性あり
                                ' ascii(0~127)以外の文字が存在するか、または、ESC($Bを含む場合は、変換しない
                                If bytVal = &H1B OrElse bytVal >= &H80 Then
                                    blnNoAscii = True
                                    sbDecoded.Append(System.Text.Encoding.GetEncoding(PvCharset).GetString(System.Text.Encoding.GetEncoding("ascii").GetBytes(strEncodedPara_)))
                                    Exit For
                                End If
                            Next
                            If blnNoAscii = False Then
                                sbDecoded.Append(strEncodedPara_)
                            End If
                        End If
                    End If

                Else
                    sbDecoded.Append(strEncodedPara_)    '空の場合(ありえないけど・・・)
                End If

            Else
                'エンコードされている場合、charset/mime/decodetextを置き換えてデコード
                PvCharset = ""
                PvMIME = ""

                'Charsetの置き換えと判定
                If pCharset <> "" Then
                    PvCharset = pCharset    '無条件にCharsetの指定があればそれを優先
                Else
                    PvCharset = regMatch.Groups("charset").Value.ToString   'データをエンコードしてCharsetがない場合
                End If

                '実際に利用されているMIMEを取得
                If pMIME <> "" Then
                    PvMIME = pMIME  '無条件にMIMEの指定があればそれを優先
                Else
                    If regMatch.Groups("encoding").Value.ToLower = "b" Then
                        PvMIME = "base64"
                    ElseIf regMatch.Groups("encoding").Value.ToLower = "q" Then
                        PvMIME = "quoted-printable"
                    Else
                        PvMIME = DEFAULTMIME
                    End If
                End If

                ' Q words are buffered rather than decoded. Text before the word that is not blank
                ' ends the run: the buffer is flushed and the text appended, which keeps the
                ' output in order.
                If PvMIME = "quoted-printable" Then
                    If Trim(regMatch.Groups("preascii").Value) <> "" Then
                        If sbBuff.ToString <> "" Then
                            sbDecoded.Append(Converter(sbBuff.ToString, "quoted-printable", strbkCharset))
                            sbBuff.Clear()
                        End If
                        sbDecoded.Append(regMatch.Groups("preascii").Value)
                    End If
                    ' In Q words "_" stands for a space, so it is replaced before the text is
                    ' decoded.
                    sbBuff.Append(regMatch.Groups("encodedtext").Value.ToString.Replace("_", " "))
                    strbkCharset = PvCharset
                Else
                    Dim strDecodeText As String = ""

                    ' A B word ends any Q run, so the buffered Q text is decoded first.
                    If sbBuff.ToString <> "" Then
                        strDecodeText = sbBuff.ToString

                        If strDecodeText.Length Mod 2 > 0 AndAlso strDecodeText.EndsWith("=") = True Then
                            strDecodeText = strDecodeText.Substring(0, strDecodeText.Length - 1)
                        End If

                        sbDecoded.Append(Converter(strDecodeText, "quoted-printable", strbkCharset))
                        sbBuff.Clear()
                        strbkCharset = ""
                    End If

                    ' These two steps give every word an even length. An odd length without a
                    ' trailing "=" gains one ("abcde" becomes "abcde="), and an odd length ending
                    ' in "=" loses it ("abcd=" becomes "abcd"). Text that still cannot be decoded
                    ' as base64 is kept as ASCII by Converter.
                    strDecodeText = regMatch.Groups("encodedtext").Value.ToString

                    If strDecodeText.Length Mod 2 > 0 AndAlso strDecodeText.EndsWith("=") = False Then
                        strDecodeText = strDecodeText & "="
                    End If

                    If strDecodeText.Length Mod 2 > 0 AndAlso strDecodeText.EndsWith("=") = True Then
                        strDecodeText = strDecodeText.Substring(0, strDecodeText.Length - 1)
                    End If

                    ' preascii made only of whitespace is dropped, so whitespace between two encoded
                    ' words, including the space inserted above, does not appear in the result.
                    sbDecoded.Append(If(Trim(regMatch.Groups("preascii").Value) = "", "", regMatch.Groups("preascii").Value) & Converter(strDecodeText, PvMIME, PvCharset))

                End If
            End If

            ' After a failed match postascii is "", so the loop ends after its plain-text pass.
            strEncodedPara_ = regMatch.Groups("postascii").Value
        Loop

        ' Decodes any Q run left at the end, using the same rule for a trailing "=".
        If sbBuff.ToString <> "" Then
            Dim strQP As String = ""

            strQP = sbBuff.ToString

            If strQP.Length Mod 2 > 0 AndAlso strQP.EndsWith("=") = True Then
                strQP = strQP.Substring(0, strQP.Length - 1)
            End If

            sbDecoded.Append(Converter(strQP, "quoted-printable", strbkCharset))

        End If
        sbBuff = Nothing

        strDecode64 = sbBase64.ToString

        If strDecode64.Length Mod 2 > 0 AndAlso strDecode64.EndsWith("=") = True Then
            strDecode64 = strDecode64.Substring(0, strDecode64.Length - 1)
        End If

        sbDecoded.Append(Converter(strDecode64, "Base64", "UTF-8"))

        ' Charset and MIME keep whatever the last piece set.
        PvDecoded = sbDecoded.ToString

    End Sub

    'MIMEより戻す
    Private Function Converter(ByVal strEncoded As String, ByVal strMIME As String, ByVal strCharset As String) As String

        Dim result As String = ""

        Select Case strMIME.ToLower
            Case "base64"
                'MIMEがBase64の場合
                Dim cTemp() As Char = strEncoded.ToCharArray()
                Dim bytData() As Byte  'base64配列
                Try
                    ' If the text is not valid base64, its ASCII bytes are decoded in its place.
                    bytData = System.Convert.FromBase64CharArray(cTemp, 0, cTemp.Length)
                Catch ex As Exception
                    bytData = System.Text.Encoding.ASCII.GetBytes(strEncoded)
                End Try

                ' Encoding.GetEncoding throws for an unknown charset name. The exception is not
                ' caught here, so it reaches the constructor's caller.
                result = System.Text.Encoding.GetEncoding(strCharset).GetString(bytData)

            Case "quoted-printable"
                'MIMEがquoted-printableの場合
                Dim strQP As String = strEncoded
                Dim qc1 As Integer = 0
                Dim qc2 As Integer = 0
                Dim strKey As String = ""
                Try
                    ' "=" followed by CRLF is removed before "=" with a lone CR or LF. This order
                    ' keeps a soft break written as CRLF from leaving a stray LF behind.
                    strQP = strQP.Replace("=" + vbCrLf, "")
                    strQP = strQP.Replace("=" + vbCr, "")
                    strQP = strQP.Replace("=" + vbLf, "")

                    strQP = strQP.Replace("+", "=2b")   'System.Web.HttpUtility.UrlDecode 処理ではスペースはそのまま表示されるため
                    ' Turning each "=" into "%" makes "=XX" read as a URL escape. For example,
                    ' "a+b=41" becomes "a=2bb=41", then "a%2bb%41", and UrlDecode gives "a+bA".
                    strKey = strQP.Replace("=", "%")
                    result = System.Web.HttpUtility.UrlDecode(strKey, System.Text.Encoding.GetEncoding(strCharset))
                Catch ex As Exception
                    ' On failure a message is shown and "" is returned.
                    MsgBox("文字の変換に失敗しました。(quoted-printable)" + vbCrLf + ex.Message)
                End Try

            Case Else
                ' This covers DEFAULTMIME or an override that is neither base64 nor
                ' quoted-printable.
                result = strEncoded
        End Select

        Converter = result
    End Function

    ''' <summary>
    ''' Charset used for the last piece decoded.
    ''' </summary>
    Public ReadOnly Property Charset() As String
        Get
            Return PvCharset
        End Get
    End Property

    ''' <summary>
    ''' Encoding used for the last piece decoded.
    ''' </summary>
    Public ReadOnly Property MIME() As String
        Get
            Return PvMIME
        End Get
    End Property

    ''' <summary>
    ''' The whole input decoded, with the plain text kept in its original order.
    ''' </summary>
    Public ReadOnly Property DecodedText() As String
        Get
            Return PvDecoded
        End Get
    End Property

End Class
