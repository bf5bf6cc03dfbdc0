' Stand-in for System.Diagnostics.Process.Start as the program uses it to hand a file, folder or
' URL to the shell. Mono 6.8's shell execute finds xdg-open and then fails ("Cannot find the
' specified file" for URLs and folders, "Access denied" for files; mono/mono#19836), so the path is
' handed to xdg-open directly. MONO_IOMAP=all does not reach other programs, so the program's
' backslash paths go out with "/". A program with an argument is started as before.
Module ShellProcess

    Public Sub Start(ByVal fileName As String, Optional ByVal arguments As String = Nothing)
        If arguments IsNot Nothing Then
            Process.Start(fileName.Replace("\", "/"), """" & arguments.Replace("\", "/") & """")
        Else
            Process.Start("xdg-open", """" & If(fileName.Contains("://"), fileName, fileName.Replace("\", "/")) & """")
        End If
    End Sub
End Module
