' A test form whose buttons each exercise one routine on values typed into its text boxes and show
' the result in a message box or label. Button1 and Button2 split txtText1 on commas and rebuild a
' list of mail addresses in different shapes. Button3 shifts a date built from six text boxes by
' an hours-and-minutes span. Button4 decodes the text as an encoded header body, and F2 in the
' text box only checks whether the text is valid base64. The handlers share nothing but the form's
' controls, so they can be run in any order.
Option Compare Text

Imports System.Text
Imports System.Net.Mail

Public Class frmTest

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        Dim splitAddress() As String = txtText1.Text.Split(",")
        Dim setAddress As New StringBuilder

        Dim iAT_Mark As Integer

        Dim EMailName As String
        Dim EMailAddress As String

        Dim strSender As String = ""

        Dim strSenderEncode As String = ""

        Dim t2 As New MailMessage()

        Dim t3() As String
        Dim t4 As Encoding = Nothing

        Dim splitNames() As String

        For Each str As String In splitAddress
            If str <> "" Then
                If str.IndexOf("@"c) > -1 Then
                    'email onry
                    If str.IndexOf("<") > -1 Then
                        iAT_Mark = str.LastIndexOf("<")
                        EMailName = str.Substring(0, iAT_Mark)
                        EMailAddress = str.Substring(iAT_Mark + 1, str.Length - (iAT_Mark + 1)).Replace(">", "")
                    Else
                        EMailName = ""
                        EMailAddress = str
                    End If
                    If strSender <> "" Then
                        strSender = Convert.ToBase64String(t4.GetBytes(EMailName))
                        strSender = "=?" & strSenderEncode & "?B?" & strSender & "?="

                    End If

                Else
                    ' Entries with no "@" go to ExpandGroup.GetMembers, and each non-blank string
                    ' it returns is visited.
                    Dim o As New ExpandGroup
                    t3 = o.GetMembers(str)
                    For Each s As String In t3
                        If Trim(s) <> "" Then


                        End If
                    Next
                End If
            End If
        Next
        For Each str As String In splitAddress
            If str.IndexOf(" ") > -1 Then
                splitNames = str.Split(" ")
                For Each sName As String In splitNames
                    If sName.IndexOf("@") > -1 Then
                        setAddress.Append(sName & ",")
                    End If
                Next
            Else
                If str.IndexOf("@") > -1 Then setAddress.Append(str & ",")
            End If
        Next
        MsgBox(setAddress.ToString)
        setAddress = Nothing

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        Dim rtnStr As String = ""
        Dim splitAddress() As String = txtText1.Text.Split(",")
        Dim setAddress As New StringBuilder
        Dim splitNames() As String
        Dim addressNAme As String = ""
        For Each str As String In splitAddress
            If str <> "" Then
                If str.IndexOf(" ") > -1 Then
                    splitNames = str.Split(" ")
                    For Each sName As String In splitNames
                        If sName.IndexOf("@") = -1 Then
                            addressNAme &= " " & sName
                        Else

                            addressNAme &= "<" & sName & ">"
                        End If
                    Next
                    setAddress.Append(addressNAme & ",")
                    addressNAme = ""

                Else
                    If str.IndexOf("@") > -1 Then
                        setAddress.Append(str & ",")
                    Else
                        ' An entry with neither a space nor "@" is kept but is followed by the
                        ' ideographic comma "、", not ",".
                        setAddress.Append(str & "、")
                    End If
                End If
            End If
        Next
        rtnStr = setAddress.ToString
        MsgBox(rtnStr)
        setAddress = Nothing

    End Sub

    Private Sub frmTest_Load(sender As Object, e As EventArgs) Handles MyBase.Load


    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click

        ' txtSpan is read as HHMM, so "130" gives 1 hour 30 minutes and "945" gives 9 hours 45
        ' minutes. Text that is not a number makes CInt throw.
        Dim HH As Integer = CInt(txtSpan.Text) \ 100
        Dim MM As Integer = CInt(txtSpan.Text) Mod 100

        Dim d As New Date(CType(txtYYYY.Text, Integer), CType(txtMM.Text, Integer), CType(txtDD.Text, Integer), CType(txtHH.Text, Integer), CType(txtMM2.Text, Integer), CType(txtSS.Text, Integer))

        Dim spn As New TimeSpan(0, HH, MM, 0)


        ' Any sign text other than "+" subtracts the span.
        If txtPM.Text = "+" Then
            MsgBox(d + spn)

        Else
            MsgBox(d - spn)
        End If
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Dim rtnStr As String = ""

        Dim encod As String = "base64"
        Dim encod_charset As String = "ISO-2022-JP"
        Dim decodeStr As String = txtText1.Text


        If encod.ToLower = "base64" Then
            ' The characters are decoded straight to bytes, which are then read as ISO-2022-JP
            ' text at the end of this branch.
            Dim base64Array() As Char = decodeStr.ToCharArray
            Dim byteArrayImage() As Byte
            Try
                'byteからTextに変換
                byteArrayImage = Convert.FromBase64CharArray(base64Array, 0, base64Array.Length)
            Catch ex As Exception
                '変換に失敗するなAscii Codeとしてつかう
                byteArrayImage = Encoding.ASCII.GetBytes(decodeStr)
            End Try
            rtnStr = Encoding.GetEncoding(encod_charset).GetString(byteArrayImage)

        ElseIf encod.ToLower = "quoted-printable" Then
            Dim temp As String = decodeStr
            Dim charsetCount As Integer = 0
            Dim enCount As Integer = 0
            Dim tempstr As String = ""


            ' Soft line breaks are removed and "=" is turned into "%", so UrlDecode can decode the
            ' "%XX" bytes with the charset. "+" is escaped as "=2b" first so that UrlDecode does
            ' not read it as a space, and "_" becomes a space, as in header Q-encoding. For
            ' example, "a=3D_b" becomes "a%3D%20b" and decodes to "a= b".
            Try
                ' "="+0D+0A(=CR+LF)、"="+0D(=CR)、"="+0A(=LF)は削除する
                temp = temp.Replace("=" & vbCrLf, "")
                temp = temp.Replace("=" & vbCr, "")
                temp = temp.Replace("=" & vbLf, "")
                '"+"は"=2B"へ変換する
                temp = temp.Replace("+", "=2b")
                '半角スペースは"=20"へ変換する
                temp = temp.Replace("_", "=20")

                '末尾が"="の場合は削除する
                If temp.EndsWith("=") Then
                    temp = temp.Substring(0, temp.Length - 1)
                End If

                '"="を"%"へ変換する
                tempstr = temp.Replace("=", "%")

                'UrlDecodeする
                rtnStr = System.Web.HttpUtility.UrlDecode(
                        tempstr,
                        System.Text.Encoding.GetEncoding(encod_charset))
            Catch ex As Exception
                '変換に失敗
                MsgBox("文字の変換に失敗しました。(quoted-printable)" & vbCrLf & ex.Message)
            End Try
        Else
            ' Any other encoding name passes the text through unchanged.
            rtnStr = decodeStr

        End If

        Label1.Text = rtnStr
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click

        txtText1.Text = ""

    End Sub

    Private Sub txtText1_KeyDown(sender As Object, e As KeyEventArgs) Handles txtText1.KeyDown
        If e.KeyCode = Keys.F2 Then

            Dim decodeStr As String = txtText1.Text

            Try
                ' Line breaks are stripped before the check, so wrapped base64 passes. Label2
                ' shows the length of the text with those line breaks still counted.
                Dim decodeStr2() As Byte = Convert.FromBase64String(decodeStr.Replace(vbCrLf, ""))
                Label1.Text = "OK"
                Label2.Text = txtText1.Text.Length
            Catch ex As Exception
                Label1.Text = ex.Message
                Label2.Text = txtText1.Text.Length

            End Try
        End If
    End Sub
End Class
