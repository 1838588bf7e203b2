' Stand-in for the remote-help program vzdalenapomoc.exe: writes a line to vzdalenapomoc.log beside itself and exits.
Namespace RemoteHelpStandIn

    Module Program

        Sub Main(ByVal args As String())
            IO.File.AppendAllText(IO.Path.Combine(ExeFolder(), "vzdalenapomoc.log"), DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") & " remote help started " & String.Join(" ", args) & Environment.NewLine)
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
