''' <summary>
''' Windows Forms utility that turns off spool file pooling and restarts the print spooler, showing
''' only the tab page that matches the detected Windows type. On load it registers exception
''' handling, logs startup to the Application event log, then removes the tabs that do not apply.
''' For XP and unrecognised types it fills the printer grid and creates the spool folder object that
''' the XP button later reads. Pooling is turned off either per checked printer (XP tab) or in one
''' call (Server 2003 tab). Both restart buttons share one routine that stops and starts the spooler
''' with "net" and echoes the output into that tab's text box.
''' </summary>
Public Class Form1
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Created only in InitializeForWindowsType for the types that keep the XP tab;
    ''' btnTurnOffPoolingXP_Click reads it, and that button sits on the XP tab, which every other
    ''' type removes.
    ''' </summary>
    Private moSpoolFolder As clsSpoolFolder
    Private moPooling As New clsPooling
    Private moWindowsVersion As New clsWindowsVersion

#Region " Main "
    ' The main entry point for the application.
    <STAThread()> Shared Sub Main()
        ' Runs the My.Forms default instance, so Form1_Load fires as the message loop starts.
        Application.Run(My.Forms.Form1)
    End Sub
#End Region

#Region " Intialize Form "
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        UnhandledExceptionManager.AddHandler(False)

        '----- Standard code to record program startup time in event log
        gEventLog = New System.Diagnostics.EventLog("Application")
        gEventLog.Source = "Print-Track Printer Utility"
        ' Event ID 4001 marks program startup; gEventLog is a shared field set here.
        gEventLog.WriteEntry("Print-Track Printer Utility Started", EventLogEntryType.Information, 4001)

        Call InitializeForWindowsType()
    End Sub

    Private Sub InitializeForWindowsType()
        Dim eWinType As clsWindowsVersion.WindowsTypeEnum
        Dim sMsg As String
        Dim bLoadXPTab As Boolean

        eWinType = moWindowsVersion.WindowsType

        bLoadXPTab = False
        ' XP and unrecognised versions both keep the XP tab and load its grid; Server 2003 and
        ' NT/2000 keep only their own tab.
        Select Case eWinType
            Case clsWindowsVersion.WindowsTypeEnum.XP
                bLoadXPTab = True
                Call RemoveTab(tpgWindows2003Server)
                Call RemoveTab(tpgWindowsNT2000)
            Case clsWindowsVersion.WindowsTypeEnum.Server2003
                Call RemoveTab(tpgWindowsXP)
                Call RemoveTab(tpgWindowsNT2000)
                ' When this check returns True, the user is told that nothing remains to do on
                ' this tab.
                If moPooling.Check2003PoolingOff() Then
                    MessageBox.Show("Spool File Pooling is already turned off for Windows Server 2003.")
                End If
            Case clsWindowsVersion.WindowsTypeEnum.NTor2000
                lblWinVerNT2000.Text = moWindowsVersion.WindowsVersion
                Call RemoveTab(tpgWindowsXP)
                Call RemoveTab(tpgWindows2003Server)
            Case clsWindowsVersion.WindowsTypeEnum.Other
                bLoadXPTab = True
                sMsg = "Windows Version Not Recognized by Print-Track" & vbCrLf & _
                        moWindowsVersion.WindowsVersion
                MessageBox.Show(sMsg)
        End Select

        If bLoadXPTab Then
            Call LoadPrintersForXP(True)
            moSpoolFolder = New clsSpoolFolder
            lblSpoolFolder.Text = moSpoolFolder.SpoolFolder
        End If

        ' The running-process check is skipped for NT/2000, whose tab offers no pooling change.
        If eWinType <> clsWindowsVersion.WindowsTypeEnum.NTor2000 Then
            If System.Diagnostics.Process.GetProcessesByName("Print-Track").Length > 0 Then
                sMsg = "Please close the main Print-Track program before turning off pooling."
                MessageBox.Show(sMsg)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Removing a page from tabMain hides it; the page object still exists, so code that refers to
    ''' its controls still compiles and runs.
    ''' </summary>
    Private Sub RemoveTab(ByVal tpgTabPage As System.Windows.Forms.TabPage)
        tabMain.TabPages.Remove(tpgTabPage)
    End Sub
#End Region

    Private Sub LoadPrintersForXP(ByVal bShowMessage As Boolean)
        Dim sPrinters() As String
        Dim sPrinter As String
        Dim sSpoolDirectory As String
        Dim oRow As C1.Win.C1FlexGrid.Row
        Dim bAllPoolingTurnedOff As Boolean


        ' If the registry check fails, the grid is left as it was and no message is shown.
        If Not moPooling.CheckRegPrintersOK Then Exit Sub

        sPrinters = moPooling.GetPrinters

        With grdPrinters
            .Redraw = False
            ' Setting the count to 1 keeps only the header row, so reloading never duplicates
            ' printer rows.
            .Rows.Count = 1

            ' Starts True and is cleared by any printer whose entry is missing or blank. With no
            ' printers at all, it stays True and the "already off" message still shows.
            bAllPoolingTurnedOff = True
            For Each sPrinter In sPrinters
                oRow = .Rows.Add()

                oRow.Item("Printer") = sPrinter
                sSpoolDirectory = moPooling.GetSpoolDirectory(sPrinter)
                ' A missing entry is left unchecked, because there is no value to replace, but it
                ' still counts as pooling not confirmed off.
                If sSpoolDirectory Is Nothing Then
                    oRow.Item("SpoolDirectory") = "** No SpoolDirectory Entry **"
                    oRow.Item("Checked") = False
                    bAllPoolingTurnedOff = False
                Else
                    oRow.Item("SpoolDirectory") = sSpoolDirectory
                    ' A blank or all-space entry means pooling is still on, so the row is
                    ' pre-checked. For example, printer A with "" is checked, printer B with
                    ' "C:\Spool" is not, and the flag ends False, so no message appears.
                    If sSpoolDirectory.Trim = "" Then
                        'Pooling is still on for this printer
                        oRow.Item("Checked") = True
                        bAllPoolingTurnedOff = False
                    Else
                        oRow.Item("Checked") = False
                    End If
                End If
            Next

            .AutoSizeCols()
            .Redraw = True

            If bShowMessage And bAllPoolingTurnedOff Then
                MessageBox.Show("Spool File Pooling is already turned off for all printers")
            End If

        End With
    End Sub

    Private Sub btnTurnOffPooling2003_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTurnOffPooling2003.Click
        Dim sMsg As String

        ' Unlike the XP path, this changes the setting with one call and takes no printer list.
        moPooling.Set2003PoolingOff()
        sMsg = "Done.  Please restart the print spooler service (Step 2) or reboot the PC."
        MessageBox.Show(sMsg)

    End Sub

    Private Sub btnTurnOffPoolingXP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTurnOffPoolingXP.Click
        Dim nCount As Integer
        Dim oRow As C1.Win.C1FlexGrid.Row
        Dim sMsg As String
        Dim sPrinter As String
        Dim sSpoolFolder As String

        ' The same folder path is written to every checked printer.
        sSpoolFolder = moSpoolFolder.SpoolFolder

        Me.Cursor = Cursors.WaitCursor
        nCount = 0
        With grdPrinters
            ' Only rows whose Checked cell is True are changed, and each one shows the new folder
            ' at once. Row 0 is the header row, whose Checked cell holds the caption.
            For Each oRow In .Rows
                If oRow.Index > 0 AndAlso oRow.Item("Checked") = True Then
                    nCount = nCount + 1
                    sPrinter = oRow.Item("Printer")
                    moPooling.SetSpoolDirectory(sPrinter, sSpoolFolder)
                    oRow.Item("SpoolDirectory") = sSpoolFolder
                End If
            Next
        End With
        Me.Cursor = Cursors.Default

        ' Builds the count phrase with singular or plural. For example, 3 checked rows give "3
        ' printers changed." followed by the restart advice.
        If nCount = 0 Then
            sMsg = "No printers are checked"
        Else
            Select Case nCount
                Case 1 : sMsg = "1 printer"
                Case Else : sMsg = nCount.ToString & " printers"
            End Select
            sMsg = sMsg & " changed.  Please restart the print spooler service (Step 2) or reboot the PC."
        End If
        MessageBox.Show(sMsg)
    End Sub

    Private Sub btnRestartPrintSpoolerXP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRestartPrintSpoolerXP.Click
        btnRestartPrintSpoolerXP.Enabled = False
        txtResultsXP.Visible = True
        ' Lets the newly shown text box and the disabled button repaint before the blocking
        ' spooler restart begins.
        Application.DoEvents()
        Cursor = Cursors.WaitCursor
        RestartPrintSpooler(txtResultsXP)
        Cursor = Cursors.Default
        btnRestartPrintSpoolerXP.Enabled = True
    End Sub

    Private Sub btnRestartPrintSpooler2003_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRestartPrintSpooler2003.Click
        btnRestartPrintSpooler2003.Enabled = False
        txtResults2003.Visible = True
        Application.DoEvents()
        Cursor = Cursors.WaitCursor
        RestartPrintSpooler(txtResults2003)
        Cursor = Cursors.Default
        btnRestartPrintSpooler2003.Enabled = True
    End Sub

    ''' <summary>
    ''' Runs "net stop spooler" and then "net start spooler" on the same Process object with no
    ''' window, appending each run's standard output and then its error text to txtResults. Any
    ''' exception stops the sequence; its message is appended, and the object is still disposed.
    ''' </summary>
    Private Sub RestartPrintSpooler(ByVal txtResults As TextBox)
        Dim theProcess As New Process

        With theProcess
            Try
                .StartInfo.CreateNoWindow = True
                .StartInfo.RedirectStandardOutput = True
                .StartInfo.RedirectStandardError = True
                .StartInfo.FileName = "net"
                .StartInfo.Arguments = "stop spooler"
                .StartInfo.UseShellExecute = False
                .Start()

                txtResults.AppendText(.StandardOutput.ReadToEnd())
                txtResults.AppendText(.StandardError.ReadToEnd())

                .StartInfo.Arguments = "start spooler"
                .Start()

                txtResults.AppendText(.StandardOutput.ReadToEnd())
                txtResults.AppendText(.StandardError.ReadToEnd())

            Catch exc As Exception
                txtResults.AppendText(exc.Message & vbCrLf)
            End Try
            .Dispose()
            ' A 60-dash separator closes each attempt, so repeated clicks stay apart in the text
            ' box.
            txtResults.AppendText(StrDup(60, "-"))
            txtResults.AppendText(vbCrLf)
        End With
    End Sub

    'Use for testing
    Private Sub picHidden_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles picHidden.DoubleClick
        Dim sMsg As String

        sMsg = "Generate Unhandled Exception"

        ' Reached by double-clicking a hidden picture; it asks for confirmation first.
        If MessageBox.Show(sMsg, "", MessageBoxButtons.YesNo) = DialogResult.Yes Then
            GenUnhandledException()
        End If
    End Sub

    Private Sub GenUnhandledException()
        Dim divZero As Integer = 0
        ' In VB, "/" divides as Double, so 5 / 0 gives Infinity, and CInt then throws
        ' OverflowException, which nothing here catches.
        Dim nResult As Integer = CInt(5 / divZero)
    End Sub
End Class
