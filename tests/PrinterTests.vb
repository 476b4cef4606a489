''' <summary>
''' Lays printers in the tests' registry with a blank, own or absent SpoolDirectory. It then checks
''' how Form1's grid lists them and how the Windows XP tab's step-1 button rewrites them.
''' SpoolFolder is the folder clsSpoolFolder returns, as SpoolFolderTests checks.
''' </summary>
Public Class PrinterTests
    Private Shared ReadOnly SpoolFolder As String = Environment.GetEnvironmentVariable("DEFAULT_SPOOL_DIRECTORY")

    <Fact>
    Public Sub ListTicksOnlyThePrintersThatStillPool()
        Dim sCells As New List(Of String)
        ' Only the blank value counts as pooling, so "blank" is ticked and the other two are not.
        ' The missing value shows as placeholder text.
        Ui.SetPrinters({"blank", ""}, {"own", "/var/spool/own"}, {"none", Nothing})

        Dim oUi As Ui = Ui.Run(
            Sub(oForm)
                For Each sPrinter As String In {"blank", "own", "none"}
                    With Ui.GridRow(oForm, sPrinter)
                        sCells.Add(.Cells("Checked").Value & "|" & .Cells("SpoolDirectory").Value)
                    End With
                Next
                Assert.Equal(SpoolFolder, oForm.lblSpoolFolder.Text)
            End Sub)

        Assert.Equal({"True|", "False|/var/spool/own", "False|** No SpoolDirectory Entry **"}, sCells)
        ' The one message is the version notice, so no "already turned off" message appears while
        ' a printer still pools.
        Assert.Single(oUi.Messages)
    End Sub

    <Fact>
    Public Sub ListSaysWhenNoPrinterPools()
        Ui.SetPrinters({"own", "/var/spool/own"})

        ' Rows.Count includes the header as row 0, so subtracting one leaves the single printer
        ' row.
        Dim oUi As Ui = Ui.Run(Sub(oForm) Assert.Equal(1, oForm.grdPrinters.Rows.Count - 1))

        ' Messages(0) is the version notice that Load shows first.
        Assert.Equal("Spool File Pooling is already turned off for all printers", oUi.Messages(1))
    End Sub

    <Fact>
    Public Sub Step1SetsTheSpoolFolderOfEachTickedPrinter()
        Ui.SetPrinters({"blank", ""}, {"own", "/var/spool/own"}, {"none", Nothing})

        Dim oUi As Ui = Ui.Run(
            Sub(oForm)
                ' Only "blank" is ticked on this click, so it reports one printer; ticking "own"
                ' before the second click makes it two.
                oForm.btnTurnOffPoolingXP.PerformClick()
                Ui.GridRow(oForm, "own").Cells("Checked").Value = True
                oForm.btnTurnOffPoolingXP.PerformClick()
                ' Step 1 updates the grid cell as well as the registry.
                Assert.Equal(SpoolFolder, Ui.GridRow(oForm, "own").Cells("SpoolDirectory").Value)
            End Sub)

        Assert.StartsWith("1 printer changed.", oUi.Messages(1))
        Assert.StartsWith("2 printers changed.  Please restart", oUi.Messages(2))
        Assert.Equal(SpoolFolder, Ui.GetSpoolDirectory("blank"))
        Assert.Equal(SpoolFolder, Ui.GetSpoolDirectory("own"))
        ' An unticked printer without a SpoolDirectory value is left without one.
        Assert.Null(Ui.GetSpoolDirectory("none"))
    End Sub

    <Fact>
    Public Sub Step1WithNoPrinterTickedChangesNothing()
        Ui.SetPrinters({"own", "/var/spool/own"})

        Dim oUi As Ui = Ui.Run(Sub(oForm) oForm.btnTurnOffPoolingXP.PerformClick())

        Assert.Equal("No printers are checked", oUi.Messages.Last())
        Assert.Equal("/var/spool/own", Ui.GetSpoolDirectory("own"))
    End Sub
End Class
