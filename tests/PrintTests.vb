' Printing (job 23): a mail printed from the main window on the CUPS "PDF" printer (cups-pdf writes
' the pages to $HOME/PDF; pdftotext reads them back).
Public Class PrintTests

    <Fact>
    Public Sub LongMailPrintsEveryLineAcrossPages()
        App.Fresh()
        Dim pdfDir As String = Path.Combine(Environment.GetEnvironmentVariable("HOME"), "PDF")
        Dim before As String() = If(Directory.Exists(pdfDir), Directory.GetFiles(pdfDir), {})
        Dim pages As New System.Text.StringBuilder
        Dim body As String = String.Join(vbCrLf, Enumerable.Range(1, 150).Select(Function(i) "line " & i))
        RunUI(
            Sub()
                Dim main = StartMain()
                NewAccount(main, "acc1")
                PutMails(main, "\acc1\受信", "From: a@example.com" & vbCrLf & "To: acc1@localhost" & vbCrLf & "Subject: long" & vbCrLf &
                         "Date: Thu, 01 Jan 2026 09:00:00 +0900" & vbCrLf & "Content-Type: text/plain; charset=us-ascii" & vbCrLf & vbCrLf & body & vbCrLf)
                Dim dgv = CType(main.Controls.Find("dgvMain", True)(0), DataGridView)
                Dim r As Drawing.Rectangle = dgv.GetCellDisplayRectangle(0, 0, False)
                GetType(Control).GetMethod("OnMouseDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
                    .Invoke(dgv, {New MouseEventArgs(MouseButtons.Right, 1, r.X + 5, r.Y + r.Height \ 2, 0)})
                Pump()
                Assert.Contains("line 150", main.txtMain1.Text)
                AddHandler main.PrintDocument1.PrintPage, Sub(o, e) pages.Append(If(main.PrintDocument1.PrintController.IsPreview, "v", "p"))
                Preview(main)
                ' 印刷: Mono's print dialog (a CommonDialog.DialogForm) is accepted with the default printer.
                Dim dlg = GetType(CommonDialog).GetNestedType("DialogForm", Reflection.BindingFlags.NonPublic)
                GetType(App).GetMethod("WhenShown").MakeGenericMethod(dlg).Invoke(Nothing, {New Action(Of Form)(Sub(f) f.AcceptButton.PerformClick())})
                main.tsbPrint.PerformClick()
                Pump()
                Preview(main)
            End Sub)
        Assert.Empty(Boxes)
        ' A preview before the print and one after it each make their pages for the preview only.
        Assert.Matches("^(v+)(p+)\1$", pages.ToString)
        Dim pdf As String = Nothing
        WaitFor(Function()
                    pdf = If(Directory.Exists(pdfDir), Directory.GetFiles(pdfDir).Except(before).FirstOrDefault(), Nothing)
                    If pdf Is Nothing Then Return False
                    ' Written out once its size holds still.
                    Dim size As Long = New FileInfo(pdf).Length
                    Pump(1000)
                    Return size > 0 AndAlso size = New FileInfo(pdf).Length
                End Function, 60)
        Dim output As String = ""
        WaitFor(Function()
                    Dim p = Diagnostics.Process.Start(New Diagnostics.ProcessStartInfo("pdftotext", """" & pdf & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True})
                    output = p.StandardOutput.ReadToEnd()
                    p.WaitForExit()
                    Return p.ExitCode = 0 AndAlso output.Contains("line 1")
                End Function, 30)
        Dim printed = System.Text.RegularExpressions.Regex.Matches(output, "line (\d+)").Cast(Of System.Text.RegularExpressions.Match).Select(Function(m) CInt(m.Groups(1).Value))
        Assert.Equal(Enumerable.Range(1, 150), printed)
    End Sub

    ''' <summary>印刷プレビュー, closed once it has shown its pages (the one dialog is shown each time).</summary>
    Private Shared Sub Preview(main As frmMain)
        main.PrintPreviewDialog1.Tag = Nothing
        WhenShown(Of PrintPreviewDialog)(Sub(f)
                                             Pump(1000)
                                             f.Close()
                                         End Sub)
        main.印刷プレビューVToolStripMenuItem.PerformClick()
        Pump()
    End Sub
End Class
