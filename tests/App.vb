' Test harness: runs the program's own windows on an STA thread, as the program does, in the
' program's data folder (ROOTPATH, the folder of the entry assembly). Modal dialogs are answered
' by a Windows Forms timer: message boxes are recorded in Boxes and closed, forms of a type
' registered with WhenShown are handed to the test's action.
Imports System.Threading
Imports System.Runtime.ExceptionServices

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Module App

    Public ReadOnly Boxes As New List(Of String)
    Public ReadOnly Answers As New Queue(Of DialogResult)
    Private ReadOnly PvHandlers As New List(Of KeyValuePair(Of Type, Action(Of Form)))

    ''' <summary>The program's data folder, as frmMain_Load sets ROOTPATH.</summary>
    Public ReadOnly Property Root As String
        Get
            Return My.Application.Info.DirectoryPath
        End Get
    End Property

    ''' <summary>
    ''' Puts the shipped data files (src/data, copied to seed/) back into the data folder and
    ''' removes every account folder and file a test left there.
    ''' </summary>
    Public Sub Fresh()
        For Each d As String In Directory.GetDirectories(Root)
            If File.Exists(Path.Combine(d, "account.txt")) Then Directory.Delete(d, True)
        Next
        For Each f As String In Directory.GetFiles(Root, "*.txt")
            File.Delete(f)
        Next
        For Each f As String In Directory.GetFiles(Path.Combine(Root, "seed"))
            File.Copy(f, Path.Combine(Root, Path.GetFileName(f)), True)
        Next
        File.Delete(ShellLog)
        ' Mono's file dialog opens on the folder it used last, or else on ~/Desktop, and stops with a
        ' message box when that folder does not exist (a new machine has none).
        Directory.CreateDirectory(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "Desktop"))
        If Not File.Exists(Path.Combine(Root, "fakebin", "xdg-open")) Then
            Directory.CreateDirectory(Path.Combine(Root, "fakebin"))
            File.WriteAllText(Path.Combine(Root, "fakebin", "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$1"" >> """ & ShellLog & """" & vbLf)
            Diagnostics.Process.Start("chmod", "+x " & Path.Combine(Root, "fakebin", "xdg-open")).WaitForExit()
        End If
        If Not Environment.GetEnvironmentVariable("PATH").StartsWith(Path.Combine(Root, "fakebin")) Then
            Environment.SetEnvironmentVariable("PATH", Path.Combine(Root, "fakebin") & ":" & Environment.GetEnvironmentVariable("PATH"))
        End If
        Boxes.Clear()
        Answers.Clear()
        PvHandlers.Clear()
    End Sub

    ''' <summary>Log of the stand-in xdg-open that Fresh puts first on PATH.</summary>
    Private ReadOnly Property ShellLog As String
        Get
            Return Path.Combine(Root, "shell.log")
        End Get
    End Property

    ''' <summary>
    ''' The paths and URLs the program has handed to the shell (xdg-open) since Fresh, once there
    ''' are at least count of them.
    ''' </summary>
    Public Function Shelled(Optional count As Integer = 1) As String()
        WaitFor(Function() File.Exists(ShellLog) AndAlso File.ReadAllLines(ShellLog).Length >= count, 10)
        Return File.ReadAllLines(ShellLog)
    End Function

    ''' <summary>Runs body on a new STA thread with the dialog timer, then closes every window.</summary>
    Public Sub RunUI(body As Action, Optional seconds As Integer = 120)
        Dim err As ExceptionDispatchInfo = Nothing
        Dim t As New Thread(
            Sub()
                Dim tmr As New System.Windows.Forms.Timer With {.Interval = 100}
                AddHandler tmr.Tick, AddressOf DialogTick
                tmr.Start()
                Try
                    body()
                Catch ex As Exception
                    err = ExceptionDispatchInfo.Capture(ex)
                End Try
                tmr.Stop()
                For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                    Try
                        f.Dispose()
                    Catch
                    End Try
                Next
            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.IsBackground = True
        t.Start()
        If Not t.Join(seconds * 1000) Then
            t.Abort()
            Throw New TimeoutException("UI test did not finish; boxes: " & String.Join(" | ", Boxes))
        End If
        If err IsNot Nothing Then err.Throw()
    End Sub

    ''' <summary>The next modal form of type T that opens is handed to action.</summary>
    Public Sub WhenShown(Of T As Form)(action As Action(Of T))
        PvHandlers.Add(New KeyValuePair(Of Type, Action(Of Form))(GetType(T), Sub(f) action(CType(f, T))))
    End Sub

    Private Sub DialogTick(sender As Object, e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Not f.Visible OrElse Not f.Modal OrElse f.Tag Is "answered" Then Continue For
            If f.GetType.Name = "MessageBoxForm" Then
                Dim fi = f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                Boxes.Add(If(fi Is Nothing, f.Text, CStr(fi.GetValue(f))))
                f.Tag = "answered"
                f.DialogResult = If(Answers.Count > 0, Answers.Dequeue(), DialogResult.OK)
                Continue For
            End If
            Dim h = PvHandlers.FirstOrDefault(Function(p) p.Key Is f.GetType)
            If h.Key IsNot Nothing Then
                PvHandlers.Remove(h)
                f.Tag = "answered"
                f.BeginInvoke(h.Value, f)
            End If
        Next
    End Sub

    ''' <summary>Lets the message loop run for ms milliseconds.</summary>
    Public Sub Pump(Optional ms As Integer = 300)
        Dim until As Date = Now.AddMilliseconds(ms)
        Do
            Application.DoEvents()
            Thread.Sleep(10)
        Loop While Now < until
    End Sub

    ''' <summary>Runs each xdotool command (the real mouse and keyboard) and lets the program take it.</summary>
    Public Sub Xdo(ParamArray commands() As String)
        For Each k As String In commands
            System.Diagnostics.Process.Start("xdotool", k).WaitForExit()
            Pump(100)
        Next
    End Sub

    ''' <summary>Pumps until cond holds; fails after seconds.</summary>
    Public Sub WaitFor(cond As Func(Of Boolean), Optional seconds As Integer = 30)
        Dim until As Date = Now.AddSeconds(seconds)
        Do Until cond()
            If Now > until Then Throw New TimeoutException("condition not met; boxes: " & String.Join(" | ", Boxes))
            Pump(50)
        Loop
    End Sub

    ''' <summary>Starts the main window as My.Application does and lets Load and Shown run.</summary>
    Public Function StartMain() As frmMain
        Dim f As frmMain = My.Forms.frmMain
        f.Show()
        Pump(500)
        Return f
    End Function

    ''' <summary>Creates an account through ファイル>新規アカウント作成 (frmAccountNew).</summary>
    Public Sub NewAccount(main As frmMain, name As String, Optional pop As String = "127.0.0.1", Optional popPort As String = "110",
                          Optional smtpPort As String = "25", Optional user As String = "test", Optional pass As String = "pass")
        WhenShown(Of frmAccountNew)(
            Sub(f)
                f.txtAccount.Text = name
                f.txtSMTP.Text = "127.0.0.1"
                f.txtSMTPPort.Text = smtpPort
                f.txtPOP.Text = pop
                f.txtPOPPort.Text = popPort
                f.txtPOPUser.Text = user
                f.txtPOPPass.Text = pass
                f.txtSenderName.Text = "テスト"
                f.txtFrom.Text = user & "@localhost"
                f.btnOK.PerformClick()
            End Sub)
        main.新規アカウント作成AToolStripMenuItem.PerformClick()
        Pump()
    End Sub

    Private PvMailSeq As Integer

    ''' <summary>
    ''' Puts mails (RFC 822 text) into the folder at tree path folder ("\acc1\受信") as files named
    ''' like received ones (14-digit time and 4 digits, .txt, in the given order) and indexes them
    ''' with the program's ファイル>インデックスの再作成 on that folder. Returns the file names.
    ''' </summary>
    Public Function PutMails(main As frmMain, folder As String, ParamArray mails() As String) As String()
        Dim names As New List(Of String)
        For Each m As String In mails
            PvMailSeq += 1
            names.Add("20260101090000" & (1000 + PvMailSeq).ToString & ".txt")
            File.WriteAllText(Path.Combine(Root, folder.TrimStart("\"c).Replace("\"c, "/"c), names.Last), m, New UTF8Encoding(False))
        Next
        Dim walk As Func(Of TreeNode, TreeNode) = Nothing
        walk = Function(n) If(n.FullPath = folder, n, n.Nodes.Cast(Of TreeNode).Select(walk).FirstOrDefault(Function(c) c IsNot Nothing))
        main.treFolders.SelectedNode = walk(main.treFolders.Nodes(0))
        Pump()
        main.インデックスの再作成ToolStripMenuItem.PerformClick()
        Pump()
        Return names.ToArray()
    End Function

    ''' <summary>The lines of a data file as the program reads it (Shift_JIS).</summary>
    Public Function ReadSjis(relPath As String) As String()
        Return File.ReadAllLines(Path.Combine(Root, relPath), Encoding.GetEncoding("Shift_JIS"))
    End Function

    ''' <summary>
    ''' When dlg (Mono's file dialog) shows, types path into its file name box and presses its
    ''' Open/Save button.
    ''' </summary>
    Public Sub AnswerFileDialog(dlg As FileDialog, path As String)
        Dim field = Function(n As String) GetType(FileDialog).GetField(n, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(dlg)
        Dim t As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler t.Tick,
            Sub()
                Dim f = TryCast(field("form"), Form)
                If f Is Nothing OrElse Not f.Visible Then Return
                t.Stop()
                CType(field("fileNameComboBox"), ComboBox).Text = path
                CType(field("openSaveButton"), Button).PerformClick()
            End Sub
        t.Start()
    End Sub
End Module
