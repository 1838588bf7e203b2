' Appends a timestamped line to a log file in the application folder, with one file per day. Any
' failure is swallowed, so logging never throws to the caller.
Imports System.IO
Namespace Core
Public Class ErrorLogger
    Public Shared Sub Log(ByVal ErrText As String)

        Dim swt As StreamWriter = Nothing
        Try
            swt = New StreamWriter(My.Application.Info.DirectoryPath & "\Log_" & Date.Now.Date.ToString("ddMMyyyy") & ".txt", True)
            swt.WriteLine(Date.Now.ToString("dd.MM.yy HH:mm:ss") & " " & ErrText)
        Catch ex As Exception
        Finally
            ' If the StreamWriter constructor failed, swt is still Nothing here; Close then
            ' throws, and this Catch absorbs it.
            Try
                swt.Close()
            Catch
            End Try
            Try
                swt.Dispose()
            Catch

            End Try
        End Try

    End Sub
End Class
End Namespace
