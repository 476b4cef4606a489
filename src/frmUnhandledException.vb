''' <summary>
''' Shows the report of the first unhandled exception.
''' </summary>
Public Class frmUnhandledException

End Class
