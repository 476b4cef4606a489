''' <summary>
''' Drives the program's line-stack tracking and unhandled-exception reporting through Ui.Run, then
''' checks what reaches the message boxes, the frmUnhandledException dialog, the event log folder
''' and ExceptionLog.txt. Each test first counts the entries already in the event log folder,
''' because that folder keeps entries from earlier runs, and asserts against that baseline.
''' </summary>
Public Class ErrorTests
    <Fact>
    Public Sub HiddenTriggerReportsEachUnhandledExceptionAndShowsTheDialogOnce()
        Dim iReports As Integer = Ui.EventLog(4006).Count
        ' Deleting the log means the separators counted at the end belong only to this test's
        ' reports.
        File.Delete("ExceptionLog.txt")
        Ui.SetPrinters({"laser", ""})

        Dim oUi As Ui = Ui.Run(
            Sub(oForm)
                AtStartProc(10)
                AtStartProc(25)
                AtStartProc(31)
                ' This leaves the stack as 10, 31, because AtEndProc(25) removes the middle entry;
                ' the first report's Line Stack line checks exactly that.
                AtEndProc(25)
                ' The point is 4 pixels inside the hidden picture box. It is given in screen
                ' coordinates because xdotool moves the real pointer.
                Dim oPoint As Drawing.Point = oForm.picHidden.PointToScreen(New Drawing.Point(4, 4))
                For iTry As Integer = 1 To 2
                    Dim iLogged As Integer = Ui.EventLog(4006).Count
                    Dim oWatch As Stopwatch = Stopwatch.StartNew()
                    Process.Start("xdotool", "mousemove " & oPoint.X & " " & oPoint.Y & " click --repeat 2 --delay 100 1").WaitForExit()
                    ' Pumping messages lets this thread handle the double click and the exception
                    ' it raises. The loop stops once a new entry appears, or after 20 seconds.
                    Do Until Ui.EventLog(4006).Count > iLogged OrElse oWatch.Elapsed.TotalSeconds > 20
                        Application.DoEvents()
                    Loop
                    ' Waiting longer than the double-click time keeps the second try's clicks from
                    ' merging with the first try's.
                    Threading.Thread.Sleep(SystemInformation.DoubleClickTime + 100)
                Next
                AtEndProc(31)
                AtEndProc(10)
            End Sub)

        Dim sReports As List(Of String) = oUi.Messages.Where(Function(s) s.StartsWith("Message: ")).ToList()
        Assert.Equal(2, oUi.Messages.Where(Function(s) s = "Generate Unhandled Exception").Count)
        Assert.Contains("Message: Arithmetic operation resulted in an overflow.", sReports(0))
        Assert.Contains("Line Stack: 10, 31" & vbCrLf, sReports(0))
        ' Only the first report opens the dialog; the second try adds a report but no second
        ' dialog.
        Assert.Equal({sReports(0)}, oUi.Dialogs)
        Assert.Equal(iReports + sReports.Count, Ui.EventLog(4006).Count)
        ' Splitting on the 100-asterisk separator gives one more piece than there are separators,
        ' so Length - 1 counts the logged reports.
        Assert.Equal(sReports.Count, Split(File.ReadAllText("ExceptionLog.txt"), StrDup(100, "*")).Length - 1)
        Assert.Contains(sReports(0), File.ReadAllText("ExceptionLog.txt"))
    End Sub

    <Fact>
    Public Sub UnmatchedEndProcIsLoggedAndLeavesTheStack()
        Dim iUnmatched As Integer = Ui.EventLog(4007).Count
        Ui.SetPrinters({"laser", ""})

        Dim oUi As Ui = Ui.Run(Sub(oForm)
                                   AtStartProc(7)
                                   AtEndProc(4242)
                                   Assert.Equal("7", GetLineStack())
                                   AtEndProc(7)
                               End Sub)

        Assert.Equal("End Proc ID 4242 not present", oUi.Messages.Last())
        Assert.Equal(iUnmatched + 1, Ui.EventLog(4007).Count)
        Assert.Equal("", GetLineStack())
    End Sub
End Class
