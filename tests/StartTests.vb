''' <summary>
''' Checks that Form1's Load shows the unrecognized-version notice first but keeps all three tabs.
''' It also checks that Load writes one start entry, naming the utility, to the event log folder.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub LoadKeepsAllTabsAfterTheVersionMessageAndLogsTheStart()
        Dim iStarts As Integer = Ui.EventLog(4001).Count
        Dim sTabs As String() = Nothing
        Ui.SetPrinters({"laser", ""})

        Dim oUi As Ui = Ui.Run(Sub(oForm) sTabs = oForm.tabMain.TabPages.Cast(Of TabPage)().Select(Function(t) t.Text).ToArray())

        Assert.StartsWith("Windows Version Not Recognized by Print-Track", oUi.Messages(0))
        Assert.Equal({"Windows XP", "Windows 2003 Server", "Windows NT/2000"}, sTabs)
        ' The count is compared with the baseline because earlier runs leave entries in the
        ' folder.
        Assert.Equal(iStarts + 1, Ui.EventLog(4001).Count)
        Assert.Contains(Ui.EventLog(4001), Function(sEntry) sEntry.Contains("Source: Print-Track Printer Utility") _
            AndAlso sEntry.Contains("Print-Track Printer Utility Started"))
    End Sub
End Class
