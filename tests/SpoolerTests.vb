Imports Microsoft.Win32

Public Class SpoolerTests
    <Fact>
    Public Sub Step2RestartsTheSpoolerOnEachTab()
        Dim sPath As String = Environment.GetEnvironmentVariable("PATH")
        Dim sXP As String = Nothing
        Dim s2003 As String = Nothing
        Ui.SetPrinters({"laser", ""})

        Ui.Run(Sub(oForm)
                   ' Clicking twice appends two identical blocks, so the results box accumulates
                   ' output rather than replacing it.
                   oForm.btnRestartPrintSpoolerXP.PerformClick()
                   oForm.btnRestartPrintSpoolerXP.PerformClick()
                   sXP = oForm.txtResultsXP.Text
                   oForm.tabMain.SelectedTab = oForm.tpgWindows2003Server
                   ' With PATH pointing nowhere, the restart command cannot be found. The 2003
                   ' results then hold the error text but still end with the 60-dash separator.
                   Environment.SetEnvironmentVariable("PATH", "/nonexistent")
                   Try
                       oForm.btnRestartPrintSpooler2003.PerformClick()
                   Finally
                       Environment.SetEnvironmentVariable("PATH", sPath)
                   End Try
                   s2003 = oForm.txtResults2003.Text
               End Sub)

        Dim sBlock As String = "The Print Spooler service is stopping." & vbCrLf & _
            "The Print Spooler service was stopped successfully." & vbCrLf & vbCrLf & _
            "The Print Spooler service is starting." & vbCrLf & _
            "The Print Spooler service was started successfully." & vbCrLf & vbCrLf & _
            StrDup(60, "-") & vbCrLf
        Assert.Equal(sBlock & sBlock, sXP)
        Assert.Contains("Cannot find the specified file", s2003)
        Assert.EndsWith(StrDup(60, "-") & vbCrLf, s2003)
    End Sub

    <Fact>
    Public Sub Step1On2003TabTurnsOffServerFilePooling()
        Ui.SetPrinters({"laser", ""})
        ' This is read before Run to show that pooling starts on, because SetPrinters recreated
        ' the Print key without DisableServerFilePooling.
        Dim bBefore As Boolean = New clsPooling().Check2003PoolingOff()

        Dim oUi As Ui = Ui.Run(Sub(oForm)
                                   oForm.tabMain.SelectedTab = oForm.tpgWindows2003Server
                                   oForm.btnTurnOffPooling2003.PerformClick()
                               End Sub)

        Assert.StartsWith("Done.  Please restart", oUi.Messages.Last())
        Assert.False(bBefore)
        ' The button writes DisableServerFilePooling as 1 under the Print key, and
        ' Check2003PoolingOff then reports pooling as off.
        Assert.Equal(1, Registry.GetValue("HKEY_LOCAL_MACHINE\" & Ui.PrintKey, "DisableServerFilePooling", Nothing))
        Assert.True(New clsPooling().Check2003PoolingOff())
    End Sub
End Class
