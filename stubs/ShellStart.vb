' Stand-in for Process.Start of a document, folder or URL (the shell opens it with its program) and
' of a chosen program given such a file. Mono 6.8 on Linux finds xdg-open but then reports failure
' without running it ("Access denied" for a file, "Cannot find the specified file" for a folder or
' URL), so there xdg-open is started as a program. The program's paths are joined with "\", which
' only Mono's own file access (MONO_IOMAP) understands, so what goes to another program uses "/".
' On Windows both are handed to Process.Start as before.
Module ShellStandIn

    Public Function ShellStart(ByVal fileName As String, Optional ByVal arguments As String = "") As Process
        If Environment.OSVersion.Platform <> PlatformID.Unix Then
            Return If(arguments = "", Process.Start(fileName), Process.Start(fileName, arguments))
        End If
        If arguments = "" Then Return Process.Start("xdg-open", """" & fileName.Replace("\"c, "/"c) & """")
        Return Process.Start(fileName, arguments.Replace("\"c, "/"c))
    End Function
End Module
