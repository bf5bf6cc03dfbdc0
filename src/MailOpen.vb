' Parses one raw mail message, or one MIME part, into header fields and a body. The constructor
' does all of the work: it splits the text at the first blank line, unfolds continuation lines,
' then tests each header line by prefix and fills private fields. Subject, From, To, Cc,
' Return-Path, Reply-To, names and file names are decoded through Decode or DecodeMultiLine with
' the caller's MIME and charset hints, and the Date line is rewritten as a time shifted to +0900.
' The read-only properties return those fields, most of them trimmed and with quotes or
' apostrophes removed; the boundary and contentID getters also write back to their fields. Option
' Compare Text makes the =, <>, > and Select Case string tests in this class case-insensitive.
Option Compare Text
Imports System.Text
Imports System.Text.RegularExpressions
Public Class MailOpen
    Implements IDisposable


    ''' <summary>
    ''' Fields hold the raw parse results and the getters clean them up. Fields declared without ""
    ''' start as Nothing, but the VB = "" tests and Trim$ treat Nothing as empty, so the fallbacks
    ''' below still run for them.
    ''' </summary>
    Private strMessageID As String = ""
    Private strSubject As String = ""
    ''' <summary>
    ''' Receives the normalized date text built from the Date line, or the unconverted pieces when
    ''' conversion fails.
    ''' </summary>
    Private strRdate As String = ""
    ''' <summary>
    ''' Receives the lowercased Date value with quotes removed and one trailing space added, taken
    ''' before any conversion.
    ''' </summary>
    Private strDateRare As String = ""
    Private strFrom As String = ""
    Private strTo As String = ""
    Private strCc As String = ""
    Private strContentType As String = ""
    Private strCharset As String = ""
    Private strBoundary As String
    Private strName As String = ""
    Private strEncoding As String = ""
    Private strDisposition As String = ""
    Private strFileName As String
    Private strReturnPath As String
    Private strReplyTo As String = ""
    Private strContentID As String
    Private strMailHeader As String = ""
    Private strMailBody As String = ""
    Private strReferences As String = ""
    Private strInReplyTo As String

    ''' <summary>
    ''' Receives the Charset and MIME that DecodeMultiLine reports for the Subject line; both stay
    ''' Nothing when the header has no Subject.
    ''' </summary>
    Private PvHeaderCharset As String
    Private PvHeaderMIME As String


    ''' <summary>
    ''' strMIMEH and strCharsetH are passed unchanged to every Decode and DecodeMultiLine call as
    ''' hints.
    ''' </summary>
    Sub New(ByVal strAllMail As String, Optional ByVal strMIMEH As String = "", Optional ByVal strCharsetH As String = "")
        Dim strBeforeLine = ""
        Dim strContentDisposition = ""
        ' Drops exactly the four characters of a leading blank line so that the header/body regex
        ' below does not match an empty header.
        If strAllMail.StartsWith(vbCrLf & vbCrLf) Then
            Try
                strAllMail = strAllMail.Remove(0, 4)
            Catch ex As Exception

            End Try
        End If

        ' Singleline lets . cross line ends, and the lazy header group stops at the first CRLF
        ' CRLF. If there is no blank line at all, the match fails, header and body both become
        ' empty, and no field is set.
        Dim MatchList As Match = Regex.Match(strAllMail, "^(?<header>.*?)\r\n\r\n(?<body>.*)$", RegexOptions.Singleline)
        strMailHeader = MatchList.Groups("header").Value
        strMailBody = MatchList.Groups("body").Value
        ' Unfolds continuation lines: a CRLF followed by whitespace becomes a single space, so a
        ' folded header reaches the loop as one line.
        Dim strTempMailHeader As String = Regex.Replace(strMailHeader, "\r\n\s+", " ")
        ' CRLF is mapped to LF before the split so that bare LF line ends also separate lines.
        Dim strLine As String() = (strTempMailHeader.Replace(vbNewLine, vbLf).Split(vbLf))
        ' Each header test is a separate If, so a repeated header overwrites the earlier value.
        ' The boundary test further down runs on every line, not only on Content-Type.
        For Each strLineText As String In strLine
            If strLineText.ToLower.StartsWith("message-id:") Then
                ' 11 is the length of "message-id:"; the value keeps its leading space, and the
                ' getters trim it.
                strMessageID = strLineText.Substring(11, strLineText.Length() - 11)
            End If
            If strLineText.ToLower.StartsWith("subject:") Then
                strSubject = strLineText.Substring(8, strLineText.Length() - 8)
                ' The decoder's Charset and MIME are kept as well and exposed through
                ' HeaderCharset and HeaderMIME.
                Dim DML As New DecodeMultiLine(strSubject, strMIMEH, strCharsetH)
                strSubject = DML.DecodedText
                strSubject = strSubject.Replace(vbCr, "")
                strSubject = strSubject.Replace(vbLf, "")
                PvHeaderCharset = DML.Charset
                PvHeaderMIME = DML.MIME
                DML.Dispose()
            End If
            If strLineText.ToLower.StartsWith("from:") Then
                ' Quotes are removed before the 5-character "from:" prefix is cut, so display
                ' names lose their quotes; To does the same, but Cc keeps its quotes.
                strFrom = strLineText.Replace("""", "")
                strFrom = strFrom.Substring(5, strFrom.Length() - 5)
                strFrom = Decode(strFrom, strMIMEH, strCharsetH)
                strFrom = strFrom.Replace(vbCr, "")
                strFrom = strFrom.Replace(vbLf, "")
            End If
            If strLineText.ToLower.StartsWith("to:") Then
                strTo = strLineText.Replace("""", "")
                strTo = strTo.Substring(3, strTo.Length() - 3)
                strTo = Decode(strTo, strMIMEH, strCharsetH)

                strTo = strTo.Replace(vbCr, "")
                strTo = strTo.Replace(vbLf, "")
            End If
            If strLineText.ToLower.StartsWith("cc:") Then
                strCc = strLineText.Substring(3, strLineText.Length() - 3)
                strCc = Decode(strCc, strMIMEH, strCharsetH)
                strCc = strCc.Replace(vbCr, "")
                strCc = strCc.Replace(vbLf, "")
            End If
            If strLineText.ToLower.StartsWith("return-path:") Then
                strReturnPath = strLineText.Substring(12, strLineText.Length() - 12)
                strReturnPath = Decode(strReturnPath, strMIMEH, strCharsetH)
                strReturnPath = strReturnPath.Replace(vbCr, "")
                strReturnPath = strReturnPath.Replace(vbLf, "")
            End If
            If strLineText.ToLower.StartsWith("reply-to:") Then
                strReplyTo = strLineText.Substring(9, strLineText.Length() - 9)
                strReplyTo = Decode(strReplyTo, strMIMEH, strCharsetH)
                strReplyTo = strReplyTo.Replace(vbCr, "")
                strReplyTo = strReplyTo.Replace(vbLf, "")
            End If
            If strLineText.ToLower.StartsWith("references:") Then
                strReferences = strLineText.Substring(11, strLineText.Length() - 11)
            End If
            If strLineText.ToLower.StartsWith("in-reply-to:") Then
                strInReplyTo = strLineText.Substring(12, strLineText.Length() - 12)
            End If
            If strLineText.ToLower.StartsWith("date:") Then
                ' The line is lowercased, so the month and zone tests below only need lowercase
                ' cases.
                MatchList = Regex.Match(strLineText.ToLower, "^date:(?<date>.*?)$", RegexOptions.Singleline)
                Dim strWork As String
                ' The added space lets the final \s in the patterns below match when no zone
                ' follows the time, which leaves zone empty. It also keeps Substring(0, 1) from
                ' failing on an empty value.
                strWork = Trim$(MatchList.Groups("date").Value.Replace("""", "")) + " "
                strDateRare = strWork
                ' Under Option Compare Text a letter such as the "m" of a leading weekday "mon,"
                ' sorts after "a", which selects the pattern that skips through the comma. A
                ' leading digit sorts before "a", so the value is read from the day onward.
                If strWork.Substring(0, 1) > "a" Then
                    MatchList = Regex.Match(strWork.ToLower, "^.*?,\s+(?<dd>.*?)\s(?<mm>.*?)\s(?<yy>.*?)\s(?<time>.*?)\s(?<zone>.*$)", RegexOptions.Singleline)
                Else
                    MatchList = Regex.Match(strWork.ToLower, "^(?<dd>.*?)\s(?<mm>.*?)\s(?<yy>.*?)\s(?<time>.*?)\s(?<zone>.*$)", RegexOptions.Singleline)
                End If
                Dim strANS As String = ""
                ' Anything other than the twelve month names gives "??", which later makes CInt
                ' throw and sends control to the Catch fallback.
                Select Case MatchList.Groups("mm").Value
                    Case "jan" : strANS = "01"
                    Case "feb" : strANS = "02"
                    Case "mar" : strANS = "03"
                    Case "apr" : strANS = "04"
                    Case "may" : strANS = "05"
                    Case "jun" : strANS = "06"
                    Case "jul" : strANS = "07"
                    Case "aug" : strANS = "08"
                    Case "sep" : strANS = "09"
                    Case "oct" : strANS = "10"
                    Case "nov" : strANS = "11"
                    Case "dec" : strANS = "12"
                    Case Else : strANS = "??"
                End Select

                If Trim$(MatchList.Groups("zone").Value) <> "" Then
                    Try
                        Dim strZoneW As String = Trim$(MatchList.Groups("zone").Value)
                        ' Only the first token of the zone is used, so a trailing comment such as
                        ' "(utc)" is dropped before CInt.
                        Dim intP = strZoneW.IndexOf(" ")
                        If intP > -1 Then
                            strZoneW = Trim(strZoneW.Substring(0, intP))
                        End If
                        ' CInt turns "+0900" into 900 and "-0500" into -500; a named zone such as
                        ' "gmt" throws and reaches the Catch.
                        Dim intZone = CInt(strZoneW)
                        If intZone = 900 Then
                            ' A +0900 time is copied through unconverted; Right("0" + dd, 2) pads
                            ' the day, so "5" becomes "05".
                            strRdate = MatchList.Groups("yy").Value + "/" + strANS + "/" + Right("0" + MatchList.Groups("dd").Value, 2) _
                        + " " + MatchList.Groups("time").Value
                        Else
                            Dim mTime As String() = Trim$(MatchList.Groups("time").Value).Split(":")
                            Dim dateValueA As New DateTime(CInt(MatchList.Groups("yy").Value),
                                                            CInt(strANS), CInt(MatchList.Groups("dd").Value),
                                                            CInt(mTime(0)), CInt(mTime(1)), CInt(mTime(2)))
                            ' Shifts the time to +0900 by reading the zone as HHMM. For +0000,
                            ' 900/100 gives 9 hours and 0 minutes. For -0500, 1400 gives 14 hours.
                            ' For +0530, 370/100 = 3.7, which CInt rounds to 4, and intMM = 370 -
                            ' 400 = -30, so the span is 4h - 30m = 3h30m.
                            Dim intHH As Integer = CInt((900 - intZone) / 100)
                            Dim intMM As Integer = (900 - intZone) - (intHH * 100)
                            Dim intTimeSpan As New TimeSpan(0, intHH, intMM, 0)
                            ' Because the span is added to a DateTime before formatting, overflow
                            ' past midnight carries into the date.
                            strRdate = Format(dateValueA + intTimeSpan, "yyyy/MM/dd HH:mm:ss")
                        End If
                    Catch ex As Exception
                        ' Any parse failure (unknown month, non-numeric zone, malformed time or
                        ' invalid day) falls back to the unconverted pieces in the same layout as
                        ' the +0900 case.
                        strRdate = MatchList.Groups("yy").Value + "/" + strANS + "/" + Right("0" + MatchList.Groups("dd").Value, 2) _
                        + " " + MatchList.Groups("time").Value
                    End Try
                Else
                    ' When there is no zone text, the time is not shifted.
                    strRdate = MatchList.Groups("yy").Value + "/" + strANS + "/" + Right("0" + MatchList.Groups("dd").Value, 2) _
                +
                        " " + MatchList.Groups("time").Value
                End If
            End If

            If strLineText.ToLower.StartsWith("content-type:") Then
                ' Each semicolon-separated piece is read as key:value or key=value. The key is
                ' lowercased before matching, while the value keeps its case, quotes and spaces
                ' for the getters to clean. For example, charset="UTF-8" stores "UTF-8" with its
                ' quotes, and the charset getter returns UTF-8.
                Dim mList = strLineText.Split(";")
                For Each strBuf In mList
                    Dim strC = Trim(strBuf)
                    Dim intN = strC.IndexOf(":")
                    Dim Ei = strC.IndexOf("=")
                    ' A piece is tested both ways; "boundary=a:b" fails the ":" split because the
                    ' key "boundary=a" matches no case, then matches on "=".
                    If intN > -1 Then
                        Select Case strC.ToLower.Substring(0, intN)
                            Case "content-type" : strContentType = strC.Substring(intN + 1, strC.Length - intN - 1)
                            Case "charset" : strCharset = strC.Substring(intN + 1, strC.Length - intN - 1)
                            Case "name" : strName = strC.Substring(intN + 1, strC.Length - intN - 1)
                            Case "boundary" : strBoundary = strC.Substring(intN + 1, strC.Length - intN - 1)
                        End Select
                    End If
                    If Ei > -1 Then
                        Select Case strC.ToLower.Substring(0, Ei)
                            Case "content-type" : strContentType = strC.Substring(Ei + 1, strC.Length - Ei - 1)
                            Case "charset" : strCharset = strC.Substring(Ei + 1, strC.Length - Ei - 1)
                            Case "name" : strName = strC.Substring(Ei + 1, strC.Length - Ei - 1)
                            Case "boundary" : strBoundary = strC.Substring(Ei + 1, strC.Length - Ei - 1)
                        End Select
                    End If
                Next

                ' The regex fallbacks run only when the split loop left a field empty, and because
                ' they read the lowercased line, values found here lose their case.
                If strContentType = "" Then
                    MatchList = Regex.Match(strLineText.ToLower, "^.*content-type:(?<contenttype>.*?);\s*.*$", RegexOptions.Singleline)
                    strContentType = MatchList.Groups("contenttype").Value
                End If
                If strCharset = "" Then
                    ' This pattern needs a semicolon after the charset; if it yields nothing, the
                    ' next pattern takes the rest of the line.
                    MatchList = Regex.Match(strLineText.ToLower, "^.*\scharset=(?<charset>.*?);\s*.*$", RegexOptions.Singleline)
                    If strCharset = "" Then
                        strCharset = Trim$(MatchList.Groups("charset").Value.Replace("""", ""))
                        If strCharset = "" Then
                            MatchList = Regex.Match(strLineText.ToLower, "^.*\scharset=(?<charset>.*)$", RegexOptions.Singleline)
                            strCharset = MatchList.Groups("charset").Value
                        End If
                    End If
                End If
                If strName = "" Then
                    MatchList = Regex.Match(strLineText.ToLower, "^.*\sname=(?<name>.*)$", RegexOptions.Singleline)
                    ' Searches for "name= ", then "name =", then "name = ", and adds the length of
                    ' the text found (6, 6 or 7) to point past it. The rest of the original-case
                    ' line becomes the name; if none is found, strName stays empty.
                    Dim intN = strLineText.ToLower.IndexOf("name= ")
                    If intN = -1 Then
                        intN = strLineText.ToLower.IndexOf("name =")
                        If intN = -1 Then
                            intN = strLineText.ToLower.IndexOf("name = ")
                            If intN = -1 Then
                            Else
                                intN += 7
                            End If
                        Else
                            intN += 6
                        End If
                    Else
                        intN += 6

                    End If
                    If intN > -1 Then
                        strName = strLineText.Substring(intN, strLineText.Length - intN)
                    End If

                End If
                ' The name loses its quotes and, if non-empty, is decoded with the caller's hints.
                strName = strName.Replace("""", "")
                If strName <> "" Then
                    Dim DML As New DecodeMultiLine(strName, strMIMEH, strCharsetH)
                    strName = DML.DecodedText
                End If

                If strBoundary = "" Then
                    MatchList = Regex.Match(strLineText.ToLower, "^.*\sboundary=(?<boundary>.*)$", RegexOptions.Singleline)
                    Dim intN = strLineText.ToLower.IndexOf("boundary=")
                    ' Takes the original-case text after "boundary=" to the end of the line, but
                    ' only when it occurs past the line's first character.
                    If intN > 0 Then
                        strBoundary = strLineText.Substring(intN + 9, strLineText.Length - (intN + 9))
                    End If
                End If
            End If

            ' Fills strBoundary only if it is still empty. A line starting with "boundary=" gives
            ' the rest of the line; otherwise the value runs from after "boundary=" to the next
            ' semicolon or the end of the line.
            If Trim(strLineText).ToLower.IndexOf("boundary=") > -1 Then
                Dim wk As String
                wk = strLineText.Replace("""", "")
                If Trim(wk).ToLower.StartsWith("boundary=") Then
                    If strBoundary = "" Then
                        strBoundary = Trim(wk).Substring(9, Trim(wk).Length - 9)
                    End If
                Else
                    If strBoundary = "" Then
                        Dim intN = strLineText.IndexOf("boundary=")
                        Dim intP = wk.Length
                        ' If the search start lies beyond wk, IndexOf throws; the empty Catch
                        ' leaves intP at the length of wk.
                        Try
                            If wk.IndexOf(";", intN + 9) > -1 Then
                                intP = wk.IndexOf(";", intN + 9)
                            End If
                        Catch ex As Exception

                        End Try

                        strBoundary = wk.Substring(intN + 9, intP - (9 + intN))
                    End If

                End If
            End If
            If strLineText.ToLower.StartsWith("content-transfer-encoding:") Then
                ' The value is lowercased and may keep a leading space, which the encoding getter
                ' trims.
                MatchList = Regex.Match(strLineText.ToLower, "^content-transfer-encoding:(?<encoding>.*?)$", RegexOptions.Singleline)
                strEncoding = MatchList.Groups("encoding").Value.Replace("""", "")
            End If
            If strLineText.ToLower.StartsWith("content-disposition:") Then
                ' This first pass reads the disposition and filename from the lowercased line when
                ' a filename parameter follows; the filename is then read again below in its
                ' original case.
                MatchList = Regex.Match(strLineText.ToLower, "^content-disposition:(?<disposition>.*?);\s*filename=(?<filename>.*)$", RegexOptions.Singleline)
                strDisposition = Trim$(MatchList.Groups("disposition").Value.Replace("""", ""))
                strFileName = Trim$(MatchList.Groups("filename").Value.Replace("""", ""))
                Dim intN = strLineText.ToLower().IndexOf("filename")
                If intN > -1 Then
                    ' Adding 9 skips "filename" and the character after it, normally "=". The
                    ' value is then cut at the next semicolon, so filename="Report.pdf"; size=10
                    ' yields Report.pdf after quote removal.
                    strFileName = strLineText.Substring(intN + 9, strLineText.Length - (intN + 9))
                    If strFileName.IndexOf(";") > -1 Then
                        strFileName = strFileName.Substring(0, strFileName.IndexOf(";"))

                    End If
                    strFileName = strFileName.Replace("""", "")

                    If strFileName <> "" Then
                        Dim DML As New DecodeMultiLine(strFileName, strMIMEH, strCharsetH)
                        strFileName = DML.DecodedText
                    End If

                End If
                ' When no filename parameter matched above, the whole lowercased value after
                ' "content-disposition:" becomes the disposition, for example " inline".
                MatchList = Regex.Match(strLineText.ToLower, "^content-disposition:(?<disposition>.*?)$", RegexOptions.Singleline)
                If strDisposition = "" Then
                    strDisposition = MatchList.Groups("disposition").Value.Replace("""", "")
                End If
            End If
            If strLineText.ToLower.StartsWith("content-id:") Then
                ' After quotes are removed, the 11-character prefix is cut and the angle brackets
                ' are stripped, so "Content-ID: <img01@x>" gives img01@x.
                strContentID = strLineText.Replace("""", "")
                strContentID = strContentID.Substring(11, strContentID.Length() - 11)
                strContentID = strContentID.Replace(vbCr, "")
                strContentID = strContentID.Replace(vbLf, "")
                strContentID = strContentID.Replace("<", "")
                strContentID = strContentID.Replace(">", "")
                strContentID = Trim(strContentID)
            End If
            strBeforeLine = strLineText
        Next
        If Trim$(strFileName) = "" And Trim$(strName) = "" And Trim$(strContentID) <> "" Then
            'メールアプリのレスポンスにより画像ファイルに名前がない場合には Content-ID を仮ファイル名とする。
            strFileName = Trim$(strContentID)
            Select Case Trim$(strContentType).ToLower
                Case "image/gif" : strFileName += ".gif"
                Case "image/png", "image/x-png" : strFileName += ".png"
                Case "image/jpg", "image/jpeg" : strFileName += ".jpg"
                Case "image/tiff", "image/tif" : strFileName += ".tif"
                Case "image/x-bmp", "image/x-ms-bmp" : strFileName += ".bmp"
            End Select
        End If

    End Sub

    Public ReadOnly Property MessageID() As String
        Get
            ' Removes both quote kinds, whereas MessageID_2 only trims.
            Return Trim$(strMessageID).Replace("""", "").Replace("'", "")
        End Get
    End Property
    Public ReadOnly Property MessageID_2() As String
        Get
            Return Trim$(strMessageID)
        End Get
    End Property
    Public ReadOnly Property subject() As String
        Get
            Return strSubject
        End Get
    End Property
    Public ReadOnly Property from() As String
        Get
            ' From, to1 and Cc trim and remove apostrophes; of these, only Cc can still contain
            ' double quotes, because From and To lost theirs during parsing.
            Return Trim$(strFrom).Replace("'", "")
        End Get
    End Property
    Public ReadOnly Property to1() As String
        Get
            Return Trim$(strTo).Replace("'", "")
        End Get
    End Property
    Public ReadOnly Property Cc As String
        Get
            Return Trim$(strCc).Replace("'", "")
        End Get
    End Property

    Public ReadOnly Property rdate() As String
        Get
            Return strRdate
        End Get
    End Property
    Public ReadOnly Property DateRare() As String
        Get
            ' Returns the value in lowercase with a trailing space, exactly as it was stored
            ' before date conversion.
            Return strDateRare
        End Get
    End Property
    Public ReadOnly Property contenttype() As String
        Get
            Return Trim$(strContentType).Replace("""", "").Replace("'", "")
        End Get
    End Property
    Public ReadOnly Property boundary() As String
        Get
            ' Writes the cleaned value back to strBoundary: trimmed, double quotes removed, and
            ' one apostrophe stripped from each end. Repeated calls therefore return the same text
            ' unless it was wrapped in several apostrophes.
            strBoundary = Trim$(strBoundary).Replace("""", "")
            If strBoundary.StartsWith("'") Then
                strBoundary = strBoundary.Substring(1, strBoundary.Length - 1)
            End If
            If strBoundary.EndsWith("'") Then
                strBoundary = strBoundary.Substring(0, strBoundary.Length - 1)
            End If
            Return strBoundary
        End Get
    End Property

    Public ReadOnly Property encoding() As String
        Get
            Return Trim$(strEncoding).Replace("""", "").Replace("'", "")
        End Get
    End Property
    Public ReadOnly Property disposition() As String
        Get
            Return Trim$(strDisposition).Replace("""", "").Replace("'", "")
        End Get
    End Property
    Public ReadOnly Property filename() As String
        Get
            Dim w As String
            w = Trim$(strFileName).Replace("""", "").Replace("'", "")
            Return w

        End Get

    End Property
    Public ReadOnly Property name As String
        Get
            Dim w As String
            w = Trim(strName).Replace("""", "").Replace("'", "")
            Return w
        End Get
    End Property
    Public ReadOnly Property returnpath() As String
        Get
            Return Trim$(strReturnPath)
        End Get
    End Property
    Public ReadOnly Property replyto() As String
        Get
            Return Trim$(strReplyTo)
        End Get
    End Property
    Public ReadOnly Property contentID As String
        Get
            ' An empty or Nothing Content-ID is stored as "X", so the field keeps "X" after the
            ' first read; the constructor's file-name fallback has already run by then and is not
            ' affected.
            If strContentID = "" Then
                strContentID = "X"
            End If
            Return Trim$(strContentID)
        End Get

    End Property
    Public ReadOnly Property header() As String
        Get
            Return strMailHeader
        End Get
    End Property
    Public ReadOnly Property body() As String
        Get
            Return strMailBody
        End Get
    End Property
    Public ReadOnly Property charset() As String
        Get
            ' Removes quotes, apostrophes and every "3D", so a quoted-printable remnant such as
            ' 3D"utf-8" becomes utf-8.
            Return Trim$(strCharset).Replace("""", "").Replace("'", "").Replace("3D", "")
        End Get
    End Property
    Public ReadOnly Property HeaderCharset() As String
        Get
            ' Returns Nothing when the header had no Subject line; HeaderMIME behaves the same
            ' way.
            Return PvHeaderCharset
        End Get
    End Property
    Public ReadOnly Property HeaderMIME() As String
        Get
            Return PvHeaderMIME
        End Get
    End Property
    Public ReadOnly Property References As String
        Get
            Return strReferences
        End Get
    End Property
    Public ReadOnly Property InReplyTo As String
        Get
            Return strInReplyTo
        End Get
    End Property

    ''' <summary>
    ''' Releases nothing, so calling it has no effect on the parsed fields.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose

    End Sub
End Class
