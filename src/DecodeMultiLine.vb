' Decodes a mail header value that may hold RFC 2047 encoded words of the form
' =?charset?B|Q?text?= into plain text. The constructor does all the work, matching one encoded
' word per loop pass and carrying the rest of the string forward. Base64 words are decoded at once
' through Converter. Consecutive quoted-printable words are buffered and decoded together with the
' charset of the last one. A non-empty caller MIME or charset overrides what each word declares,
' and the properties return the results, the charset and MIME being those of the last segment that
' set them.
Option Compare Text

Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Web

' Decode the multiline header 
Public Class DecodeMultiLine : Implements IDisposable
    Private PvCharset As String = ""    'Charset of encoded text
    Private PvMIME As String = ""       'MIME of encoded text
    Private PvDecoded As String = ""    'Decoded text
    ''' <summary>
    ''' Set only at the end of the constructor, by decoding everything collected from
    ''' non-quoted-printable words as a single string.
    ''' </summary>
    Private PvDecoded2 As String = ""   'Decoded text (Not decoded quoted-printable text)

    Public Sub Dispose() Implements System.IDisposable.Dispose
    End Sub

    Public Sub New(ByVal strEncodedPara As String, ByVal pMIME As String, ByVal pCharset As String)
        Dim pvPara As String = strEncodedPara

        ' Back-to-back words such as "=?x?B?QQ==?==?x?B?Qg==?=" become "=?x?B?QQ==?=
        ' =?x?B?Qg==?=", so a closing "?=" cannot run into the next opening "=?".
        pvPara = strEncodedPara.Replace("?==?", "?= =?")
        ' SB is the decoded output, SB2 collects non-QP encoded text, SBTemp holds
        ' quoted-printable text not yet decoded, and strPrevCharset is the charset that SBTemp
        ' will be decoded with.
        Dim SB As New StringBuilder, SB2 As New StringBuilder, SBTemp As New StringBuilder, strPrevCharset As String = ""
        Do Until pvPara = ""
            Dim RX As New Regex("^(?<preascii>.*?)(?:=\?(?<charset>.+?)\?(?<encoding>.+?)\?(?<encodedtext>.+?)\?=)+(?<postascii>.*?)$")
            Dim RM As Match = RX.Match(pvPara)

            ' A failed match leaves every group empty, so this branch handles text with no
            ' complete encoded word.
            If (RM.Groups("charset").Value = "" OrElse RM.Groups("encoding").Value = "") _
                        OrElse RM.Groups("encodedtext").Value = "" Then
                '該当する文字コードがない場合、それ以前の文字コード付doデコードした文字列を連結し、
                If SBTemp.ToString() <> "" Then
                    Dim strTemp As String = ""
                    strTemp = SBTemp.ToString()
                    ' Forces an even length: "abc" gets "=" appended to give "abc=", while "ab="
                    ' loses its "=" to give "ab". Even lengths pass unchanged.
                    If strTemp.Length Mod 2 > 0 AndAlso Not strTemp.EndsWith("=") Then strTemp &= "="
                    If strTemp.Length Mod 2 > 0 AndAlso strTemp.EndsWith("=") Then strTemp = strTemp.Substring(0, strTemp.Length - 1)
                    SB.Append(Converter(strTemp, "quoted-printable", strPrevCharset))
                End If
                SBTemp.Clear()
                'まだデコードしていない文字列を連結する。
                If Trim(pvPara) <> "" And RM.Groups("encodedtext").Value = "" Then
                    ' The caller's charset wins, otherwise DEFAULTCHARSET is used; MIME is chosen
                    ' the same way from pMIME and DEFAULTMIME.
                    If pCharset <> "" Then
                        PvCharset = pCharset
                    ElseIf (Not RM.Groups("charset").Value = "") Then
                        PvCharset = RM.Groups("charset").Value
                    Else
                        PvCharset = DEFAULTCHARSET
                    End If
                    If pMIME <> "" Then
                        PvMIME = pMIME
                    ElseIf (Not RM.Groups("encoding").Value = "") Then
                        If RM.Groups("encoding").Value.ToLower() = "b" Then
                            PvMIME = "base64"
                        ElseIf RM.Groups("encoding").Value.ToLower() = "q" Then
                            PvMIME = "quoted-printable"
                        Else
                            PvMIME = DEFAULTMIME
                        End If
                    Else
                        PvMIME = DEFAULTMIME
                    End If
                    ' Plain text under quoted-printable joins the pending buffer, so it is decoded
                    ' in order with any preceding Q words.
                    If PvMIME = "quoted-printable" Then
                        SBTemp.Append(pvPara)
                        strPrevCharset = PvCharset
                    ElseIf pMIME <> "" Then
                        ' A MIME forced by the caller is applied to the whole remaining text.
                        SB.Append(Converter(pvPara, PvMIME, PvCharset))
                    Else
                        ' The text's bytes are re-read with PvCharset if any byte is ESC (27) or
                        ' above 127; otherwise the text is appended unchanged.
                        Dim Found As Boolean = False

                        Dim byteEnc() As Byte = System.Text.Encoding.GetEncoding("ascii").GetBytes(pvPara)
                        Dim intByte As Byte
                        For intIndex As Integer = 0 To byteEnc.Length - 1
                            intByte = byteEnc(intIndex)
                            If intByte = 27 OrElse intByte > 127 Then
                                Found = True
                                SB.Append(System.Text.Encoding.GetEncoding(PvCharset).GetString(byteEnc))
                                Exit For
                            End If
                        Next
                        If Found = False Then SB.Append(pvPara)
                    End If
                Else
                    SB.Append(pvPara)
                End If
            Else
                ' A full encoded word matched. The letter B or Q selects the method
                ' case-insensitively, and any other letter falls back to DEFAULTMIME.
                PvCharset = ""
                PvMIME = ""
                If pCharset <> "" Then
                    PvCharset = pCharset
                Else
                    PvCharset = RM.Groups("charset").Value.ToString()
                End If
                If pMIME <> "" Then
                    PvMIME = pMIME
                ElseIf RM.Groups("encoding").Value.ToLower() = "b" Then
                    PvMIME = "base64"
                ElseIf RM.Groups("encoding").Value.ToLower() = "q" Then
                    PvMIME = "quoted-printable"
                Else
                    PvMIME = DEFAULTMIME
                End If
                ' Q words are not decoded yet, so the encoded bytes of a run of Q words are
                ' decoded as one sequence.
                If PvMIME = "quoted-printable" Then
                    ' Only non-blank text before the word ends a run. Whitespace between Q words
                    ' is dropped, so the run continues.
                    If Trim(RM.Groups("preascii").Value) <> "" Then
                        If SBTemp.ToString() <> "" Then
                            Dim strTemp As String = SBTemp.ToString()
                            If strTemp.Length Mod 2 > 0 AndAlso Not strTemp.EndsWith("=") Then strTemp &= "="
                            If strTemp.Length Mod 2 > 0 AndAlso strTemp.EndsWith("=") Then strTemp = strTemp.Substring(0, strTemp.Length - 1)
                            SB.Append(Converter(strTemp, "quoted-printable", strPrevCharset))
                            SBTemp.Clear()
                        End If
                        SB.Append(RM.Groups("preascii").Value)
                    End If
                    SBTemp.Append(RM.Groups("encodedtext").Value.ToString())
                    strPrevCharset = PvCharset
                Else
                    ' Any pending quoted-printable text is flushed before this word is decoded,
                    ' which keeps the output in source order.
                    Dim strTemp As String
                    strTemp = ""
                    If SBTemp.ToString() <> "" Then
                        strTemp = SBTemp.ToString()
                        If strTemp.Length Mod 2 > 0 AndAlso Not strTemp.EndsWith("=") Then strTemp &= "="
                        If strTemp.Length Mod 2 > 0 AndAlso strTemp.EndsWith("=") Then strTemp = strTemp.Substring(0, strTemp.Length - 1)
                        SB.Append(Converter(strTemp, "quoted-printable", strPrevCharset))
                        SBTemp.Clear()
                        strPrevCharset = ""
                    End If
                    ' The same even-length adjustment is applied to this word's text before it is
                    ' decoded.
                    strTemp = RM.Groups("encodedtext").Value.ToString()
                    If strTemp.Length Mod 2 > 0 AndAlso Not strTemp.EndsWith("=") Then strTemp &= "="
                    If strTemp.Length Mod 2 > 0 AndAlso strTemp.EndsWith("=") Then strTemp = strTemp.Substring(0, strTemp.Length - 1)
                    ' Text before the word that is only whitespace is dropped, so whitespace
                    ' between encoded words is dropped.
                    SB.Append(If(Trim(RM.Groups("preascii").Value) = "", "", RM.Groups("preascii").Value) & Converter(strTemp, PvMIME, PvCharset))
                    ' Trimmed leading text plus the adjusted encoded text, kept for the PvDecoded2
                    ' decode after the loop.
                    SB2.Append(Trim(RM.Groups("preascii").Value) & strTemp)
                End If
            End If

            ' After a failed match this is empty, which ends the loop.
            pvPara = RM.Groups("postascii").Value
        Loop
        PvDecoded2 = Converter(SB2.ToString(), PvMIME, PvCharset)
        ' Flushes a quoted-printable run that reached the end of the input.
        If SBTemp.ToString() <> "" Then
            Dim strTemp As String = ""
            strTemp = SBTemp.ToString()
            If strTemp.Length Mod 2 > 0 AndAlso Not strTemp.EndsWith("=") Then strTemp &= "="
            If strTemp.Length Mod 2 > 0 AndAlso strTemp.EndsWith("=") Then strTemp = strTemp.Substring(0, strTemp.Length - 1)
            SB.Append(Converter(strTemp, "quoted-printable", strPrevCharset))
        End If
        SBTemp = Nothing
        PvDecoded = SB.ToString()
    End Sub

    ''' <summary>
    ''' Base64 goes through Convert and then the charset. Quoted-printable is rewritten into URL
    ''' encoding and decoded with HttpUtility.UrlDecode. Any other MIME returns the input unchanged,
    ''' and a failure shows a message box and returns "".
    ''' </summary>
    Private Function Converter(ByVal strEncoded As String, ByVal strMIME As String, ByVal strCharset As String) As String
        Dim strReturn As String = ""

        If strMIME.ToLower = "base64" Then
            'Decode the string with base64 method.
            Dim chars() As Char = strEncoded.ToCharArray()
            Dim bytes() As Byte
            Try
                ' Invalid base64 falls back to the raw ASCII bytes of the input.
                bytes = Convert.FromBase64CharArray(chars, 0, chars.Length)
            Catch ex As Exception
                bytes = System.Text.Encoding.ASCII.GetBytes(strEncoded)
            End Try
            Try
                strReturn = System.Text.Encoding.GetEncoding(strCharset).GetString(bytes)
            Catch ex As Exception
                ' An unknown charset name is shown and an empty string is returned, as in the
                ' quoted-printable branch.
                MsgBox("文字の変換に失敗しました。" & strCharset & vbCrLf & ex.Message)
            End Try
        ElseIf strMIME.ToLower = "quoted-printable" Then
            'Decode the string with quoted-printable method.
            Dim pvEncoded As String = strEncoded
            Dim pvLine As Integer = 0
            Dim pvByte As Integer = 0
            Dim pvEncoded2 As String = ""
            Try
                ' CRLF soft breaks are removed before lone CR or LF, so each "=" line break
                ' disappears entirely.
                pvEncoded = pvEncoded.Replace("=" & vbNewLine, "")
                pvEncoded = pvEncoded.Replace("=" & vbCr, "")
                pvEncoded = pvEncoded.Replace("=" & vbLf, "")
                ' "+" is escaped first because UrlDecode turns "+" into a space; "_" then becomes
                ' an encoded space. For example, "a_b+c" becomes "a%20b%2bc", which decodes to "a
                ' b+c".
                pvEncoded = pvEncoded.Replace("+", "=2b")
                pvEncoded = pvEncoded.Replace("_", "=20")
                ' A lone trailing "=" is removed before every "=" becomes "%".
                If pvEncoded.EndsWith("=") Then pvEncoded = pvEncoded.Substring(0, pvEncoded.Length - 1)
                pvEncoded2 = pvEncoded.Replace("=", "%")
                strReturn = HttpUtility.UrlDecode(pvEncoded2, System.Text.Encoding.GetEncoding(strCharset))
            Catch ex As Exception
                MsgBox("文字の変換に失敗しました。(quoted-printable)" & vbCrLf & ex.Message)
            End Try
        Else
            strReturn = strEncoded
        End If

        Return strReturn
    End Function

    ''' <summary>
    ''' Charset used for the last segment that set it, either from the caller or from an encoded
    ''' word.
    ''' </summary>
    Public ReadOnly Property Charset() As String
        Get
            Return PvCharset
        End Get
    End Property

    ''' <summary>
    ''' "base64", "quoted-printable" or DEFAULTMIME, taken from the last segment that set it.
    ''' </summary>
    Public ReadOnly Property MIME() As String
        Get
            Return PvMIME
        End Get
    End Property

    ''' <summary>
    ''' Concatenation of decoded words and the plain text around them, built in the constructor.
    ''' </summary>
    Public ReadOnly Property DecodedText() As String
        Get
            Return PvDecoded
        End Get
    End Property
End Class
