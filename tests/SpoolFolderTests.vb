''' <summary>
''' Checks where clsSpoolFolder gets its folder. Normally it is the spooler's answer; with
''' DEFAULT_SPOOL_DIRECTORY cleared, it falls back to the system directory's spool\printers and
''' shows two messages naming the failure and the folder used.
''' </summary>
Public Class SpoolFolderTests
    <Fact>
    Public Sub SpoolFolderIsTheOneTheSpoolerNames()
        Assert.Equal(Environment.GetEnvironmentVariable("DEFAULT_SPOOL_DIRECTORY"), New clsSpoolFolder().SpoolFolder)
    End Sub

    <Fact>
    Public Sub SpoolFolderFallsBackWhenTheSpoolerHasNoAnswer()
        Dim sSet As String = Environment.GetEnvironmentVariable("DEFAULT_SPOOL_DIRECTORY")
        Dim sFolder As String = Nothing
        Environment.SetEnvironmentVariable("DEFAULT_SPOOL_DIRECTORY", Nothing)
        Try
            ' Answering is needed because the fallback shows message boxes, which need a window
            ' thread to answer them.
            Dim oUi As Ui = Ui.Answering(Sub() sFolder = New clsSpoolFolder().SpoolFolder)

            Assert.Equal(Environment.SystemDirectory & "\spool\printers", sFolder)
            Assert.Equal({"Error Determining Spool Folder (D)", "Spool folder used:  " & sFolder}, oUi.Messages)
        Finally
            ' Restoring the variable keeps the other tests' expected spool folder intact.
            Environment.SetEnvironmentVariable("DEFAULT_SPOOL_DIRECTORY", sSet)
        End Try
    End Sub
End Class
