Imports System.Text

''' <summary>
''' The Windows spooler functions from winspool.drv that clsSpoolFolder calls.
''' </summary>
Module Microsoft_API

    Public Declare Function OpenPrinter Lib "winspool.drv" Alias "OpenPrinterA" ( _
        ByVal pPrinterName As String, ByRef phPrinter As Integer, ByVal pDefault As IntPtr) As Boolean

    ' Returns 0 on success, else a Win32 error code.
    Public Declare Function GetPrinterData Lib "winspool.drv" Alias "GetPrinterDataA" ( _
        ByVal hPrinter As Integer, ByVal pValueName As String, ByRef pType As Integer, _
        ByVal pData As StringBuilder, ByVal nSize As Integer, ByRef pcbNeeded As Integer) As Integer

    Public Declare Function ClosePrinter Lib "winspool.drv" (ByVal hPrinter As Integer) As Boolean

End Module
