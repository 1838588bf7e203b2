Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports IXLEZA._7.VirtualPrinterMulti
Imports IXLEZA._7.VirtualPrinterMulti.Core
Imports IXLEZA._7.VirtualPrinterMulti.Core.Settings
Imports Infragistics.Win.UltraWinToolbars
Imports Xunit

<Collection("Program")>
Public Class P10_RemoteHelpTests
    Inherits ProgramTest

    Private ReadOnly Exe As String = Path.Combine(ProgramFixture.AppFolder, "vzdalenapomoc.exe")
    Private ReadOnly ExeLog As String = Path.Combine(ProgramFixture.AppFolder, "vzdalenapomoc.log")

    Sub New(ByVal Fixture As ProgramFixture)
        MyBase.New(Fixture)
    End Sub

    ''' <summary>
    ''' Clicks the Remote help tool of frmMain and answers its question.
    ''' </summary>
    Private Function RemoteHelp(ByVal Main As frmMain, ByVal Answer As MsgBoxResult) As String
        Return MessageOf(Sub() ProgramFixture.Invoke(Main, "UltraToolbarsManager1_ToolClick", Main.UltraToolbarsManager1, New ToolClickEventArgs(Main.UltraToolbarsManager1.Tools("TeamViewer"))), Answer)
    End Function

    <Fact>
    Public Sub YesStartsTheRemoteHelpProgramFromTheApplicationFolder()
        File.Copy(Path.Combine(ProgramFixture.Repo, "stubs", "RemoteHelp", "bin", "Debug", "net48", "vzdalenapomoc.exe"), Exe, True)
        Try
            Dim Question As String = RemoteHelp(F.Start(), MsgBoxResult.Yes)

            Assert.Contains("vzdálená pomoc", Question)
            For i As Integer = 1 To 100
                If File.Exists(ExeLog) Then Exit For
                Threading.Thread.Sleep(100)
            Next
            Assert.Contains("remote help started", File.ReadAllText(ExeLog))
        Finally
            File.Delete(Exe)
            File.Delete(ExeLog)
        End Try
    End Sub

    <Fact>
    Public Sub NoStartsNothingAndAMissingProgramIsLogged()
        File.Delete(Exe)
        Dim Main = F.Start()

        RemoteHelp(Main, MsgBoxResult.No)
        Assert.DoesNotContain("Nastala chyba", ProgramFixture.Log(Main))

        RemoteHelp(Main, MsgBoxResult.Yes)
        Assert.Contains("Nastala chyba při pokusu o spuštění TV", ProgramFixture.Log(Main))
        Assert.False(File.Exists(ExeLog))
    End Sub
End Class

<Collection("Program")>
Public Class P11_ConnectionProblemTests
    Inherits ProgramTest

    ' The handlers of GlobalEventing.ConnectionProblem: every frmMain made by the tests adds one
    ' that calls Application.Restart, which would restart the test run.
    Private Shared ReadOnly Handlers As FieldInfo = GetType(GlobalEventing).GetField("ConnectionProblemEvent", BindingFlags.Static Or BindingFlags.NonPublic)

    Sub New(ByVal Fixture As ProgramFixture)
        MyBase.New(Fixture)
    End Sub

    ''' <summary>
    ''' A connection set to use the SSL tunnel with a certificate file that the tunnel refuses.
    ''' </summary>
    Private Function SslConnection() As IxlezaConnection
        Dim c = F.NewConnection()
        c.SQLUseIxlezaSSL = True
        c.SQLCertFile = Path.Combine(F.Work, "vp.cer")
        File.WriteAllText(c.SQLCertFile, "certifikát")
        Return c
    End Function

    ''' <summary>
    ''' Runs Test with only Handler listening to ConnectionProblem, then puts the program's
    ''' handlers back.
    ''' </summary>
    Private Shared Sub WithOwnHandler(ByVal Handler As GlobalEventing.ConnectionProblemEventHandler, ByVal Test As Action)
        Dim Saved As Object = Handlers.GetValue(Nothing)
        Handlers.SetValue(Nothing, Nothing)
        AddHandler GlobalEventing.ConnectionProblem, Handler
        Try
            Test()
        Finally
            RemoveHandler GlobalEventing.ConnectionProblem, Handler
            Handlers.SetValue(Nothing, Saved)
        End Try
    End Sub

    <Fact>
    Public Sub FailedSslConnectionRaisesConnectionProblemAndGivesNothing()
        ' The server end is the local end of a tunnel with nothing behind it: it drops each
        ' connection, so every attempt fails at once. (Not a closed port: Mono's SqlClient retries
        ' a refused connection until its 30 s Connection Timeout.)
        Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        l.Start()
        Dim t As New Threading.Thread(Sub()
                                          Try
                                              Do
                                                  l.AcceptSocket().Close()
                                              Loop
                                          Catch
                                          End Try
                                      End Sub) With {.IsBackground = True}
        t.Start()
        Dim c = SslConnection()
        c.Con_SQLServer = "127.0.0.1"
        c.Con_SQLServerPort = CType(l.LocalEndpoint, Net.IPEndPoint).Port
        Dim Raised As Integer = 0
        Try
            WithOwnHandler(Sub() Raised += 1,
                           Sub()
                               Assert.Null(Database.Connection(c))
                               Assert.Equal(1, Raised)

                               ' Without the tunnel the failure is quiet.
                               c.SQLUseIxlezaSSL = False
                               Assert.Null(Database.Connection(c))
                               Assert.Equal(1, Raised)
                           End Sub)
        Finally
            l.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub StartWithARefusedCertificateLogsItAndProcessesNothing()
        Dim Raised As Integer = 0
        WithOwnHandler(Sub() Raised += 1,
                       Sub()
                           Try
                               Dim Main = F.Start(SslConnection())

                               Dim Log As String = ProgramFixture.Log(Main)
                               Assert.Contains("Soubor s certifikátem se nepodařilo načíst!", Log)
                               Assert.Contains("Nenalezeny žádné aktivní Ixleza SQL spojení", Log)
                               Assert.False(Current.ServerSettings.IxlezaConnections.IxlezaConnectionByIndex(1).Process)
                               Assert.Equal(0, Raised)
                           Finally
                               ' Leave no failing connection for the workers of earlier windows.
                               F.WriteConfig()
                           End Try
                       End Sub)
    End Sub
End Class
