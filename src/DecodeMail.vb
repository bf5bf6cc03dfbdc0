' Decodes one parsed mail message (a MailOpen) into a plain-text body and a set of attachments,
' and recurses into nested multipart bodies. The constructor does all the work. A body without a
' boundary is handled as either a uuencoded file or a single text or HTML part. A multipart body
' is split on its boundary, and each part becomes a new MailOpen that is decoded recursively,
' stored as an attachment, or appended to the text. Attachment results collect in three ArrayLists
' (names, names with a size label, raw bytes), which nested instances hand to their parent through
' the read-only properties. Option Compare Text makes every = and Select Case string test here
' case-insensitive, but the Array.IndexOf lookups against the requested-file list still match
' exactly.
Option Compare Text

Imports System.Text
Imports System.Text.RegularExpressions

Public Class DecodeMail
    Implements IDisposable
    ''' <summary>
    ''' Decoded plain-text body; it stays "" if decoding fails or the message has no text part.
    ''' </summary>
    Private strMailBody As String = ""
    ''' <summary>
    ''' Only ever set from the MailBodyHTML values of nested instances; an HTML part itself is
    ''' stored as the "temp.html" attachment instead.
    ''' </summary>
    Private strMailBodyHTML As String = ""
    ''' <summary>
    ''' Attachment file names. In the multipart branch a name is added even when its bytes are not
    ''' decoded, so with a non-empty strOpenAttachFiles this list can be longer than
    ''' PvalAttachmentsB and PvalAttachmentsJ.
    ''' </summary>
    Private PvalAttachments As New ArrayList()
    ''' <summary>
    ''' Display names, each with a size label such as "report.pdf(2.5KB)", added only for parts
    ''' whose bytes were decoded.
    ''' </summary>
    Private PvalAttachmentsJ As New ArrayList()
    ''' <summary>
    ''' Byte arrays of decoded attachments. OpenAttach passes this list to OpenAttachList together
    ''' with PvalAttachments.
    ''' </summary>
    Private PvalAttachmentsB As New ArrayList()
    ''' <summary>
    ''' Space-separated Content-ID values, one per attachment part plus those gathered from nested
    ''' instances; starts as Nothing, which VB concatenation treats as "".
    ''' </summary>
    Private PvstrContentIDs As String
    ''' <summary>
    ''' Charset of the first HTML part found. While it is Nothing, the tests against "" are true, so
    ''' later parts can still set it.
    ''' </summary>
    Private PvHTMLCharset As String
    ''' <summary>
    ''' The MailOpen passed to the constructor.
    ''' </summary>
    Private Mail1 As MailOpen
    ''' <summary>
    ''' Counter behind the "tempfilenameN.txt" names given to unnamed attachments. Each nested
    ''' DecodeMail starts its own count at 0, so different nesting levels can produce the same name.
    ''' </summary>
    Private NoNameAttachCount As Integer = 0

    ''' <summary>
    ''' Empty body, so calling it has no effect; the recursive branch still calls it on each nested
    ''' instance before dropping it.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub

    ''' <summary>
    ''' mo supplies the already-parsed header fields and body. strOpenAttachFiles is a
    ''' comma-separated list of attachment names whose bytes should be decoded, and "" means all of
    ''' them. CodeB/MIMEB override the charset and transfer encoding for body text, and CodeA/MIMEA
    ''' do the same for attachments. All arguments are passed unchanged to nested instances.
    ''' </summary>
    Public Sub New(ByVal mo As MailOpen, Optional ByVal strOpenAttachFiles As String = "", Optional ByVal CodeB As String = "", Optional ByVal CodeA As String = "", Optional ByVal MIMEB As String = "", Optional ByVal MIMEA As String = "")
        Mail1 = mo
        Dim strHead As String = mo.header
        Dim strBody As String = mo.body
        Dim strContentType As String = Trim(mo.contenttype).ToLower
        Dim strCharset As String = mo.charset.ToLower
        Dim strBoundary As String = mo.boundary
        Dim strEncording As String = mo.encoding.ToLower
        Dim strTarget As String = ""
        Dim strText As String = ""
        Dim strHTML As String = ""
        ' Split without trimming, so a list like "a.txt, b.txt" yields " b.txt", which would not
        ' match the name "b.txt" in the exact Array.IndexOf lookups below.
        Dim myArr() As String = strOpenAttachFiles.Split(","c)

        ' With no boundary the body is a single entity, which is either a uuencoded block or
        ' ordinary text or HTML.
        If strBoundary = "" Then
            ' A body is taken as uuencoded when, after trimming, it starts with "begin " and "end"
            ' appears among its last nine characters, as in "begin 644 a.txt ... end".
            If Trim(strBody.ToLower).StartsWith("begin ") AndAlso Trim(strBody).Length >= 9 AndAlso Trim(strBody.ToLower.Substring(strBody.Length - 9, 9)).IndexOf("end") > -1 Then
                'UUEncoding
                Dim myMatchUU As Match = Regex.Match(strBody, "^.*begin\s(?<num>.*?)\s(?<filename>.*?)\s(?<content>.*)end.*$", RegexOptions.Singleline)
                ' The regex captures the mode digits, the file name and everything up to the last
                ' "end". The name goes through Decode with the message charset and encoding, so
                ' encoded-word names become readable.
                Dim strUUFileName As String = Decode(myMatchUU.Groups("filename").Value, strCharset, strEncording)
                ' Quotes, commas and spaces are removed or replaced. Commas matter because names
                ' are later matched against the comma-separated strOpenAttachFiles list.
                strUUFileName = strUUFileName.Replace(Chr(34), "")
                strUUFileName = strUUFileName.Replace(",", "_")
                strUUFileName = strUUFileName.Replace(" ", "_")
                Try
                    ' Keeps only the last path segment, so a name like "dir/a.txt" is stored as
                    ' "a.txt". If GetFileName throws, the exception is ignored and the name is
                    ' kept as it is.
                    strUUFileName = IO.Path.GetFileName(strUUFileName)
                Catch ex As Exception

                End Try
                ' All three lists get an entry only when the file is requested, or when no filter
                ' was given.
                If strOpenAttachFiles = "" Or Array.IndexOf(myArr, strUUFileName) > -1 Then
                    Dim strConAtt As String
                    Dim myBytes() As Byte
                    Dim strCod As String
                    Dim strMime As String
                    If CodeA <> "" Then
                        strCod = CodeA
                    Else
                        ' DecodeUUEncode gives one character (0 to 255) a byte, which iso-8859-1
                        ' turns back into the same byte.
                        strCod = "iso-8859-1"
                    End If
                    ' Without MIMEA the uudecoded text is converted straight back to bytes (the
                    ' Else branch below), and no further transfer decoding is done.
                    If MIMEA <> "" Then
                        strMime = MIMEA
                    Else
                        strMime = "uuencoded"
                    End If
                    'base64 でエンコードされている場合はデコードする
                    If strMime = "base64" Then
                        ' If base64 decoding of the uudecoded text fails, the raw uudecoded
                        ' characters are used as the bytes.
                        Try
                            myBytes = Convert.FromBase64String(DecodeUUEncode(Trim(myMatchUU.Groups("content").Value)))
                        Catch ex As Exception
                            myBytes = System.Text.Encoding.GetEncoding(strCod).GetBytes(DecodeUUEncode(Trim(myMatchUU.Groups("content").Value)))

                        End Try
                    ElseIf strMime = "quoted-printable" Then
                        ' The uudecoded text is quoted-printable decoded with strCod and then
                        ' turned back into bytes with the same charset. On failure a message box
                        ' is shown and the constructor returns, leaving all lists empty.
                        Try
                            myBytes = System.Text.Encoding.GetEncoding(strCod).GetBytes(DecodeQuotedPrintable(DecodeUUEncode(Trim(myMatchUU.Groups("content").Value)), strCod))
                        Catch ex As Exception
                            MsgBox("添付ファイルのデコード(quoted-printable)に失敗しました。" & ex.Message)
                            Exit Sub
                        End Try
                    Else
                        myBytes = System.Text.Encoding.GetEncoding(strCod).GetBytes(DecodeUUEncode(Trim(myMatchUU.Groups("content").Value)))
                    End If
                    strConAtt = ""
                    ' Size labels use decimal units. Under 1000 bytes the count is shown as is
                    ' (999 gives "(999B)"). From 1000 up to 100000 one decimal is shown (2500
                    ' gives "(2.5KB)"). Up to a million the value is rounded to a whole number.
                    If myBytes.Count >= 1000 AndAlso myBytes.Count < 1000000 Then
                        If myBytes.Count < 100000 Then
                            strConAtt = "(" & Format(CSng(myBytes.Count / 1000), "0.0") & "KB)"
                        Else
                            ' CLng rounds halves to even, so 250500 bytes gives 250.5, which
                            ' becomes "(250KB)", while 251500 gives "(252KB)".
                            strConAtt = "(" & CStr(CLng(myBytes.Count / 1000)) & "KB)"
                        End If
                    ElseIf myBytes.Count >= 1000000 AndAlso myBytes.Count < 1000000000 Then
                        If myBytes.Count < 100000000 Then
                            strConAtt = "(" & Format(CSng(myBytes.Count / 1000000), "0.0") & "MB)"
                        Else
                            strConAtt = "(" & CStr(CLng(myBytes.Count / 1000000)) & "MB)"
                        End If
                    ElseIf myBytes.Count >= 1000000000 Then
                        If myBytes.Count < 100000000000 Then
                            strConAtt = "(" & Format(CSng(myBytes.Count / 1000000000), "0.0") & "GB)"
                        Else
                            strConAtt = "(" & Format(CLng(myBytes.Count / 1000000000), "0.0") & "GB)"
                        End If
                    Else
                        strConAtt = "(" & CStr(myBytes.Count) & "B)"

                    End If
                    ' Bytes, name and display name are added together, so in this branch the three
                    ' lists stay index-aligned.
                    PvalAttachmentsB.Add(myBytes)
                    PvalAttachments.Add(strUUFileName)
                    PvalAttachmentsJ.Add(strUUFileName & strConAtt)
                End If
            Else
                '通常のメール
                Dim strUNIB As String
                ' Body charset priority: CodeB override, then the message charset (already
                ' lowercased), then DEFAULTCHARSET.
                If CodeB <> "" Then
                    strUNIB = CodeB
                Else
                    If strCharset = "" Then
                        strUNIB = DEFAULTCHARSET
                    Else
                        strUNIB = strCharset
                    End If
                End If

                Dim strMIMEX As String
                If MIMEB <> "" Then
                    strMIMEX = MIMEB
                Else
                    strMIMEX = strEncording
                End If
                ' A non-multipart HTML message is stored whole as the attachment "temp.html", so
                ' the HTML is reached through the attachment lists rather than through
                ' MailBodyHTML.
                If mo.contenttype.ToLower = "text/html" Then
                    If strOpenAttachFiles = "" Or Array.IndexOf(myArr, "temp.html") > -1 Then
                        Dim myBytes() As Byte
                        ' With no overrides and no declared encoding or charset, the body is
                        ' stored as ASCII bytes, and PvHTMLCharset stays unset.
                        If CodeA = "" And MIMEA = "" And mo.encoding = "" And mo.charset = "" Then
                            myBytes = System.Text.Encoding.ASCII.GetBytes(mo.body)
                            PvalAttachmentsB.Add(myBytes)
                        Else
                            ' This block overwrites strUNIB and strMIMEX with the attachment-side
                            ' choices (CodeA/MIMEA first). The text-body decoding after this If
                            ' therefore uses these values for HTML messages, not the CodeB/MIMEB
                            ' ones.
                            If CodeA <> "" Then
                                strUNIB = CodeA
                            Else
                                If mo.charset <> "" Then
                                    strUNIB = mo.charset
                                Else
                                    strUNIB = DEFAULTCHARSET
                                End If
                            End If
                            ' Lets callers read the charset needed to interpret the "temp.html"
                            ' bytes.
                            PvHTMLCharset = strUNIB
                            If MIMEA <> "" Then
                                strMIMEX = MIMEA
                            Else
                                If mo.encoding <> "" Then
                                    strMIMEX = mo.encoding
                                Else
                                    strMIMEX = DEFAULTMIME
                                End If

                            End If
                            Select Case strMIMEX
                                Case "base64"
                                    Try
                                        ' The first attempt decodes the body exactly as received.
                                        myBytes = Convert.FromBase64String(mo.body)
                                    Catch ex As Exception
                                        ' The retry removes CRLFs and drops the trailing
                                        ' characters that do not complete a 4-character base64
                                        ' group. For example, 10 characters leave a remainder of
                                        ' 2, so only the first 8 are decoded. If that also fails,
                                        ' the raw text is stored as ASCII bytes.
                                        Try
                                            Dim strReplace As String = mo.body.Replace(vbCrLf, "")
                                            Dim intAmari = strReplace.Length Mod 4
                                            myBytes = Convert.FromBase64String(strReplace.Substring(0, strReplace.Length - intAmari))
                                        Catch ex2 As Exception
                                            myBytes = System.Text.Encoding.ASCII.GetBytes(mo.body)
                                        End Try
                                    End Try
                                    PvalAttachmentsB.Add(myBytes)
                                Case "quoted-printable"
                                    myBytes = System.Text.Encoding.GetEncoding(strUNIB).GetBytes(DecodeQuotedPrintable(mo.body, strUNIB))
                                    PvalAttachmentsB.Add(myBytes)
                                ' For an unrecognised encoding the body is tried as base64, then
                                ' as trimmed base64, and finally as quoted-printable in strUNIB.
                                Case Else
                                    Try
                                        myBytes = Convert.FromBase64String(mo.body)
                                    Catch ex As Exception
                                        Try
                                            Dim strReplace As String = mo.body.Replace(vbCrLf, "")
                                            Dim intAmari = strReplace.Length Mod 4
                                            myBytes = Convert.FromBase64String(strReplace.Substring(0, strReplace.Length - intAmari))
                                        Catch ex2 As Exception
                                            myBytes = System.Text.Encoding.GetEncoding(strUNIB).GetBytes(DecodeQuotedPrintable(mo.body, strUNIB))
                                        End Try
                                    End Try
                                    PvalAttachmentsB.Add(myBytes)
                            End Select
                        End If
                        ' Same decimal size label as the uuencode branch, for example 1500000
                        ' bytes gives "(1.5MB)".
                        Dim strConAtt = ""
                        If myBytes.Count >= 1000 AndAlso myBytes.Count < 1000000 Then
                            If myBytes.Count < 100000 Then
                                strConAtt = "(" & Format(CSng(myBytes.Count / 1000), "0.0") & "KB)"
                            Else
                                strConAtt = "(" & CStr(CLng(myBytes.Count / 1000)) & "KB)"
                            End If
                        ElseIf myBytes.Count >= 1000000 AndAlso myBytes.Count < 1000000000 Then
                            If myBytes.Count < 100000000 Then
                                strConAtt = "(" & Format(CSng(myBytes.Count / 1000000), "0.0") & "MB)"
                            Else
                                strConAtt = "(" & CStr(CLng(myBytes.Count / 1000000)) & "MB)"
                            End If
                        ElseIf myBytes.Count >= 1000000000 Then
                            If myBytes.Count < 100000000000 Then
                                strConAtt = "(" & Format(CSng(myBytes.Count / 1000000000), "0.0") & "GB)"
                            Else
                                strConAtt = "(" & Format(CLng(myBytes.Count / 1000000000), "0.0") & "GB)"
                            End If
                        Else
                            strConAtt = "(" & CStr(myBytes.Count) & "B)"

                        End If
                        ' Here the name is added after the bytes, and only when the HTML was
                        ' requested, so these three entries line up.
                        PvalAttachments.Add("temp.html")
                        PvalAttachmentsJ.Add("temp.html" & strConAtt)
                        myBytes = Nothing
                    End If
                End If

                ' Decodes the text body using strMIMEX and strUNIB, which may have been replaced
                ' by the HTML branch above.
                If strMIMEX = "quoted-printable" Then
                    strMailBody = DecodeQuotedPrintable(strBody, strUNIB)
                ElseIf strMIMEX = "base64" Then
                    Try
                        ' The bytes are read as text in the chosen charset. This works for HTML
                        ' bodies too, so strMailBody can hold the HTML source.
                        Dim myBytes() As Byte = Convert.FromBase64String(strBody)
                        strMailBody = System.Text.Encoding.GetEncoding(strUNIB).GetString(myBytes)
                    Catch ex As Exception
                        ' Same fallback as for attachments: strip CRLFs and cut to whole
                        ' 4-character groups. If that fails, a message box is shown and
                        ' strMailBody stays "".
                        Try
                            Dim strReplace As String = strBody.Replace(vbCrLf, "")
                            Dim intAmari = strReplace.Length Mod 4
                            Dim myBytes() As Byte = Convert.FromBase64String(strReplace.Substring(0, strReplace.Length - intAmari))
                            strMailBody = System.Text.Encoding.GetEncoding(strUNIB).GetString(myBytes)
                        Catch ex2 As Exception
                            MsgBox("*******PuffMailerからのメッセージ*******" & vbCrLf & "メールのデコード(Base64)に失敗しました。" & vbCrLf & ex.Message)
                        End Try
                    End Try
                ElseIf strMIMEX = "7bit" Or strMIMEX = "8bit" Or strMIMEX = "" Then
                    ' For 7bit, 8bit or no declared encoding, the body is scanned for an ESC byte
                    ' (27) or a byte of 128 or more. Either one means it carries escape sequences
                    ' or non-ASCII data, so the bytes are reread with strUNIB.
                    Dim boo7above As Boolean = False
                    Dim myBytes() As Byte = System.Text.Encoding.GetEncoding("ascii").GetBytes(strBody)
                    Dim b1 As Byte
                    For intA As Integer = 0 To myBytes.Length - 1
                        b1 = myBytes(intA)
                        '7バイト目が1の場合は文字コード指定していないので
                        If b1 = 27 OrElse 128 <= b1 Then
                            boo7above = True
                            strMailBody = System.Text.Encoding.GetEncoding(strUNIB).GetString(myBytes)
                            Exit For
                        End If
                    Next
                    ' With no such byte the body text is kept exactly as received.
                    If boo7above = False Then
                        strMailBody = strBody
                    End If
                Else
                    ' Other encodings are passed through unchanged.
                    strMailBody = strBody
                End If

            End If

        Else
            ' Any exception while splitting or decoding parts shows a message box and clears
            ' strMailBody. Attachment entries added before the failure stay in the lists.
            Try
                Dim tmpdecode As String = ""
                strBoundary = mo.boundary
                strTarget = strBody
                ' Adds the closing delimiter if it is missing, so the last part is still followed
                ' by a boundary and gets processed.
                If strTarget.IndexOf("--" & strBoundary & "--") = -1 Then
                    strTarget += "--" & strBoundary & "--"
                End If
                Dim myNewMail As MailOpen = Nothing
                Dim strbefore As String = ""
                Dim strafter As String = ""
                ' Each pass removes one delimiter. strbefore is the text before it, and strafter
                ' is the rest after "--" plus the boundary. For "pre--B part--B--" the passes give
                ' "pre", then " part", then a last remainder of "--", in which no delimiter is
                ' found. Both strings are then "", so strTarget becomes "" and the loop ends.
                Do While strTarget <> ""
                    strbefore = ""
                    strafter = ""
                    Dim intPosi As Integer = strTarget.IndexOf("--" & strBoundary)
                    If intPosi > -1 Then
                        strbefore = strTarget.Substring(0, intPosi)
                        ' The length equals strTarget.Length minus intPosi minus the delimiter
                        ' length, so strafter runs to the end of the string.
                        strafter = strTarget.Substring(intPosi + strBoundary.Length + 2, strTarget.Length - strbefore.Length - strBoundary.Length - 2)
                    End If
                    ' Blank segments are skipped, such as the empty text before a leading
                    ' delimiter. A preamble that is not blank is still parsed as a part.
                    If Trim(strbefore) <> "" Then
                        ' The segment is parsed as a complete entity with its own headers. MIMEB
                        ' and CodeB are passed to MailOpen.
                        myNewMail = New MailOpen(strbefore, MIMEB, CodeB)
                        If myNewMail.body <> "" Then
                            If myNewMail.boundary <> "" Then
                                ' A nested multipart is decoded by a new instance with the same
                                ' arguments. Its text, HTML, attachment lists and content IDs are
                                ' appended to this instance's results.
                                Dim myDecode As DecodeMail = New DecodeMail(myNewMail, strOpenAttachFiles, CodeB, CodeA, MIMEB, MIMEA)
                                strText += myDecode.MailBody
                                strHTML += myDecode.MailBodyHTML
                                PvalAttachments.AddRange(myDecode.AttachNames)
                                PvalAttachmentsB.AddRange(myDecode.AttachmentsB)
                                ' Only the first HTML charset found, at any nesting depth, is
                                ' kept.
                                If PvHTMLCharset = "" Then
                                    PvHTMLCharset = myDecode.HTML_Charset
                                End If
                                PvalAttachmentsJ.AddRange(myDecode.AttachNamesJ)
                                PvstrContentIDs += myDecode.ContentIDS & " "
                                myDecode.Dispose()
                                myDecode = Nothing
                            Else
                                ' A part is an attachment if its disposition is "attachment", or
                                ' it is text/html, or it has a content type other than text/plain
                                ' and a name or filename. Everything else is decoded as body text
                                ' in the Else branch.
                                If myNewMail.disposition.ToLower = "attachment" OrElse myNewMail.contenttype.ToLower = "text/html" OrElse (myNewMail.contenttype.ToLower <> "text/plain" And myNewMail.contenttype <> "" And Not (myNewMail.name = "" And myNewMail.filename = "")) Then
                                    'text/html の場合は　Dispositionがなくて、Filenameもないので記録されない
                                    Dim strAName As String
                                    If myNewMail.name = "" Then
                                        strAName = myNewMail.filename
                                    Else
                                        strAName = myNewMail.name
                                    End If
                                    ' Parts with neither a name nor a filename get a numbered
                                    ' placeholder, for example "tempfilename0.txt", then
                                    ' "tempfilename1.txt".
                                    If myNewMail.name = "" And myNewMail.filename = "" Then
                                        strAName = "tempfilename" & NoNameAttachCount.ToString & ".txt"
                                        NoNameAttachCount += 1
                                    End If
                                    ' Every HTML part is named "temp.html", so several HTML parts
                                    ' share one name.
                                    If myNewMail.contenttype.ToLower = "text/html" Then
                                        strAName = "temp.html"
                                    End If
                                    ' Spaces and commas become "_", which keeps names usable
                                    ' inside the comma-separated request list.
                                    strAName = strAName.Replace(" ", "_").Replace(",", "_")
                                    Try
                                        strAName = IO.Path.GetFileName(strAName)
                                    Catch ex As Exception

                                    End Try
                                    ' The name and Content-ID are recorded before the request
                                    ' check, so every attachment is listed even if its bytes are
                                    ' not decoded.
                                    PvalAttachments.Add(strAName)
                                    PvstrContentIDs += myNewMail.contentID & " "
                                    ' Bytes are decoded only for requested names, or for all parts
                                    ' when no filter was given. The match is exact and
                                    ' case-sensitive.
                                    If strOpenAttachFiles = "" Or Array.IndexOf(myArr, strAName) > -1 Then
                                        Dim myBytes() As Byte
                                        Dim strCod As String
                                        Dim strMime As String
                                        ' Attachment charset priority: CodeA, then the part
                                        ' charset, then DEFAULTCHARSET. Encoding priority: MIMEA,
                                        ' then the part encoding, then DEFAULTMIME. With none of
                                        ' these set, the raw body is stored as ASCII bytes.
                                        If CodeA = "" And MIMEA = "" And myNewMail.encoding = "" And myNewMail.charset = "" Then
                                            myBytes = System.Text.Encoding.ASCII.GetBytes(myNewMail.body)
                                            PvalAttachmentsB.Add(myBytes)
                                        Else
                                            If CodeA <> "" Then
                                                strCod = CodeA
                                            Else
                                                If myNewMail.charset <> "" Then
                                                    strCod = myNewMail.charset
                                                Else
                                                    strCod = DEFAULTCHARSET
                                                End If
                                            End If
                                            ' Records the charset of the first HTML part only, so
                                            ' HTML_Charset describes the first "temp.html".
                                            If myNewMail.contenttype.ToLower = "text/html" Then
                                                If PvHTMLCharset = "" Then
                                                    PvHTMLCharset = strCod
                                                End If

                                            End If
                                            If MIMEA <> "" Then
                                                strMime = MIMEA
                                            Else
                                                If myNewMail.encoding <> "" Then
                                                    strMime = myNewMail.encoding
                                                Else

                                                    strMime = DEFAULTMIME
                                                End If

                                            End If
                                            ' Same decoding cascade as for a single-part HTML
                                            ' message: base64 with a trimmed retry,
                                            ' quoted-printable re-encoded in strCod, and for
                                            ' anything else base64 first, then quoted-printable.
                                            Select Case strMime
                                                Case "base64"
                                                    Try
                                                        myBytes = Convert.FromBase64String(myNewMail.body)
                                                    Catch ex As Exception
                                                        Try
                                                            Dim strReplace As String = myNewMail.body.Replace(vbCrLf, "")
                                                            Dim intAmari = strReplace.Length Mod 4
                                                            myBytes = Convert.FromBase64String(strReplace.Substring(0, strReplace.Length - intAmari))
                                                        Catch ex2 As Exception
                                                            myBytes = System.Text.Encoding.ASCII.GetBytes(myNewMail.body)
                                                        End Try
                                                    End Try
                                                    PvalAttachmentsB.Add(myBytes)
                                                Case "quoted-printable"
                                                    myBytes = System.Text.Encoding.GetEncoding(strCod).GetBytes(DecodeQuotedPrintable(myNewMail.body, strCod))
                                                    PvalAttachmentsB.Add(myBytes)
                                                Case Else
                                                    Try
                                                        myBytes = Convert.FromBase64String(myNewMail.body)
                                                    Catch ex As Exception
                                                        Try
                                                            Dim strReplace As String = myNewMail.body.Replace(vbCrLf, "")
                                                            Dim intAmari = strReplace.Length Mod 4
                                                            myBytes = Convert.FromBase64String(strReplace.Substring(0, strReplace.Length - intAmari))
                                                        Catch ex2 As Exception
                                                            myBytes = System.Text.Encoding.GetEncoding(strCod).GetBytes(DecodeQuotedPrintable(myNewMail.body, strCod))
                                                        End Try
                                                    End Try
                                                    PvalAttachmentsB.Add(myBytes)
                                            End Select

                                        End If
                                        ' Decimal size label, for example 1000 bytes gives
                                        ' "(1.0KB)" and 999 gives "(999B)".
                                        Dim strConAtt = ""
                                        If myBytes.Count >= 1000 AndAlso myBytes.Count < 1000000 Then
                                            If myBytes.Count < 100000 Then
                                                strConAtt = "(" & Format(CSng(myBytes.Count / 1000), "0.0") & "KB)"
                                            Else
                                                strConAtt = "(" & CStr(CLng(myBytes.Count / 1000)) & "KB)"
                                            End If
                                        ElseIf myBytes.Count >= 1000000 AndAlso myBytes.Count < 1000000000 Then
                                            If myBytes.Count < 100000000 Then
                                                strConAtt = "(" & Format(CSng(myBytes.Count / 1000000), "0.0") & "MB)"
                                            Else
                                                strConAtt = "(" & CStr(CLng(myBytes.Count / 1000000)) & "MB)"
                                            End If
                                        ElseIf myBytes.Count >= 1000000000 Then
                                            If myBytes.Count < 100000000000 Then
                                                strConAtt = "(" & Format(CSng(myBytes.Count / 1000000000), "0.0") & "GB)"
                                            Else
                                                strConAtt = "(" & Format(CLng(myBytes.Count / 1000000000), "0.0") & "GB)"
                                            End If
                                        Else
                                            strConAtt = "(" & CStr(myBytes.Count) & "B)"
                                        End If
                                        PvalAttachmentsJ.Add(strAName & strConAtt)
                                        myBytes = Nothing
                                    End If
                                Else
                                    ' A body-text part. Its decoded text is appended to strText,
                                    ' so text from several parts is joined without a separator.
                                    Dim ent As String = ""
                                    Dim enm As String = ""
                                    Dim myc() As Char = myNewMail.body.ToCharArray
                                    ' Charset priority: CodeB, lowercased, then the part charset,
                                    ' then DEFAULTCHARSET. Encoding: MIMEB, lowercased, else the
                                    ' part encoding. Unlike attachments, there is no DEFAULTMIME
                                    ' fallback here.
                                    If CodeB <> "" Then
                                        ent = CodeB.ToLower
                                    Else
                                        If myNewMail.charset <> "" Then
                                            ent = myNewMail.charset
                                        Else
                                            ent = DEFAULTCHARSET
                                        End If
                                    End If
                                    If MIMEB <> "" Then
                                        enm = MIMEB.ToLower
                                    Else
                                        enm = myNewMail.encoding
                                    End If
                                    If enm = "quoted-printable" Then
                                        tmpdecode = DecodeQuotedPrintable(myNewMail.body, ent)
                                    ElseIf enm = "base64" Then
                                        Try
                                            Dim myBytes() As Byte = Convert.FromBase64String(myNewMail.body)
                                            tmpdecode = System.Text.Encoding.GetEncoding(ent).GetString(myBytes)
                                        Catch ex As Exception
                                            Try
                                                Dim strReplace As String = myNewMail.body.Replace(vbCrLf, "")
                                                Dim intAmari = strReplace.Length Mod 4
                                                Dim myBytes() As Byte = Convert.FromBase64String(strReplace.Substring(0, strReplace.Length - intAmari))
                                                tmpdecode = System.Text.Encoding.GetEncoding(ent).GetString(myBytes)
                                            Catch ex2 As Exception
                                                ' On a base64 failure this part adds no text, but
                                                ' the parts after it are still processed.
                                                tmpdecode = ""
                                                MsgBox("*******PuffMailerからのメッセージ*******" & vbCrLf & "メールのデコード(Base64)に失敗しました。" & vbCrLf & ex.Message)
                                            End Try
                                        End Try
                                    ElseIf enm = "7bit" Or enm = "8bit" Or enm = "" Then
                                        Dim boote7above As Boolean = False
                                        Dim myBytes() As Byte = System.Text.Encoding.GetEncoding("ascii").GetBytes(myNewMail.body)
                                        Dim b1 As Byte
                                        For intA As Integer = 0 To myBytes.Length - 1
                                            b1 = myBytes(intA)
                                            '7バイト目が1の場合は文字コード指定していないので
                                            If b1 = 27 OrElse 128 <= b1 Then
                                                boote7above = True
                                                tmpdecode = System.Text.Encoding.GetEncoding(ent).GetString(myBytes)
                                                Exit For
                                            End If
                                        Next
                                        ' With no ESC or high byte and a CodeB override, the text
                                        ' is turned into bytes with DEFAULTRECEIVECODE and read
                                        ' back in the override charset. This reinterprets the
                                        ' received text instead of returning it unchanged.
                                        If boote7above = False Then
                                            If CodeB <> "" Then
                                                myBytes = System.Text.Encoding.GetEncoding(DEFAULTRECEIVECODE).GetBytes(myNewMail.body)
                                                tmpdecode = System.Text.Encoding.GetEncoding(ent).GetString(myBytes)
                                            Else
                                                tmpdecode = myNewMail.body
                                            End If

                                        End If
                                    Else
                                        tmpdecode = myNewMail.body
                                    End If
                                    strText += tmpdecode
                                End If
                            End If
                        End If
                        ' Moves on to the rest of the body, then releases the parsed part before
                        ' the next pass.
                        strTarget = strafter

                        myNewMail.Dispose()
                        myNewMail = Nothing
                        ' Forces a collection after each part, which runs once per non-blank
                        ' segment.
                        GC.Collect()
                    Else
                        strTarget = strafter
                    End If
                Loop
                ' The text and HTML gathered from all parts replace the fields only after the loop
                ' finishes without an exception.
                strMailBody = strText
                strMailBodyHTML = strHTML
            Catch ex As Exception
                MsgBox("*******PuffMailerからのメッセージ*******" & vbCrLf & vbCrLf & "メールのデコードに失敗しました" & vbCrLf & ex.Message)
                strMailBody = ""
            End Try
        End If

    End Sub

    '''////////////////////////////////////////////////
    '''<summary>
    '''添付ファイルを保存し、フルパスを返す
    '''</summary>
    '''<remarks>
    '''<example>
    '''DecodeMail.OpenAttach("添付ファイル.txt","C:\TEMP\") 
    '''</example>
    '''</remarks>
    '''////////////////////////////////////////////////
    Public Overloads Function OpenAttach(ByVal strAttachName As String, ByVal strFixedPath As String, Optional ByVal strMailFileName As String = "", Optional ByVal intIndex As Integer = -1, Optional ByVal intSameIndex As Integer = 0) As String
        ' Forwards the name and byte lists to OpenAttachList. intIndex and intSameIndex are passed
        ' through unchanged.
        Return OpenAttachList(PvalAttachments, PvalAttachmentsB, strAttachName, strFixedPath, strMailFileName, intIndex, intSameIndex)
    End Function

    '''////////////////////////////////////////////////
    '''<summary>
    '''メール本文(Text)を取得する(ReadOnly)
    '''</summary>
    '''<remarks>
    ''' メールがTextで送信されていない場合は空("")を返す
    '''</remarks>
    '''////////////////////////////////////////////////
    Public ReadOnly Property MailBody() As String
        Get
            ' Normalises line endings on every read. CRLF and lone CR first become LF, then every
            ' LF becomes CRLF, so "a\rb\nc\r\nd" becomes "a\r\nb\r\nc\r\nd". The result is written
            ' back to the field, so reading again changes nothing.
            strMailBody = strMailBody.Replace(vbCrLf, Chr(10))
            strMailBody = strMailBody.Replace(vbCr, Chr(10))
            strMailBody = strMailBody.Replace(Chr(10), vbCrLf)
            Return strMailBody
        End Get
    End Property

    '''////////////////////////////////////////////////
    '''<summary>
    '''メール本文(HTML)を取得する(ReadOnly)
    '''</summary>
    '''<remarks>
    ''' メールがHTMLで送信されていない場合は空("")を返す
    '''</remarks>
    '''////////////////////////////////////////////////
    Public ReadOnly Property MailBodyHTML() As String
        Get
            ' Holds the combined MailBodyHTML of nested instances; stays "" for a body without a
            ' boundary.
            Return strMailBodyHTML
        End Get
    End Property

    '''////////////////////////////////////////////////
    '''<summary>
    '''添付ファイル名をすべて取得する(ReadOnly)
    '''</summary>
    '''////////////////////////////////////////////////
    Public ReadOnly Property AttachNames() As ArrayList
        Get
            ' Returns the live list, not a copy. The parent instance appends this list to its own
            ' with AddRange.
            Return PvalAttachments
        End Get
    End Property

    '''////////////////////////////////////////////////
    '''<summary>
    '''添付ファイル名+ファイルサイズをすべて取得する(ReadOnly)
    '''</summary>
    '''////////////////////////////////////////////////
    Public ReadOnly Property AttachNamesJ() As ArrayList
        Get
            ' Entries exist only for decoded parts, so with a filter their positions need not
            ' match AttachNames.
            Return PvalAttachmentsJ
        End Get
    End Property
    ''' <summary>
    ''' Decoded attachment bytes in the order they were added; also the live list.
    ''' </summary>
    Public ReadOnly Property AttachmentsB() As ArrayList
        Get
            Return PvalAttachmentsB
        End Get
    End Property

    ''' <summary>
    ''' Content-IDs separated by spaces. Trim removes the trailing space and returns "" when no ID
    ''' was collected.
    ''' </summary>
    Public ReadOnly Property ContentIDS() As String
        Get
            Return Trim(PvstrContentIDs)
        End Get
    End Property

    ''' <summary>
    ''' Nothing when the message has no HTML part, or when its bytes were stored without any charset
    ''' choice.
    ''' </summary>
    Public ReadOnly Property HTML_Charset() As String
        Get
            Return PvHTMLCharset
        End Get
    End Property

End Class
