' Decodes a parsed mail (a MailOpen) into display text, attachment name lists and flags. All the
' work happens in the constructor, so the read-only properties below only return the results. A
' body without a boundary is handled one of two ways: a uuencoded block between "begin" and "end"
' is recorded as one attachment, and anything else is decoded as one text part by its transfer
' encoding and charset, with an HTML body also listed as "temp.html". A multipart body is cut at
' each boundary marker and each piece is reparsed by MailOpen; nested multiparts go to a new
' DecodeMail2 whose results are appended, and every other part becomes either an attachment entry
' or decoded body text. Option Compare Text makes the =, <> and Select Case string tests here
' case-insensitive, while Array.IndexOf lookups stay case-sensitive.
Option Compare Text
Option Strict On
Option Explicit On

Imports System.Text.RegularExpressions

Public Class DecodeMail2
    Implements IDisposable

    ''' <summary>
    ''' Decoded plain text, built up in the constructor; its line endings are only normalized when
    ''' MailBody is read.
    ''' </summary>
    Dim strMailBody As String = ""
    Dim strMailBodyHTML As String = ""
    ''' <summary>
    ''' Space-separated attachment names; commas and spaces inside names are turned into underscores
    ''' before appending, so the list can be split on spaces.
    ''' </summary>
    Dim PVstrAttachNames As String = ""
    ''' <summary>
    ''' The same kind of names, each followed by a size suffix such as "(2.5KB)", but only for
    ''' attachments selected by strAttachOpen.
    ''' </summary>
    Dim PVstrAttachNamesJ As String = ""
    ''' <summary>
    ''' Space-separated Content-ID values of multipart attachments, appended at the same moment as
    ''' their names; it starts as Nothing, which string concatenation treats as empty.
    ''' </summary>
    Dim PVstrContentIDs As String
    Dim Mail1 As MailOpen
    Dim ACount As Integer
    ''' <summary>
    ''' Set when the message or a part read directly by this instance declares 8bit, or when 7bit or
    ''' unlabeled utf-8 text holds no escape byte; str8bitCharset keeps the charset from the last
    ''' case that set it.
    ''' </summary>
    Dim boo8bit As Boolean
    Dim str8bitCharset As String
    ''' <summary>
    ''' Each nested instance starts its own count at 0, so generated names are numbered within one
    ''' multipart level.
    ''' </summary>
    Dim NoNameAttachCount As Integer = 0      'ファイル名が無い添付ファイルの数(Excel以外)


    ''' <summary>
    ''' Releases nothing; the multipart loop calls it on nested instances and then drops its
    ''' reference.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose


    End Sub


    ''' <summary>
    ''' Does all the decoding. strAttachOpen is a comma-separated list of attachment names whose
    ''' sizes are measured and listed in AttachNamesJ; an empty string selects every attachment.
    ''' Names are matched exactly with Array.IndexOf, so the caller must pass them with the same
    ''' case and with the underscore substitutions made below.
    ''' </summary>
    Public Sub New(ByVal mo As MailOpen, Optional ByVal strAttachOpen As String = "")

        Mail1 = mo

        Dim StrMailHeader As String = mo.header
        Dim strMailBody_1 As String = mo.body
        Dim strMailContentTypeTemp As String = Trim(mo.contenttype).ToLower
        Dim strcharset As String = mo.charset.ToLower
        Dim strBoundary As String = mo.boundary
        Dim strEncoding As String = mo.encoding.ToLower '20060204修正


        Dim strMailBodyTemp As String = ""
        Dim strBodyAll As String = ""
        Dim strHTMLAll As String = ""

        ' Splitting an empty string yields one empty entry, so each selection test checks
        ' strAttachOpen = "" first; Or evaluates both sides, and the lookup then just finds
        ' nothing useful.
        Dim strOpen() As String = strAttachOpen.Split(","c)


        ''20060205追加
        If strEncoding = "8bit" Then
            ' A top-level 8bit encoding is recorded before any branch, whichever path follows.
            boo8bit = True
            str8bitCharset = strcharset
        End If

        '---------------------------------------------------------------
        'マルチパートではない時
        If strBoundary = "" Then
            'Windowsシェアリングの暗号化で無い時
            'ただしBody1列目がbeginで終わり最後の方にend　がある時は暗号化
            'ファイル名が1.txt 等意味の無い時は困る
            Dim addAttachFlag As Boolean = False

            ' Uuencode test: the trimmed body must start with "begin " and its last nine
            ' characters must contain "end". For "begin 644 doc.txt", a CRLF, the encoded lines
            ' and a final "end", both hold, and the whole body is treated as one attachment
            ' instead of text.
            If (Trim(strMailBody_1.ToLower()).StartsWith("begin ") AndAlso Trim(strMailBody_1).Length >= 9 AndAlso Trim(strMailBody_1.ToLower().Substring(strMailBody_1.Length - 9, 9)).IndexOf("end") > -1) Then

                'グループは内容のみ
                Dim x1s As Match = Regex.Match(strMailBody_1, "^.*begin\s(?<num>.*?)\s(?<filename>.*?)\s(?<content>.*)end.*$", RegexOptions.Singleline)

                ' The regex above uses Singleline, so "." crosses line breaks. num and filename
                ' each stop at the next whitespace, and the greedy content group runs to the last
                ' "end". In the example, num is "644", filename "doc.txt" and content the encoded
                ' lines; the name is then passed through Decode with the message charset and
                ' encoding.
                Dim x1sFilename As String = Decode(x1s.Groups("filename").Value, strcharset, strEncoding)

                ' Quotes are stripped and commas and spaces become underscores, so the name fits
                ' the space-separated lists and can be matched against the comma-separated
                ' strAttachOpen.
                x1sFilename = x1sFilename.Replace("""", "")
                x1sFilename = x1sFilename.Replace(",", "_")
                x1sFilename = x1sFilename.Replace(" ", "_")

                ' Only a selected file is measured and listed; in this path an unselected
                ' uuencoded file is left out of AttachNames as well.
                If strAttachOpen = "" Or Array.IndexOf(strOpen, x1sFilename) > -1 Then
                    Dim bytes As Byte()

                    Try
                        If strcharset <> "" Then
                            ' The decoded text is only turned into bytes to measure its size. An
                            ' unknown charset name makes GetEncoding throw, and the catch then
                            ' tries Base64 and then the ASCII bytes.
                            bytes = System.Text.Encoding.GetEncoding(strcharset).GetBytes(DecodeUUEncode(Trim(x1s.Groups("content").Value)))
                        Else
                            ' With no charset, us-ascii is used, so each non-ASCII character
                            ' counts as one "?" byte.
                            bytes = System.Text.Encoding.GetEncoding("us-ascii").GetBytes(DecodeUUEncode(Trim(x1s.Groups("content").Value)))
                        End If
                    Catch ex As Exception
                        Try
                            ' If the charset route throws, the content is tried as Base64 and,
                            ' failing that, measured as ASCII bytes, so bytes is always set before
                            ' the size step.
                            bytes = Convert.FromBase64String(DecodeUUEncode(Trim(x1s.Groups("content").Value)))
                        Catch ex2 As Exception
                            bytes = System.Text.Encoding.ASCII.GetBytes(DecodeUUEncode(Trim(x1s.Groups("content").Value)))
                        End Try

                    End Try

                    Dim strCount As String = ""
                    ' The size suffix uses decimal units. Under 1000 bytes it is plain "B"; below
                    ' 100 of a unit it shows one decimal place, otherwise whole units via CLng.
                    ' For example, 999 gives "(999B)", 2500 gives "(2.5KB)", 123456 gives
                    ' "(123KB)" and 2500000 gives "(2.5MB)".
                    If bytes.Count >= 1000 AndAlso bytes.Count < 1000000 Then
                        If bytes.Count < 100000 Then
                            strCount = "(" & Format(CSng(bytes.Count / 1000), "0.0") & "KB)"
                        Else
                            strCount = "(" & CLng(bytes.Count / 1000) & "KB)"
                        End If
                    ElseIf bytes.Count >= 1000000 AndAlso bytes.Count < 1000000000 Then
                        If bytes.Count < 100000000 Then
                            strCount = "(" & Format(CSng(bytes.Count / 1000000), "0.0") & "MB)"
                        Else
                            strCount = "(" & CLng(bytes.Count / 1000000) & "MB)"
                        End If
                    ElseIf bytes.Count >= 1000000000 Then
                        ' bytes.Count is an Integer, so every count of 1000000000 or more is below
                        ' this Long limit and takes the one-decimal GB form, e.g. 1500000000 gives
                        ' "(1.5GB)".
                        If bytes.Count < 100000000000 Then
                            strCount = "(" & Format(CSng(bytes.Count / 1000000000), "0.0") & "GB)"
                        Else
                            strCount = "(" & Format(CLng(bytes.Count / 1000000000), "0.0") & "GB)"
                        End If
                    Else
                        strCount = "(" & bytes.Count & "B)"
                    End If
                    ' The name list and the sized list grow together here; each entry ends in a
                    ' space that the properties trim at the end.
                    PVstrAttachNames &= x1sFilename & " "
                    PVstrAttachNamesJ &= x1sFilename & strCount & " "

                End If

            Else
                '　Windowsシェアリングの暗号化で無い時はDecode必要なし
                Dim strcharsetTemp As String
                ' A missing charset falls back to DEFAULTCHARSET for the text decoding below.
                If strcharset = "" Then
                    strcharsetTemp = DEFAULTCHARSET
                Else
                    strcharsetTemp = strcharset
                End If


                Dim strEncodingTemp As String = strEncoding

                ' A single-part HTML mail is also listed as an attachment named "temp.html",
                ' besides having its body decoded below. This test lowercases the untrimmed
                ' content type, so a value with surrounding spaces does not match.
                If mo.contenttype.ToLower = "text/html" Then
                    If strAttachOpen = "" Or Array.IndexOf(strOpen, "temp.html") > -1 Then
                        Dim bytes As Byte()
                        Dim strCount As String
                        ' With neither encoding nor charset, the raw body is measured as ASCII
                        ' bytes with no decoding.
                        If mo.encoding = "" And mo.charset = "" Then
                            '英語以外
                            bytes = System.Text.Encoding.ASCII.GetBytes(mo.body)
                        Else
                            If mo.charset <> "" Then
                                strcharsetTemp = mo.charset
                            Else
                                strcharset = DEFAULTCHARSET
                            End If
                            ' A missing encoding defaults to DEFAULTMIME. strEncodingTemp keeps
                            ' this value, so it also decides how the body text is decoded after
                            ' this block.
                            If mo.encoding <> "" Then
                                strEncodingTemp = mo.encoding
                            Else
                                strEncodingTemp = DEFAULTMIME
                            End If

                            Select Case strEncodingTemp
                                Case "base64"
                                    Try
                                        bytes = Convert.FromBase64String(mo.body)
                                    Catch ex As Exception
                                        Try
                                            ' The retry strips CRLFs and drops the trailing
                                            ' characters beyond a multiple of four, a length
                                            ' Convert.FromBase64String would reject; a
                                            ' 1030-character body keeps its first 1028. If that
                                            ' also fails, the raw ASCII bytes are measured.
                                            Dim strBody As String = mo.body.Replace(vbCrLf, "")
                                            Dim y As Integer = strBody.Length Mod 4
                                            bytes = Convert.FromBase64String(strBody.Substring(0, strBody.Length - y))
                                        Catch ex2 As Exception
                                            bytes = System.Text.Encoding.ASCII.GetBytes(mo.body)
                                        End Try
                                    End Try

                                Case "quoted-printable"
                                    ' Quoted-printable is decoded to text and re-encoded with the
                                    ' charset, so the size is that of the decoded content.
                                    bytes = System.Text.Encoding.GetEncoding(strcharsetTemp).GetBytes(DecodeQuotedPrintable(mo.body, strcharsetTemp))
                                ' Any other encoding value is still tried as Base64 first, then
                                ' falls back the same way as the base64 case.
                                Case Else
                                    Try
                                        bytes = Convert.FromBase64String(mo.body)
                                    Catch ex As Exception
                                        Try
                                            Dim strBody As String = mo.body.Replace(vbCrLf, "")
                                            Dim y As Integer = strBody.Length Mod 4
                                            bytes = Convert.FromBase64String(strBody.Substring(0, strBody.Length - y))
                                        Catch ex2 As Exception
                                            bytes = System.Text.Encoding.ASCII.GetBytes(mo.body)
                                        End Try
                                    End Try
                            End Select
                        End If

                        strCount = ""
                        If bytes.Count >= 1000 AndAlso bytes.Count < 1000000 Then
                            If bytes.Count < 100000 Then
                                strCount = "(" & Format(CSng(bytes.Count / 1000), "0.0") & "KB)"
                            Else
                                strCount = "(" & CLng(bytes.Count / 1000) & "KB)"
                            End If
                        ElseIf bytes.Count >= 1000000 AndAlso bytes.Count < 1000000000 Then
                            If bytes.Count < 100000000 Then
                                strCount = "(" & Format(CSng(bytes.Count / 1000000), "0.0") & "MB)"
                            Else
                                strCount = "(" & CLng(bytes.Count / 1000000) & "MB)"
                            End If
                        ElseIf bytes.Count >= 1000000000 Then
                            If bytes.Count < 100000000000 Then
                                strCount = "(" & Format(CSng(bytes.Count / 1000000000), "0.0") & "GB)"
                            Else
                                strCount = "(" & Format(CLng(bytes.Count / 1000000000), "0.0") & "GB)"
                            End If
                        Else
                            strCount = "(" & bytes.Count & "B)"
                        End If
                        PVstrAttachNames &= "temp.html" & " "
                        PVstrAttachNamesJ &= "temp.html" & strCount & " "
                        ' The bytes were only needed for the size suffix; the reference is dropped
                        ' here.
                        bytes = Nothing
                    End If
                End If
                ' The body text is decoded by strEncodingTemp, which equals the message's encoding
                ' unless the HTML block above replaced it.
                If strEncodingTemp = "quoted-printable" Then
                    strMailBody = DecodeQuotedPrintable(strMailBody_1, strcharsetTemp)
                ElseIf strEncodingTemp = "base64" Then
                    Try
                        Dim bytes As Byte() = Convert.FromBase64String(strMailBody_1)
                        ' Base64 bytes are turned into text with the charset; an unknown charset
                        ' name throws here and takes the retry path.
                        strMailBody = System.Text.Encoding.GetEncoding(strcharsetTemp).GetString(bytes)
                    Catch ex As Exception

                        Try
                            Dim bytes As Byte()
                            Dim strBody As String = strMailBody_1.Replace(vbCrLf, "")

                            Dim y As Integer = strBody.Length Mod 4
                            bytes = Convert.FromBase64String(strBody.Substring(0, strBody.Length - y))
                            strMailBody = System.Text.Encoding.GetEncoding(strcharsetTemp).GetString(bytes)
                        Catch ex2 As Exception
                            ' When both attempts fail, the body becomes a notice holding the first
                            ' exception's message, so the constructor itself does not throw.
                            strMailBody = "*******PuffMailerからのメッセージ*******" & vbCrLf & "メールのデコード(Base64)に失敗しました。" & vbCrLf & ex.Message
                        End Try
                    End Try
                ElseIf strEncodingTemp = "7bit" Or strEncodingTemp = "8bit" Or strEncodingTemp = "" Then
                    Dim high1 As Boolean = False
                    ' The ASCII encoder turns any character above 0x7F into "?", so only an ESC
                    ' (0x1B) character can set the flag. The ASCII bytes, escape sequences
                    ' included, are then decoded with the charset, as 7-bit ISO-2022 text with ESC
                    ' shift sequences needs.
                    Dim bytes As Byte() = System.Text.Encoding.GetEncoding("ascii").GetBytes(strMailBody_1)
                    Dim astr As Byte
                    For i As Integer = 0 To bytes.Length - 1
                        astr = bytes(i)
                        If &H1B = astr OrElse &H80 <= astr Then
                            high1 = True
                            strMailBody = System.Text.Encoding.GetEncoding(strcharsetTemp).GetString(bytes)
                            Exit For
                        End If
                    Next

                    ' Text without ESC is kept exactly as received.
                    If high1 = False Then
                        strMailBody = strMailBody_1

                        ' And binds tighter than Or, so this means utf-8 with encoding "7bit" or
                        ' utf-8 with no encoding; such text is reported through Mail8bit together
                        ' with its charset.
                        If strEncodingTemp = "7bit" And strcharsetTemp = "utf-8" Or strEncodingTemp = "" And strcharsetTemp = "utf-8" Then
                            boo8bit = True
                            str8bitCharset = strcharsetTemp
                        End If
                    End If
                Else
                    ' Any other encoding name leaves the body undecoded.
                    strMailBody = strMailBody_1
                End If
            End If

        Else
            'マルチパート
            Try
                '20060214複数のマルチパート入れ子対応
                Dim strTemp As String = ""
                strBoundary = mo.boundary
                strMailBodyTemp = strMailBody_1
                ' Appending a closing marker when none exists makes sure the loop reaches a
                ' segment with no further marker.
                If strMailBodyTemp.IndexOf("--" & strBoundary & "--") = -1 Then
                    strMailBodyTemp = strMailBodyTemp & "--" & strBoundary & "--"
                End If
                Dim mo2 As MailOpen = Nothing
                Dim STmp1 As String = ""
                Dim STmp2 As String = ""
                While strMailBodyTemp <> ""
                    STmp1 = ""
                    STmp2 = ""
                    ' Each pass takes the text before the next "--boundary" marker as a part and
                    ' keeps everything after the marker for the next pass. For "pre--B", a CRLF
                    ' and "A--B--" with boundary "B", the first pass yields "pre", the second a
                    ' CRLF plus "A" with "--" left over, and the third finds no marker, so both
                    ' pieces are empty and the loop stops.
                    Dim i As Integer = strMailBodyTemp.IndexOf("--" & strBoundary)

                    If i > -1 Then
                        STmp1 = strMailBodyTemp.Substring(0, i)
                        ' The length argument covers the rest of the string after the marker, so
                        ' STmp2 is always shorter than the input and the loop makes progress.
                        STmp2 = strMailBodyTemp.Substring(i + strBoundary.Length + 2, strMailBodyTemp.Length - STmp1.Length - strBoundary.Length - 2)
                    End If

                    ' Blank segments, such as the CRLF between consecutive markers or the "--"
                    ' closing tail, are skipped. Text before the first marker is parsed like any
                    ' part and only counts if MailOpen finds a body in it.
                    If Trim(STmp1) <> "" Then
                        ' MailOpen splits each part into its own header fields and body; parts
                        ' with an empty body are ignored entirely.
                        mo2 = New MailOpen(STmp1, "", "")
                        If mo2.body <> "" Then
                            If mo2.encoding = "8bit" Then
                                boo8bit = True
                                str8bitCharset = mo2.charset
                            End If
                            If mo2.boundary <> "" Then
                                ' A part with its own boundary is decoded recursively with the
                                ' same selection list. Its text, HTML, names and content IDs are
                                ' then appended to this instance's.
                                Dim dm1 As New DecodeMail2(mo2, strAttachOpen)
                                strBodyAll &= dm1.MailBody
                                strHTMLAll &= dm1.MailBodyHTML
                                PVstrAttachNames &= dm1.AttachNames & " "
                                PVstrAttachNamesJ &= dm1.AttachNamesJ & " "
                                PVstrContentIDs &= dm1.ContentIDS & " "
                                dm1.Dispose()
                                dm1 = Nothing

                            Else
                                ' And binds before Or here. A part is an attachment if its
                                ' disposition is attachment, if it is HTML, or if it has a
                                ' non-empty type other than text/plain together with a name or
                                ' filename. An image/png with a filename qualifies; text/plain
                                ' with a filename but no attachment disposition is read as body
                                ' text.
                                If mo2.disposition.ToLower = "attachment" OrElse mo2.contenttype.ToLower = "text/html" OrElse mo2.contenttype.ToLower <> "text/plain" And mo2.contenttype <> "" And Not (mo2.name = "" And mo2.filename = "") Then
                                    Dim strA As String
                                    ' The name parameter wins over filename. With neither, the
                                    ' names tempfilename0.txt, tempfilename1.txt and so on are
                                    ' generated, and any HTML part is always named temp.html.
                                    If mo2.name = "" Then
                                        strA = mo2.filename
                                    Else
                                        strA = mo2.name
                                    End If
                                    If mo2.name = "" And mo2.filename = "" Then
                                        strA = "tempfilename" & NoNameAttachCount.ToString & ".txt"
                                        NoNameAttachCount += 1
                                    End If
                                    If mo2.contenttype.ToLower = "text/html" Then
                                        strA = "temp.html"
                                    End If
                                    strA = strA.Replace(" ", "_").Replace(",", "_")
                                    Try
                                        ' GetFileName strips any directory part, so "dir/a.png"
                                        ' gives "a.png"; if it throws, the name is kept as it is.
                                        strA = IO.Path.GetFileName(strA)
                                    Catch ex As Exception
                                    End Try
                                    ' Every attachment's name and content ID are recorded here
                                    ' whether or not it is selected; only the sized list below is
                                    ' limited by strAttachOpen.
                                    PVstrAttachNames &= strA & " "
                                    PVstrContentIDs &= mo2.contentID & " "
                                    If strAttachOpen = "" Or Array.IndexOf(strOpen, strA) > -1 Then


                                        Dim strTempCharset As String
                                        Dim strTempencoding As String
                                        Dim bytes2 As Byte()
                                        Dim strCount As String
                                        ' Same size measurement as the single-part HTML path: raw
                                        ' ASCII when there is no encoding or charset, otherwise
                                        ' decoding by encoding, with DEFAULTCHARSET and
                                        ' DEFAULTMIME as fallbacks.
                                        If mo2.encoding = "" And mo2.charset = "" Then
                                            '英語以外
                                            bytes2 = System.Text.Encoding.ASCII.GetBytes(mo2.body)
                                        Else
                                            If mo2.charset <> "" Then
                                                strTempCharset = mo2.charset
                                            Else
                                                strTempCharset = DEFAULTCHARSET
                                            End If
                                            If mo2.encoding <> "" Then
                                                strTempencoding = mo2.encoding
                                            Else
                                                strTempencoding = DEFAULTMIME
                                            End If


                                            Select Case strTempencoding
                                                Case "base64"
                                                    Try
                                                        bytes2 = Convert.FromBase64String(mo2.body)
                                                    Catch ex As Exception
                                                        Try
                                                            Dim strBody As String = mo2.body.Replace(vbCrLf, "")

                                                            Dim y As Integer = strBody.Length Mod 4
                                                            bytes2 = Convert.FromBase64String(strBody.Substring(0, strBody.Length - y))

                                                        Catch ex2 As Exception
                                                            bytes2 = System.Text.Encoding.ASCII.GetBytes(mo2.body)
                                                        End Try
                                                    End Try

                                                Case "quoted-printable"
                                                    bytes2 = System.Text.Encoding.GetEncoding(strTempCharset).GetBytes(DecodeQuotedPrintable(mo2.body, strTempCharset))
                                                Case Else
                                                    '7bit,8bit''
                                                    Try
                                                        bytes2 = Convert.FromBase64String(mo2.body)
                                                    Catch ex As Exception
                                                        Try
                                                            Dim strBody As String = mo2.body.Replace(vbCrLf, "")
                                                            Dim y As Integer = strBody.Length Mod 4
                                                            bytes2 = Convert.FromBase64String(strBody.Substring(0, strBody.Length - y))
                                                        Catch ex2 As Exception
                                                            bytes2 = System.Text.Encoding.ASCII.GetBytes(mo2.body)
                                                        End Try
                                                    End Try
                                            End Select
                                        End If

                                        strCount = ""
                                        If bytes2.Count >= 1000 AndAlso bytes2.Count < 1000000 Then
                                            If bytes2.Count < 100000 Then
                                                strCount = "(" & Format(CSng(bytes2.Count / 1000), "0.0") & "KB)"
                                            Else
                                                strCount = "(" & CLng(bytes2.Count / 1000) & "KB)"
                                            End If
                                        ElseIf bytes2.Count >= 1000000 AndAlso bytes2.Count < 1000000000 Then
                                            If bytes2.Count < 100000000 Then
                                                strCount = "(" & Format(CSng(bytes2.Count / 1000000), "0.0") & "MB)"
                                            Else
                                                strCount = "(" & CLng(bytes2.Count / 1000000) & "MB)"
                                            End If
                                        ElseIf bytes2.Count >= 1000000000 Then
                                            If bytes2.Count < 100000000000 Then
                                                strCount = "(" & Format(CSng(bytes2.Count / 1000000000), "0.0") & "GB)"
                                            Else
                                                strCount = "(" & Format(CLng(bytes2.Count / 1000000000), "0.0") & "GB)"
                                            End If
                                        Else
                                            strCount = "(" & bytes2.Count & "B)"
                                        End If

                                        PVstrAttachNamesJ &= strA & strCount & " "
                                        bytes2 = Nothing
                                    End If
                                Else
                                    ' Non-attachment parts are decoded into body text. The
                                    ' encoding is used as given, so an empty one goes to the 7bit
                                    ' case rather than to DEFAULTMIME.
                                    Dim mtype As String = ""
                                    Dim mEncoding As String = ""
                                    Dim StrTemp1 As Char() = mo2.body.ToCharArray

                                    '20060203
                                    If mo2.charset <> "" Then
                                        mtype = mo2.charset
                                    Else
                                        mtype = DEFAULTCHARSET
                                    End If
                                    mEncoding = mo2.encoding

                                    ' Under Option Compare Text these cases match regardless of
                                    ' case, so "Base64" is handled as base64.
                                    Select Case mEncoding
                                        Case "quoted-printable"
                                            strTemp = DecodeQuotedPrintable(mo2.body, mtype)
                                        Case "base64"
                                            Try
                                                Dim bytes As Byte() = Convert.FromBase64String(mo2.body)
                                                strTemp = System.Text.Encoding.GetEncoding(mtype).GetString(bytes)
                                            Catch ex As Exception
                                                Try
                                                    Dim bytes As Byte()
                                                    Dim strBody As String = mo2.body.Replace(vbCrLf, "")

                                                    Dim y As Integer = strBody.Length Mod 4
                                                    bytes = Convert.FromBase64String(strBody.Substring(0, strBody.Length - y))
                                                    strTemp = System.Text.Encoding.GetEncoding(mtype).GetString(bytes)
                                                Catch ex2 As Exception
                                                    ' As in the single-part path, a double failure puts
                                                    ' a notice with the first error into the text
                                                    ' instead of throwing.
                                                    strTemp = "*******PuffMailerからのメッセージ*******" & vbCrLf & "メールのデコード(Base64)に失敗しました。" & vbCrLf & ex.Message
                                                End Try
                                            End Try
                                        Case "7bit", "8bit", ""

                                            Dim high2 As Boolean = False
                                            ' Same ESC scan as the single-part path: only an ESC
                                            ' character leads to charset decoding, otherwise the
                                            ' body is used unchanged.
                                            Dim bytes As Byte() = System.Text.Encoding.GetEncoding("ascii").GetBytes(mo2.body)

                                            Dim astr As Byte
                                            For idx As Integer = 0 To bytes.Length - 1
                                                astr = bytes(idx)
                                                If &H1B = astr OrElse &H80 <= astr Then
                                                    high2 = True
                                                    strTemp = System.Text.Encoding.GetEncoding(mtype).GetString(bytes)
                                                    Exit For
                                                End If
                                            Next

                                            If high2 = False Then
                                                strTemp = mo2.body
                                                If mEncoding = "7bit" And mtype = "utf-8" Or mEncoding = "" And mtype = "utf-8" Then
                                                    boo8bit = True
                                                    str8bitCharset = mtype
                                                End If
                                            End If

                                        Case Else
                                            strTemp = mo2.body
                                    End Select
                                    ' Each decoded part is appended directly, in message order,
                                    ' with no separator between parts.
                                    strBodyAll &= strTemp
                                    If mo2.contenttype = "text/html" Then
                                        strHTMLAll &= strTemp
                                    End If
                                End If
                            End If

                        End If
                        ''20060214
                        strMailBodyTemp = STmp2
                        ' The part is disposed and a full garbage collection is forced after every
                        ' part, which adds time on messages with many parts.
                        mo2.Dispose()
                        mo2 = Nothing
                        GC.Collect()
                    Else
                        strMailBodyTemp = STmp2
                    End If

                End While
                strMailBody = strBodyAll
                strMailBodyHTML = strHTMLAll

            Catch ex As Exception
                ' Any exception inside the loop keeps the text gathered so far and appends a
                ' notice with the error. The name and content-ID lists keep whatever had already
                ' been appended.
                strMailBody = strBodyAll & vbCrLf & vbCrLf & "*******PuffMailerからのメッセージ*******" & vbCrLf & "メールのデコードに失敗しました" & vbCrLf & ex.Message
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Normalizes every line break to CRLF: CRLF and lone CR first become LF, then every LF becomes
    ''' CRLF. So "a", CR, "b", LF, "c", CRLF, "d" reads back with three CRLFs. The result is written
    ''' back to the field, and running the steps again leaves it unchanged.
    ''' </summary>
    Public ReadOnly Property MailBody() As String
        Get
            strMailBody = strMailBody.Replace(vbCrLf, vbLf)
            strMailBody = strMailBody.Replace(vbCr, vbLf)
            strMailBody = strMailBody.Replace(vbLf, vbCrLf)

            Return strMailBody
        End Get
    End Property

    Public ReadOnly Property MailBodyHTML() As String
        Get
            Return strMailBodyHTML
        End Get
    End Property

    Public ReadOnly Property AttachNames() As String
        Get
            ' Trim removes the trailing separator space left by the last appended name.
            Return Trim(PVstrAttachNames)
        End Get
    End Property

    Public ReadOnly Property AttachNamesJ() As String
        Get
            Return Trim(PVstrAttachNamesJ)
        End Get
    End Property

    Public ReadOnly Property ContentIDS() As String
        Get
            Return Trim(PVstrContentIDs)
        End Get
    End Property


    Public ReadOnly Property Mail8bit() As Boolean
        Get
            Return boo8bit
        End Get
    End Property


    Public ReadOnly Property Mail8bitCharset() As String
        Get
            ' Nothing when no case ever set the 8bit flag.
            Return str8bitCharset
        End Get
    End Property


End Class
