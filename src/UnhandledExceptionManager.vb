''' <summary>
''' Hands the program's unhandled exceptions to ShowUnhandledException.
''' </summary>
Public Class UnhandledExceptionManager

    Public Shared Sub [AddHandler](ByVal blnConsoleApp As Boolean)
        ' A console application has no window thread whose exceptions could be hooked.
        If Not blnConsoleApp Then
            AddHandler Application.ThreadException, AddressOf ThreadExceptionHandler
        End If
        AddHandler AppDomain.CurrentDomain.UnhandledException, AddressOf UnhandledExceptionHandler
    End Sub

    Private Shared Sub ThreadExceptionHandler(ByVal sender As Object, _
                                              ByVal e As System.Threading.ThreadExceptionEventArgs)
        ShowUnhandledException(giLnId, e.Exception)
    End Sub

    Private Shared Sub UnhandledExceptionHandler(ByVal sender As Object, _
                                                 ByVal e As UnhandledExceptionEventArgs)
        ShowUnhandledException(giLnId, CType(e.ExceptionObject, Exception))
    End Sub

End Class
