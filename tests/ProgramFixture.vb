Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection
Imports IXLEZA._7.VirtualPrinterMulti
Imports IXLEZA._7.VirtualPrinterMulti.Core
Imports IXLEZA._7.VirtualPrinterMulti.Core.Settings
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Test helper for the program's tests: runs the SQL Server stand-in (stubs/SqlServer) on a free
''' port with a fresh database built from the program's Schema.sql and the public web service
''' (stubs/PublicWS) on the port of the endpoint in App.config, and writes config.cfg with one
''' connection to the database into the program's application folder.
''' </summary>
Public Class ProgramFixture
    Implements IDisposable

    Public ReadOnly Port As Integer
    Public ReadOnly Work As String = Path.Combine(Path.GetTempPath(), "vp-tests-" & Guid.NewGuid.ToString("N"))
    Private ReadOnly Server As Process
    Private ReadOnly WS As Process

    Public Shared ReadOnly Property AppFolder As String
        Get
            Return My.Application.Info.DirectoryPath
        End Get
    End Property

    Public Shared ReadOnly Property Repo As String
        Get
            Return Path.GetFullPath(Path.Combine(AppFolder, "..", "..", "..", ".."))
        End Get
    End Property

    Sub New()
        ' Every window the tests open keeps background workers on the thread pool, more than one
        ' program ever runs; without spare threads the web service's first call waits for them.
        Threading.ThreadPool.SetMinThreads(64, 64)
        Directory.CreateDirectory(Work)
        Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        l.Start()
        Port = CType(l.LocalEndpoint, Net.IPEndPoint).Port
        l.Stop()
        Dim info As New ProcessStartInfo("mono", String.Format("""{0}"" {1} ""{2}"" sa heslo ""{3}""", Path.Combine(Repo, "stubs", "SqlServer", "bin", "Debug", "net48", "SqlServer.exe"), Port, Path.Combine(Work, "db.sqlite"), Path.Combine(AppFolder, "Schema.sql")))
        info.UseShellExecute = False
        info.RedirectStandardOutput = True
        Server = Process.Start(info)
        AddHandler Server.OutputDataReceived, Sub(s, e) Return
        Server.BeginOutputReadLine()
        WS = Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(Repo, "stubs", "PublicWS", "bin", "Debug", "net48", "PublicWS.exe") & """ 8733") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        WS.StandardOutput.ReadLine()
        For i As Integer = 1 To 100
            Try
                Using c As New Net.Sockets.TcpClient("127.0.0.1", Port)
                End Using
                Exit For
            Catch
                Threading.Thread.Sleep(100)
            End Try
        Next
    End Sub

    ''' <summary>
    ''' A connection to the stand-in, as the settings dialog saves it.
    ''' </summary>
    Public Function NewConnection(Optional Password As String = "heslo") As IxlezaConnection
        Dim c As New IxlezaConnection
        c.Nazev = "Testovací DB"
        c.GUID = Guid.NewGuid.ToString
        c.SQLServer = "127.0.0.1"
        c.SQLPort = Port
        c.SQLDatabase = "IXLEZA"
        c.SQLUser = "sa"
        c.SQLPass = Password
        c.PrintRepeatCount = 1
        Return c
    End Function

    ''' <summary>
    ''' Writes config.cfg through the program's own SaveServerSettings and starts the program the
    ''' way My.MyApplication does: settings loaded, then frmMain created.
    ''' </summary>
    Public Function Start(ByVal ParamArray Connections() As IxlezaConnection) As frmMain
        WriteConfig(Connections)
        Current.ServerSettings = UI.LoadServerSettings()
        Return Launch()
    End Function

    Private Shared Last As frmMain

    ''' <summary>
    ''' Creates frmMain and stops the poll timer and the registration loop of the one created
    ''' before, so only the current window polls the queue.
    ''' </summary>
    Public Shared Function Launch() As frmMain
        If Last IsNot Nothing Then
            CType(GetType(frmMain).GetField("_iTimer", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Last), Timer).Enabled = False
            CType(GetType(frmMain).GetField("_BG_RegisterVS", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Last), System.ComponentModel.BackgroundWorker).CancelAsync()
        End If
        Last = New frmMain
        Return Last
    End Function

    Public Sub WriteConfig(ByVal ParamArray Connections() As IxlezaConnection)
        Current.ServerSettings = New ServerSettings(False, True, False, "Tiskový server", 1, Work, False, "", False, "", True)
        For Each c As IxlezaConnection In Connections
            Current.ServerSettings.IxlezaConnections.Add(c)
        Next
        UI.SaveServerSettings()
    End Sub

    ''' <summary>
    ''' Queues one row for this PC in NETCOM_PrintSpooler_Virtual.
    ''' </summary>
    Public Sub Queue(ByVal IDReport As Integer, ByVal Name As String, Optional Qry As String = "", Optional Copies As Integer = 1, Optional RAWFileData As String = Nothing, Optional TargetPrinter As String = "")
        Sql("INSERT INTO NETCOM_PrintSpooler_Virtual (IDReport, Name, Qry, Copies, QryType, StartPage, EndPage, TargetPrinter, RAWFileData, VirtualServer) VALUES (@p0, @p1, @p2, @p3, 9, 0, 0, @p4, @p5, @p6)", IDReport, Name, Qry, Copies, TargetPrinter, RAWFileData, Environment.MachineName)
    End Sub

    Public Function Queued() As Integer
        Return CInt(Sql("SELECT COUNT(*) FROM NETCOM_PrintSpooler_Virtual"))
    End Function

    ''' <summary>
    ''' Runs one poll of the queue as the program's timer does.
    ''' </summary>
    Public Shared Sub Tick(ByVal Main As frmMain)
        Invoke(Main, "iTimer_Tick", Nothing, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Answers the next modal window of type T: Answer sees it, then it is closed.
    ''' </summary>
    Public Shared Sub WhenShown(Of T As Form)(ByVal Answer As Action(Of T))
        Arm(Function(f) TypeOf f Is T, Sub(f)
                                           Answer(CType(f, T))
                                           f.Close()
                                       End Sub)
    End Sub

    Public Function Open() As SqlConnection
        Dim cn As New SqlConnection("server=127.0.0.1," & Port & ";Database=IXLEZA;User ID=sa;password=heslo;Pooling=False")
        cn.Open()
        Return cn
    End Function

    Public Function Sql(ByVal Text As String, ByVal ParamArray Values() As Object) As Object
        Using cn As SqlConnection = Open()
            Dim cmd As New SqlCommand(Text, cn)
            For i As Integer = 0 To Values.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, If(Values(i), DBNull.Value))
            Next
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ''' <summary>
    ''' Calls a private member of the program, as its own event handlers do.
    ''' </summary>
    Public Shared Function Invoke(ByVal Target As Object, ByVal Name As String, ByVal ParamArray Args() As Object) As Object
        Return Target.GetType().GetMethod(Name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(Target, Args)
    End Function

    Public Shared Function Log(ByVal Main As frmMain) As String
        Return String.Join(vbLf, Main.Logger.Items.Cast(Of Object).Select(Function(o) o.ToString()))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each p As Process In {Server, WS}
            Try
                p.Kill()
            Catch
            End Try
        Next
    End Sub
End Class

<CollectionDefinition("Program")>
Public Class ProgramCollection
    Implements ICollectionFixture(Of ProgramFixture)
End Class

''' <summary>
''' Base of the program's tests: the program runs under the Czech culture, as on its users' PCs.
''' </summary>
Public MustInherit Class ProgramTest
    Implements IDisposable
    Protected ReadOnly F As ProgramFixture
    Private ReadOnly Culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture

    Sub New(ByVal Fixture As ProgramFixture)
        F = Fixture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("cs-CZ")
        ' Mono's HttpUtility, which the library's B2C XML calls, switches the whole process to the
        ' web configuration system; the program reads its client endpoint from its own.
        Dim System As Reflection.FieldInfo = GetType(Configuration.ConfigurationManager).GetField("configSystem", BindingFlags.Static Or BindingFlags.NonPublic)
        If System.GetValue(Nothing).GetType().Name <> "ClientConfigurationSystem" Then System.SetValue(Nothing, Activator.CreateInstance(System.FieldType.Assembly.GetType("System.Configuration.ClientConfigurationSystem"), True))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Threading.Thread.CurrentThread.CurrentCulture = Culture
    End Sub
End Class

''' <summary>
''' Answers the message boxes and the folder and file dialogs that the program's forms show.
''' </summary>
Friend Module Dialogs
    ''' <summary>
    ''' Runs Act and answers the message box it shows (Mono's MessageBoxForm) with the button
    ''' Answer; returns the box's text, or Nothing when none was shown.
    ''' </summary>
    Public Function MessageOf(ByVal Act As Action, Optional ByVal Answer As MsgBoxResult = MsgBoxResult.Ok) As String
        Dim Text As String = Nothing
        AnswerNext(Function(f) f.GetType().Name = "MessageBoxForm", Sub(f)
                                                                   Text = CStr(Field(f, "msgbox_text"))
                                                                   f.GetType().GetMethod(Answer.ToString() & "Click", Flags).Invoke(f, {f, EventArgs.Empty})
                                                               End Sub, Act)
        Return Text
    End Function

    ''' <summary>
    ''' Runs Act and answers the folder or file dialog it shows (Mono's CommonDialog form) with Choice.
    ''' </summary>
    Public Sub Pick(ByVal Choice As String, ByVal Act As Action)
        AnswerNext(Function(f) f.GetType().Name = "DialogForm", Sub(f)
                                                               Dim Dialog As Object = Field(f, "owner")
                                                               If TypeOf Dialog Is FolderBrowserDialog Then
                                                                   CType(Dialog, FolderBrowserDialog).SelectedPath = Choice
                                                                   CType(Field(Dialog, "okButton"), Button).PerformClick()
                                                               Else
                                                                   CType(Field(Dialog, "fileNameComboBox"), ComboBox).Text = Choice
                                                                   CType(Field(Dialog, "openSaveButton"), Button).PerformClick()
                                                               End If
                                                           End Sub, Act)
    End Sub

    Private Sub AnswerNext(ByVal Match As Func(Of Form, Boolean), ByVal Reply As Action(Of Form), ByVal Act As Action)
        Dim tm As Timer = Arm(Match, Reply)
        Act()
        tm.Stop()
    End Sub

    ''' <summary>
    ''' Polls the open windows (a modal one pumps the timer) and hands the first that Match picks
    ''' to Reply, once.
    ''' </summary>
    Public Function Arm(ByVal Match As Func(Of Form, Boolean), ByVal Reply As Action(Of Form)) As Timer
        Dim tm As New Timer With {.Interval = 200}
        AddHandler tm.Tick, Sub()
                                Dim f As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Match)
                                If f Is Nothing Then Return
                                tm.Stop()
                                Reply(f)
                            End Sub
        tm.Start()
        Return tm
    End Function

    Private Const Flags As Reflection.BindingFlags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic

    Private Function Field(ByVal Target As Object, ByVal Name As String) As Object
        Dim t As Type = Target.GetType()
        While t.GetField(Name, Flags) Is Nothing
            t = t.BaseType
        End While
        Return t.GetField(Name, Flags).GetValue(Target)
    End Function
End Module
