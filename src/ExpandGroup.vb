Option Compare Text

Imports System.Text

''' <summary>
''' A class which provides the expand group function in PuffMailer.
''' This class parese "address.txt" and can get the individual address list that is included in the PuffMailer group address.
''' </summary>
Public Class ExpandGroup : Implements IDisposable
    ''' <summary>
    ''' One entry per CR-separated line. Every line after the first keeps its leading line feed,
    ''' which does no harm because only fields 1 and 3 are read.
    ''' </summary>
    Private PvAddress() As String           'The lines of the address book
    Private PvMembers As New System.Text.StringBuilder

    Public Sub New()
        Dim SR As IO.StreamReader = New IO.StreamReader(ROOTPATH & "\address.txt", System.Text.Encoding.GetEncoding("Shift-jis"))

        ' ReadToEnd consumes the file, so this loop runs at most once. An empty file leaves
        ' PvAddress as Nothing.
        Do Until SR.Peek < 0
            PvAddress = Trim(SR.ReadToEnd()).Split(ControlChars.Cr)
        Loop
        SR.Close()
        SR = Nothing
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub

    ''' <summary>
    ''' This method gets the individual address list that be included in the group.
    ''' </summary>
    ''' <param name="strGroup">The group name to expand</param>
    ''' <returns>String array which is the individual address list</returns>
    Public Function GetMembers(ByVal strGroup As String) As String()
        Dim pvSplit1() As String, pvSplit2() As String

        PvMembers.Clear()
        Try
            For Each strAddress As String In PvAddress
                If strAddress.IndexOf(",") > -1 Then
                    pvSplit1 = strAddress.Split(","c)
                    ' Field 3 holds space-separated group names. A line with fewer than four
                    ' fields throws, which ends the scan and keeps the members found so far.
                    pvSplit2 = pvSplit1(3).Split(" "c)
                    For Each strGrp As String In pvSplit2
                        If Trim(strGrp.Replace("全てのアドレス", "")).ToLower = Trim(strGroup).ToLower Then
                            If Trim(pvSplit1(1)) <> "" Then
                                PvMembers.Append(Trim(pvSplit1(1)) & ",")
                                Exit For
                            End If
                        End If
                    Next
                End If
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        ' Each address is followed by a comma, so the array always ends with an empty entry:
        ' "a,b," gives {"a", "b", ""}, and no match gives {""}.
        strMembers = PvMembers.ToString.Split(","c)
        Return strMembers
    End Function

    Dim strMembers() As String
End Class
