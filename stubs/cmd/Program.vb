' Stand-in for Windows' command interpreter cmd: each line read from standard input runs through /bin/sh -c (backslashes taken as path separators), its output passes through, and it exits at end of input.
Namespace CmdStandIn

    Module Program

        Function Main() As Integer
            Dim exitCode As Integer = 0
            Dim line As String = Console.ReadLine()
            While line IsNot Nothing
                If line.Trim() <> "" Then exitCode = RunLine(line)
                line = Console.ReadLine()
            End While
            Return exitCode
        End Function

        Private Function RunLine(ByVal line As String) As Integer
            ' To cmd a backslash is a path separator, never an escape, so paths such as
            ' "/data\output.txt" that the program builds reach the shell with forward slashes.
            line = line.Replace("\", "/")
            ' Mono splits Arguments the way a POSIX shell does, so the line goes as one single-quoted word.
            Dim info As New ProcessStartInfo("/bin/sh", "-c '" & line.Replace("'", "'\''") & "'")
            info.UseShellExecute = False
            info.RedirectStandardOutput = True
            info.RedirectStandardError = True
            Using p As Process = Process.Start(info)
                ' Standard error is read on another thread so neither pipe can fill up and block.
                Dim errTask = p.StandardError.ReadToEndAsync()
                Console.Out.Write(p.StandardOutput.ReadToEnd())
                Console.Error.Write(errTask.Result)
                p.WaitForExit()
                Return p.ExitCode
            End Using
        End Function

    End Module

End Namespace
