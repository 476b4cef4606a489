' Finds the print spooler's default folder once and caches it in msSpoolFolder. It asks the local
' print server through OpenPrinter and GetPrinterData, and falls back to the spool\printers folder
' under the system directory when that query fails. Each failing step shows a lettered message and
' returns an empty string, which is what triggers the fallback.
Imports System.Text

Public Class clsSpoolFolder

    Public ReadOnly Property SpoolFolder() As String
        Get
            ' An empty cache means not yet determined; both paths store a non-empty value, so the
            ' query runs at most once per instance.
            If msSpoolFolder = "" Then
                DetermineSpoolFolder()
            End If
            Return msSpoolFolder
        End Get
    End Property

    Private Sub DetermineSpoolFolder()

        msSpoolFolder = GetSpoolFolder()

        If msSpoolFolder = "" Then
            ' E.g. a system directory of C:\Windows\system32 gives
            ' C:\Windows\system32\spool\printers.
            msSpoolFolder = System.Environment.SystemDirectory & _
                "\spool\printers"

            MessageBox.Show("Spool folder used:  " & msSpoolFolder)
        End If

    End Sub

    Private msSpoolFolder As String = ""

#Region "Get Spool Folder API"

    Private Function GetSpoolFolder() As String
        ' Note - on a system with the spool folder manually moved, this
        ' procedure returns the correct situation

        Dim h As Integer
        Dim bRet As Boolean
        Dim lRet As Integer
        Dim iDataType As Integer
        Dim sbDefaultSpoolDirectory As StringBuilder
        Dim iSize As Integer
        Dim sDefSpoolDirectory As String
        Dim sServerName As String

        sbDefaultSpoolDirectory = New StringBuilder(1024)

        sServerName = System.Environment.MachineName
        ' The print server is named with a leading double backslash, so a machine name like PC1
        ' becomes \\PC1.
        If Not sServerName.StartsWith("\\") Then sServerName = "\\" & sServerName

        Try
            bRet = Microsoft_API.OpenPrinter(sServerName, h, IntPtr.Zero)
        Catch excAny As Exception
            MessageBox.Show(excAny.Message & "  Determining Spool Folder (A) for " & sServerName)
            Return ""
        End Try

        If Not bRet Then
            MessageBox.Show("Error Determining Spool Folder (B) for " & sServerName)
            Return ""
        End If

        Try
            ' -- r161106:  Changed DefaultSpooldir to DefaultSpoolDirectory
            '  to address a rare problem when printing across network with
            '  Windows Millenium
            lRet = Microsoft_API.GetPrinterData(h, "DefaultSpoolDirectory", iDataType, _
                    sbDefaultSpoolDirectory, sbDefaultSpoolDirectory.Capacity, _
                    iSize)
        Catch excAny As Exception
            MessageBox.Show(excAny.Message & "  Determining Spool Folder (C)")
            Microsoft_API.ClosePrinter(h)
            Return ""
        End Try

        ' A nonzero return is a Win32 error code; once OpenPrinter has succeeded, the handle is
        ' closed before every return.
        If lRet <> 0 Then
            MessageBox.Show("Error Determining Spool Folder (D)")
            Microsoft_API.ClosePrinter(h)
            Return ""
        End If

        sDefSpoolDirectory = sbDefaultSpoolDirectory.ToString

        Try
            Microsoft_API.ClosePrinter(h)
        Catch excAny As Exception
            MessageBox.Show(excAny.Message & "  Error Closing Printer (E)")
            Return sDefSpoolDirectory
        End Try

        Return sDefSpoolDirectory

    End Function

#End Region

End Class
