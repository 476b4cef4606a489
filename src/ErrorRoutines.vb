' Keeps a trail of procedure line IDs and reports exceptions to the user, the event log and an
' append-only text file. Callers bracket procedures with AtStartProc and AtEndProc, so the shared
' list holds the IDs of procedures still open. ShowUnhandledException snapshots that list through
' BuildMessage and GetLineStack, then passes the text to AddToErrorLog and WriteExceptionToFile.
' The module constructor records the assembly name and file time once, before any member is used,
' and gEventLog must be assigned before anything reaches AddToErrorLog.
Option Explicit On

Imports System.Text
Imports System.IO

Module ErrorRoutines

#Region "LineID Definitions:  Set via utility LineID tagged and array attached to exceptions"
    Public giLnId As Integer

#End Region

#Region "Handling Override and Unhandled"
    Private miUnhandledCount As Integer = 0
    Private Const msLogFileName As String = "ExceptionLog.txt"

    Private mdtmAssembly As Date
    Private msAssemblyName As String

    ''' <summary>
    ''' Used as a stack: AtStartProc appends and AtEndProc removes the last matching entry, so
    ''' nested or recursive uses of one ID unwind innermost first.
    ''' </summary>
    Private marLineIDs As New ArrayList

    Private miNumberofErrors As Integer = 0

    '*********************************************************************

    Sub New()
        mdtmAssembly = DetAssemblyDate()
        msAssemblyName = My.Application.Info.AssemblyName
    End Sub

    '*********************************************************************
    '  Replacements for LineId constructs

    Public Sub AtStartProc(ByVal iLineID As Integer)
        marLineIDs.Add(iLineID)
    End Sub

    '*********************************************************************

    Public Sub AtEndProc(ByVal iLineID As Integer)
        With marLineIDs
            Dim iIndex As Integer

            ' Searching from the end removes the most recent entry, e.g. list 10, 20, 10 and end
            ' ID 10 leaves 10, 20; an ID never started is only logged as event 4007, and the list
            ' is left unchanged.
            iIndex = .LastIndexOf(iLineID)
            If iIndex = -1 Then
                AddToErrorLog("End Proc ID " & iLineID & " not present", 4007)
            Else
                .RemoveAt(iIndex)
            End If
        End With
    End Sub

    Public Sub ShowUnhandledException(ByVal iLineID As Integer, ByVal excException As Exception)
        ' -- Strictly speaking, don't need either Message nor iLineID, but easy to
        'incorporate in case needed

        Dim sMessage As String

        sMessage = BuildMessage(iLineID, excException)

        AddToErrorLog(sMessage, 4006)
        WriteExceptionToFile(sMessage)

        miUnhandledCount += 1

        ' Only the first unhandled exception opens the modal dialog; later ones still reach the
        ' event log and file, so a cascade of failures does not stack up dialogs.
        If miUnhandledCount = 1 Then
            With New frmUnhandledException
                .txtMessage.Text = sMessage
                .txtMessage.SelectionStart = 0
                .ShowDialog()
                .Dispose()
            End With
        End If

    End Sub

    '*********************************************************************

    Private Function BuildMessage(ByVal iLineID As Integer, _
                                 ByVal excException As Exception) _
                                 As String
        Dim sMessage As String
        Dim sStackTrace As String

        ' Reading Message or StackTrace on a Nothing exception throws; the catch turns that into
        ' placeholder text so a report is still built.
        Try
            sMessage = excException.Message
            sStackTrace = excException.StackTrace
        Catch excAny As Exception
            sMessage = "Error " & excAny.Message & _
                "' while determining message or stack trace"
            sStackTrace = "Error"
        End Try

        BuildMessage = "Message: " & sMessage & vbCrLf & vbCrLf & _
            "Line Ident: " & iLineID & vbCrLf & "Line Stack: " & GetLineStack() & _
            vbCrLf & vbCrLf & "Date:  " & Now.ToString() & vbCrLf & _
            "Build: " & mdtmAssembly.ToString & vbCrLf & vbCrLf & _
            "Assembly:  " & msAssemblyName & vbCrLf & _
            "Logged to: " & msLogFileName & vbCrLf & vbCrLf & _
            "Stack Trace:" & vbCrLf & sStackTrace

    End Function

    '*********************************************************************

    Public Function GetLineStack() As String
        Dim sbLineIDs As New StringBuilder
        Dim iLineID As Integer
        Dim blnFirstTime As Boolean = True

        ' IDs are joined in start order, e.g. 10, 20, 30 gives "10, 20, 30"; an empty list gives
        ' an empty string.
        For Each iLineID In marLineIDs
            If blnFirstTime Then
                blnFirstTime = False
            Else
                sbLineIDs.Append(", ")
            End If

            sbLineIDs.Append(iLineID.ToString())
        Next

        Return sbLineIDs.ToString()
    End Function

    '*********************************************************************

    Public Function WriteExceptionToFile(ByVal sInfo As String) As Boolean

        Try
            ' Appending keeps earlier reports; the relative file name resolves against the current
            ' directory, and any I/O failure shows only as the False return.
            Using sw As New StreamWriter(msLogFileName, True)

                With sw
                    .Write(sInfo)
                    .WriteLine()
                    .WriteLine()
                    .Write(StrDup(100, "*"))
                    .WriteLine()
                    .WriteLine()
                End With
            End Using

            Return True
        Catch excAny As Exception
            Return False
        End Try

    End Function

    Private Function DetAssemblyDate() As Date

        Dim asmCur As System.Reflection.Assembly

        ' With no entry assembly the calling assembly is used; its file's last write time stands
        ' in as the build date in reports.
        If System.Reflection.Assembly.GetEntryAssembly Is Nothing Then
            asmCur = System.Reflection.Assembly.GetCallingAssembly()
        Else
            asmCur = System.Reflection.Assembly.GetEntryAssembly
        End If

        Return System.IO.File.GetLastWriteTime(asmCur.Location)

    End Function

#End Region

#Region "Standard error code"

    Public gEventLog As System.Diagnostics.EventLog

    Public Const gsEmailTo As String = "ExceptionReport@meltafen.example"

    Public Sub AddToErrorLog(ByVal sErrorText As String, ByVal iEventID As Integer)
        ' Writing to gEventLog throws if it is still Nothing, so it must be set first; the beep is
        ' wrapped so its failure never escapes.
        MessageBox.Show(sErrorText)
        miNumberofErrors += 1
        gEventLog.WriteEntry(sErrorText, System.Diagnostics.EventLogEntryType.Error, iEventID)
        Try
            Beep()
        Catch excAny As Exception
            ' -- ignore
        End Try
    End Sub

#End Region


End Module
