Namespace Core
''' <summary>
''' Program-wide events. Database raises ConnectionProblem when a connection through the SSL tunnel
''' fails, and frmMain handles it by restarting the application.
''' </summary>
Public Class GlobalEventing
    Public Shared Event ConnectionProblem()

    Public Shared Sub RaiseConnectionProblem()
        RaiseEvent ConnectionProblem()
    End Sub
End Class
End Namespace
