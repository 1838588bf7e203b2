' Stand-in for the Acrobat program at AdobeAcrobatPath: "/s /h /t file printer" hands the file to CUPS with lp; a file path alone is only noted as shown. Each call is logged to acrobat.log beside the exe.
Namespace AcrobatStandIn

    Module Program

        Function Main(ByVal args As String()) As Integer
            Dim t As Integer = Array.FindIndex(args, Function(a) a.Equals("/t", StringComparison.OrdinalIgnoreCase))
            If t >= 0 AndAlso args.Length >= t + 3 Then
                Dim file As String = args(t + 1)
                Dim printer As String = args(t + 2)
                Dim info As New ProcessStartInfo("lp", "-d '" & printer.Replace("'", "'\''") & "' -- '" & file.Replace("'", "'\''") & "'")
                info.UseShellExecute = False
                info.RedirectStandardOutput = True
                info.RedirectStandardError = True
                Try
                    Using p As Process = Process.Start(info)
                        Dim errTask = p.StandardError.ReadToEndAsync()
                        Dim output As String = p.StandardOutput.ReadToEnd()
                        p.WaitForExit()
                        Log("PRINT """ & file & """ TO """ & printer & """ lp exit " & p.ExitCode & ": " & (output & errTask.Result).Trim())
                        Console.Write(output)
                        Return p.ExitCode
                    End Using
                Catch ex As Exception
                    Log("PRINT """ & file & """ TO """ & printer & """ failed: " & ex.Message)
                    Return 1
                End Try
            End If

            Dim shown As String = String.Join(" ", args)
            Log("SHOW """ & shown & """")
            Console.WriteLine("Showing " & shown)
            Return 0
        End Function

        Private Sub Log(ByVal text As String)
            IO.File.AppendAllText(IO.Path.Combine(ExeFolder(), "acrobat.log"), DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & text & Environment.NewLine)
        End Sub

        ''' <summary>
        ''' The folder of this exe. Started as "folder\name.exe" (the program joins paths with a
        ''' backslash), Mono keeps the backslash in the path, so it is read as a separator here.
        ''' </summary>
        Private Function ExeFolder() As String
            Return IO.Path.GetDirectoryName(Reflection.Assembly.GetEntryAssembly().Location.Replace("\"c, "/"c))
        End Function

    End Module

End Namespace
