' At startup, kills every other process with this one's name, waiting up to five seconds for each.
' It then quits with a message if any remain, and otherwise loads the server settings into
' Core.Current.
Namespace My
    Partial Friend Class MyApplication

        Private Sub MyApplication_Startup(sender As Object, e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
            Try
                Dim processes As Process() = Process.GetProcessesByName(Process.GetCurrentProcess().ProcessName)
                If processes.Length > 1 Then
                    For Each proc As Process In processes
                        If Not proc.Id = Process.GetCurrentProcess().Id Then
                            proc.Kill()
                            proc.WaitForExit(5000)
                        End If
                    Next
                End If
            Catch ex As Exception
            End Try

            ' This recount catches processes that survived the kill or the wait.
            If Process.GetProcessesByName(Process.GetCurrentProcess().ProcessName).Length > 1 Then
                MsgBox("Aplikace Ixleza 7 Virtual Printer je již spuštěna.", MsgBoxStyle.Critical)
                End
            End If

            ' Reached only when this is the sole running copy.
            IXLEZA._7.VirtualPrinterMulti.Core.Current.ServerSettings = IXLEZA._7.VirtualPrinterMulti.Core.Settings.UI.LoadServerSettings()
        End Sub

    End Class
End Namespace
