' Issue H: the mail jobs end to end against real local servers (tests/mailservers.sh: dovecot
' POP3 on 127.0.0.1:11110, pop3s on localhost:11995, aiosmtpd SMTP on 127.0.0.1:11025 storing
' into the Maildir that dovecot serves for the user "test").

''' <summary>Starts the local mail servers once for every test of the "mail" collection.</summary>
Public Class MailServers
    Implements IDisposable

    Public Shared ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "puffmailer-tests-mail")

    Public Sub New()
        Run("start")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Run("stop")
    End Sub

    Private Shared Sub Run(cmd As String)
        Dim psi As New System.Diagnostics.ProcessStartInfo("bash", """" & Path.Combine(Root, "mailservers.sh") & """ " & cmd & " """ & Folder & """") With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}
        Using p = System.Diagnostics.Process.Start(psi)
            Dim err As String = p.StandardError.ReadToEnd() & p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            If p.ExitCode <> 0 Then Throw New InvalidOperationException("mailservers.sh " & cmd & ": " & err)
        End Using
    End Sub

    ''' <summary>The Maildir of the user "test": what POP3 serves and where SMTP delivers.</summary>
    Public Shared ReadOnly Property Maildir As String
        Get
            Return Path.Combine(Folder, "Maildir")
        End Get
    End Property

    ''' <summary>Removes every mail from the server.</summary>
    Public Shared Sub Clear()
        For Each d As String In {"new", "cur", "tmp"}
            For Each f As String In Directory.GetFiles(Path.Combine(Maildir, d))
                File.Delete(f)
            Next
        Next
    End Sub

    ''' <summary>Puts a mail (header lines, empty line, body) on the server.</summary>
    Public Shared Sub Put(raw As String)
        Dim name As String = Guid.NewGuid().ToString("N") & ".local"
        File.WriteAllText(Path.Combine(Maildir, "tmp", name), raw.Replace(vbCrLf, vbLf), New UTF8Encoding(False))
        File.Move(Path.Combine(Maildir, "tmp", name), Path.Combine(Maildir, "new", name))
    End Sub

    ''' <summary>The mails on the server, as files.</summary>
    Public Shared Function Mails() As String()
        Return Directory.GetFiles(Path.Combine(Maildir, "new")).Concat(Directory.GetFiles(Path.Combine(Maildir, "cur"))).ToArray()
    End Function
End Class

<CollectionDefinition("mail")>
Public Class MailCollection
    Implements ICollectionFixture(Of MailServers)
End Class

<Collection("mail")>
Public Class IssueHReceiveTests

    Private Shared Function Mail(subject As String, body As String, Optional from As String = "sender@example.com") As String
        Return "From: " & from & vbCrLf &
               "To: test@localhost" & vbCrLf &
               "Subject: " & subject & vbCrLf &
               "Date: Mon, 14 Dec 2026 10:00:00 +0900" & vbCrLf &
               "Message-ID: <" & Guid.NewGuid().ToString("N") & "@example.com>" & vbCrLf &
               "MIME-Version: 1.0" & vbCrLf &
               "Content-Type: text/plain; charset=ISO-2022-JP" & vbCrLf &
               "Content-Transfer-Encoding: 7bit" & vbCrLf & vbCrLf &
               body & vbCrLf
    End Function

    ''' <summary>"=?ISO-2022-JP?B?...?=" of text.</summary>
    Private Shared Function JisWord(text As String) As String
        Return "=?ISO-2022-JP?B?" & Convert.ToBase64String(Encoding.GetEncoding("ISO-2022-JP").GetBytes(text)) & "?="
    End Function

    Private Shared Function Index(account As String, folder As String) As String()
        Return File.ReadAllLines(Path.Combine(Root, account, folder, "index.txt"), Encoding.UTF8).Where(Function(l) l <> "").ToArray()
    End Function

    <Fact>
    Public Sub ReceiveDecodesSubjectAndTakesNoneTwice()
        App.Fresh()
        MailServers.Clear()
        MailServers.Put(Mail(JisWord("受信テスト"), "hello"))
        RunUI(
            Sub()
                Dim main = StartMain()
                NewAccount(main, "acc1", popPort:="11110", smtpPort:="11025")
                main.tsbReceive.PerformClick()
                WaitFor(Function() Index("acc1", FOLDERRECEIVE).Length > 0)
                Pump(2000)
            End Sub)
        Dim lines = Index("acc1", FOLDERRECEIVE)
        Assert.Single(lines)
        Assert.StartsWith("受信テスト,sender@example.com,", lines(0))
        Assert.Empty(Boxes)
    End Sub
End Class
