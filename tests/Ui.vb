Imports System.Reflection
Imports System.Threading
Imports Microsoft.Win32

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the program's code on a window thread of its own and answers each message box (with its
''' first button) and frmUnhandledException dialog that it shows, keeping their text.
''' </summary>
Friend Class Ui
    Public ReadOnly Messages As New List(Of String)
    Public ReadOnly Dialogs As New List(Of String)

    Public Const PrintersKey As String = "Software\Microsoft\Windows NT\CurrentVersion\Print\Printers"
    Public Const PrintKey As String = "System\CurrentControlSet\Control\Print"

    ''' <summary>
    ''' Shows a new Form1, so that its Load runs, hands it to the scenario, then closes it.
    ''' </summary>
    Public Shared Function Run(ByVal scenario As Action(Of Form1)) As Ui
        Return Answering(Sub()
                             Using oForm As New Form1
                                 oForm.Show()
                                 scenario(oForm)
                             End Using
                         End Sub)
    End Function

    Public Shared Function Answering(ByVal scenario As Action) As Ui
        Dim oUi As New Ui
        Dim excFailure As Exception = Nothing
        Dim oThread As New Thread(
            Sub()
                Using oTimer As New Windows.Forms.Timer With {.Interval = 50}
                    AddHandler oTimer.Tick, AddressOf oUi.Answer
                    oTimer.Start()
                    Try
                        scenario()
                    Catch exc As Exception
                        excFailure = exc
                    End Try
                End Using
            End Sub)
        oThread.SetApartmentState(ApartmentState.STA)
        oThread.Start()
        oThread.Join()
        If excFailure IsNot Nothing Then Throw New Exception(excFailure.Message, excFailure)
        Return oUi
    End Function

    Private Sub Answer(ByVal sender As Object, ByVal e As EventArgs)
        For Each oForm As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If oForm.GetType().Name = "MessageBoxForm" Then
                Messages.Add(CStr(oForm.GetType().GetField("msgbox_text", _
                    BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(oForm)))
                oForm.Controls.OfType(Of Button)().First().PerformClick()
            ElseIf TypeOf oForm Is frmUnhandledException Then
                Dialogs.Add(DirectCast(oForm, frmUnhandledException).txtMessage.Text)
                oForm.Close()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Lays the printers' keys anew in the tests' own registry, one printer for each pair of
    ''' name and spool directory; a spool directory of Nothing leaves out the SpoolDirectory value.
    ''' </summary>
    Public Shared Sub SetPrinters(ByVal ParamArray sPrinters()() As String)
        Registry.LocalMachine.DeleteSubKeyTree(PrintersKey, False)
        Registry.LocalMachine.DeleteSubKeyTree(PrintKey, False)
        Registry.LocalMachine.CreateSubKey(PrintKey).Close()
        Registry.LocalMachine.CreateSubKey(PrintersKey).Close()
        For Each sPrinter As String() In sPrinters
            Using oKey As RegistryKey = Registry.LocalMachine.CreateSubKey(PrintersKey & "\" & sPrinter(0))
                If sPrinter(1) IsNot Nothing Then oKey.SetValue("SpoolDirectory", sPrinter(1))
            End Using
        Next
    End Sub

    Public Shared Function GetSpoolDirectory(ByVal sPrinter As String) As Object
        Return Registry.GetValue("HKEY_LOCAL_MACHINE\" & PrintersKey & "\" & sPrinter, "SpoolDirectory", Nothing)
    End Function

    Public Shared Function GridRow(ByVal oForm As Form1, ByVal sPrinter As String) As DataGridViewRow
        Return DirectCast(oForm.grdPrinters, DataGridView).Rows.Cast(Of DataGridViewRow)() _
            .Single(Function(oRow) CStr(oRow.Cells("Printer").Value) = sPrinter)
    End Function

    ''' <summary>
    ''' The messages of the entries with this event ID in the tests' own event log folder.
    ''' </summary>
    Public Shared Function EventLog(ByVal iEventID As Integer) As List(Of String)
        Dim sFolder As String = Path.Combine( _
            Environment.GetEnvironmentVariable("MONO_EVENTLOG_TYPE").Substring("local:".Length), "Application")
        Directory.CreateDirectory(sFolder)
        Return Directory.GetFiles(sFolder, "*.log").Select(Function(sFile) File.ReadAllText(sFile)) _
            .Where(Function(sEntry) sEntry.StartsWith("InstanceID: " & iEventID & vbLf)).ToList()
    End Function
End Class
