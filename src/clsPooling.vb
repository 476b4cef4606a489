' Reads and writes printer spool settings in the local machine registry: per-printer
' SpoolDirectory values under the Printers key, and the DisableServerFilePooling flag under the
' Print control key. The Printers key is opened read-only and cached in moRegPrinters by
' GetRegPrintersIfNec. GetPrinters and GetSpoolDirectory open it on demand, CheckRegPrintersOK
' closes and reopens it, and SetSpoolDirectory relies on one of those having run first. The
' pooling methods open and close their own key on each call.
Imports Microsoft.Win32

Public Class clsPooling

#Region "Spool File Directory Settings"

    Private moRegPrinters As RegistryKey

    Private mbRegPrintersDone As Boolean = False


    Private Const msPrintFolder2003 As String = "System\CurrentControlSet\Control\Print"
    Private Const msValueName2003 As String = "DisableServerFilePooling"
    Private Const miValueData2003 As Integer = 1


    '*********************************************************************

    Public Sub SetSpoolDirectory(ByVal sPrinter As String, ByVal sSpoolDirectory As String)
        Dim oRegPrinter As RegistryKey

        ' moRegPrinters must already be open, since this method does not call GetRegPrintersIfNec.
        oRegPrinter = moRegPrinters.OpenSubKey(sPrinter, True)

        oRegPrinter.SetValue(msSpoolDirectoryFolderXP, sSpoolDirectory)
        oRegPrinter.Close()
    End Sub

    '*********************************************************************

    Public Function GetPrinters() As String()
        GetRegPrintersIfNec()

        Return moRegPrinters.GetSubKeyNames()
    End Function


    '*********************************************************************

    Private Const msPrintersFolderXP As String = "Software\Microsoft\Windows NT\CurrentVersion\Print\Printers"
    Private Const msSpoolDirectoryFolderXP As String = "SpoolDirectory"

    '*********************************************************************

    Public Function GetSpoolDirectory(ByVal sPrinter As String) As String
        GetRegPrintersIfNec()

        Dim oRegPrinter As RegistryKey
        oRegPrinter = moRegPrinters.OpenSubKey(sPrinter, False)
        If oRegPrinter Is Nothing Then
            ' A missing printer yields this marker text rather than Nothing; a present printer
            ' with no SpoolDirectory value yields Nothing.
            Return "** Printer Not Found"
        End If

        GetSpoolDirectory = oRegPrinter.GetValue(msSpoolDirectoryFolderXP)
        oRegPrinter.Close()
    End Function

    '*********************************************************************

    Private Sub GetRegPrintersIfNec()
        If Not mbRegPrintersDone Then
            ' The flag is set before the open, so a missing key is reported once and later calls
            ' leave moRegPrinters as Nothing until CheckRegPrintersOK clears the flag.
            mbRegPrintersDone = True
            moRegPrinters = Registry.LocalMachine.OpenSubKey(msPrintersFolderXP, False)
            If moRegPrinters Is Nothing Then
                MessageBox.Show(msPrintersFolderXP & " not found")
                Exit Sub
            End If
        End If
    End Sub

    Public Function CheckRegPrintersOK() As Boolean
        ' Clearing the flag makes every check close and reopen the key instead of reusing the first
        ' result.
        If moRegPrinters IsNot Nothing Then moRegPrinters.Close()
        mbRegPrintersDone = False

        GetRegPrintersIfNec()
        If moRegPrinters Is Nothing Then
            Return False
        Else
            Return True
        End If
    End Function

    Public Function Check2003PoolingOff() As Boolean
        Dim iCurrSetting As Integer
        Dim oRegPrint As RegistryKey

        oRegPrint = Registry.LocalMachine.OpenSubKey(msPrintFolder2003, False)
        If oRegPrint Is Nothing Then
            MessageBox.Show(msPrintFolder2003 & " not found")
            Return False
        End If

        ' An absent value comes back as Nothing and converts to 0, so only a stored 1 counts as
        ' pooling off.
        iCurrSetting = oRegPrint.GetValue(msValueName2003)
        oRegPrint.Close()

        Return (iCurrSetting = miValueData2003)

    End Function

    Public Sub Set2003PoolingOff()
        Dim oRegPrint As RegistryKey

        ' Opening for write under the local machine hive needs permission to write there; the
        ' Integer 1 is stored as a DWORD value.
        oRegPrint = Registry.LocalMachine.OpenSubKey(msPrintFolder2003, True)
        If oRegPrint Is Nothing Then
            MessageBox.Show(msPrintFolder2003 & " not found")
            Exit Sub
        End If

        oRegPrint.SetValue(msValueName2003, miValueData2003)
        oRegPrint.Close()

    End Sub

#End Region


End Class
