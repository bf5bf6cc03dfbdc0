' Stand-in for Microsoft.VisualBasic.FileSystem's FreeFile, FileOpen, Print and FileClose, in the
' forms the program calls them. Mono's run-time library always writes these files as UTF-8; on the
' Japanese Windows the program was written for they are written in the ANSI code page, Shift_JIS,
' which is how every reader in the program reads them. Being in the program's own namespace, these
' members are found before the run-time library's, so the call sites stay as they are.
Imports System.IO

Module FileSystemSjis

    Private ReadOnly PvFiles As New Dictionary(Of Integer, StreamWriter)

    Public Function FreeFile() As Integer
        SyncLock PvFiles
            Dim n As Integer = 1
            Do While PvFiles.ContainsKey(n)
                n += 1
            Loop
            Return n
        End SyncLock
    End Function

    Public Sub FileOpen(FileNumber As Integer, FileName As String, Mode As OpenMode,
                        Optional Access As OpenAccess = OpenAccess.Default,
                        Optional Share As OpenShare = OpenShare.Default,
                        Optional RecordLength As Integer = -1)
        Dim fs As New FileStream(FileName, If(Mode = OpenMode.Append, FileMode.Append, FileMode.Create), FileAccess.Write, FileShare.Read)
        SyncLock PvFiles
            PvFiles.Add(FileNumber, New StreamWriter(fs, System.Text.Encoding.GetEncoding("Shift_JIS")))
        End SyncLock
    End Sub

    Public Sub Print(FileNumber As Integer, ParamArray Output() As Object)
        SyncLock PvFiles
            For Each o As Object In Output
                PvFiles(FileNumber).Write(o)
            Next
        End SyncLock
    End Sub

    ''' <summary>With no numbers, closes every file opened with FileOpen.</summary>
    Public Sub FileClose(ParamArray FileNumbers() As Integer)
        SyncLock PvFiles
            For Each n As Integer In If(FileNumbers.Length = 0, PvFiles.Keys.ToArray(), FileNumbers)
                PvFiles(n).Close()
                PvFiles.Remove(n)
            Next
        End SyncLock
    End Sub
End Module
