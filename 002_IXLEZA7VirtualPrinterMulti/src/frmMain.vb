' Runs a tray-resident poller that prints jobs queued in SQL Server, one pass per iTimer tick over
' each active, processing connection in Current.ServerSettings.IxlezaConnections (indexed 1 to
' Pocet). Startup loads each connection's mappings, then Nacist fills the printer list, starts SSL
' tunnels that set each connection's Con_* endpoints and Process flag, starts two workers that
' register this PC in NETCOM_VirtualServers, and enables the timer. A tick reads spooler rows,
' ensures a printer mapping, prints or exports each row and deletes it once printed. Logging from
' any thread goes through LogAddItem, and Reload drains both workers before starting over.
Imports System.Runtime.InteropServices
Imports Infragistics.Win.UltraWinListView
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolTip
Imports Infragistics.Win.UltraWinEditors
Imports IXLEZA._7.VirtualPrinterMulti.Core
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports IXLEZA._7.VirtualPrinterMulti.Core.Enums
Imports IXLEZA._7.VirtualPrinterMulti.Core.Settings
Imports IXLEZA._7.VirtualPrinterMulti.Core.Forms.Settings
Imports System.IO
Imports IXLEZA.SSLTunnel.Win
Imports InterfaceDefinition.ClassesVirtualPrintServer


Public Class frmMain
    ''' <summary>
    ''' Native icon handles made once in New from the two resources; SetIconWaiting and
    ''' SetIconPrinting wrap them in a new Icon on each switch, so the bitmaps are not converted
    ''' again on every tick.
    ''' </summary>
    Private PrinterWaitHandler As IntPtr
    Private PrinterPrintHandler As IntPtr
    ''' <summary>
    ''' Polling timer whose Tick handler runs on the UI thread, so a pass over the queue blocks the
    ''' form. Nacist sets Interval from TimerInterval seconds and enables it; the tick handler and
    ''' the toolbar dialogs switch it off while they work.
    ''' </summary>
    Private WithEvents iTimer As Timer = New Timer
    ''' <summary>
    ''' Public address from BG_GetIP, already passed through Database.CorrectSQLString because
    ''' RegisterPrintServer splices it into SQL text. Stays empty until the lookup finishes and is
    ''' empty again when the web service call fails.
    ''' </summary>
    Private WanIP As String = ""
    ''' <summary>
    ''' Runs the single WAN address lookup; its completion handler performs the first registration
    ''' of this PC.
    ''' </summary>
    Private WithEvents BG_GetIP As System.ComponentModel.BackgroundWorker = New System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' Long-running loop that repeats the registration about once a minute until Reload cancels it.
    ''' </summary>
    Private WithEvents BG_RegisterVS As System.ComponentModel.BackgroundWorker = New System.ComponentModel.BackgroundWorker
    Private EG As GlobalEventing
    ''' <summary>
    ''' True once Nacist has finished its setup; while False, cboPrinters_ValueChanged does not save
    ''' the selection, so filling and preselecting the combo does not overwrite LastPrinter. Reload
    ''' sets it False before refilling.
    ''' </summary>
    Private iFRMLoaded As Boolean = False

    ''' <summary>
    ''' Startup runs in a fixed order: the icons exist before SetIconWaiting uses them, and
    ''' InitializeSystem attaches each connection's report definitions and mappings before Nacist
    ''' can enable the timer that reads them.
    ''' </summary>
    Sub New()
        InitializeComponent()
        PrinterWaitHandler = My.Resources.Printer16.GetHicon
        PrinterPrintHandler = My.Resources.PrinterRed.GetHicon
        ' Attached through the type name, so this is a Shared event; whatever raises it makes this
        ' form restart the whole process, which rebuilds the tunnels from the beginning.
        AddHandler GlobalEventing.ConnectionProblem, AddressOf ConnectionProblem
        ' CancelAsync throws InvalidOperationException unless WorkerSupportsCancellation is True,
        ' and Reload calls it on both workers.
        BG_GetIP.WorkerSupportsCancellation = True
        BG_RegisterVS.WorkerSupportsCancellation = True
        SetIconWaiting()
        InitializeSystem()

        Nacist()
        ' Started minimized: the form goes to the tray once the application framework has shown it.
        If Current.ServerSettings.StartMinimized Then AddHandler Shown, AddressOf FormHide
    End Sub

    ''' <summary>
    ''' Funkce vzniká na základě chyby SSL tunelu do databáze, kdy po restartu musí proces znovu spustit funkce, 
    ''' které navážou nové spojení s SSL Tunelem před voláním databázového interfacu.
    ''' Problem spočívá v tom, že databázové spojení, které je nelezeno nabázovému interfacu má zadáne Local IP a LocalPort,
    ''' který tunel použije. Pokud tunel běží, tak poptávaný port je volný. Po pádu tunel pokusy o port po delší čase odejde, 
    ''' ale v mezičase použije systém a prváě tento port spotřebuje. Proto, po restartu není možné zustat na starém porty a mousí se
    ''' je vymazat. Tato funkce zajistí, že se před voláním databázového interfacu projde procesem startu spojení na tunel
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ConnectionProblem()
        Application.Restart()
    End Sub

    ''' <summary>
    ''' For each connection 1 to Pocet, inactive ones included, makes sure
    ''' DataFolderPath\&lt;GUID&gt; exists and attaches the report definitions and the mappings read
    ''' from that folder's mappings.cfg. The loop sits inside one Try, so an exception on one
    ''' connection is logged and the connections after it keep whatever definitions and mappings
    ''' they had.
    ''' </summary>
    Private Sub InitializeSystem()
        Try
            If Current.ServerSettings.IxlezaConnections.Pocet > 0 Then
                For i As Integer = 1 To Current.ServerSettings.IxlezaConnections.Pocet
                    Dim DirName As String = Current.ServerSettings.IxlezaConnections.IxlezaConnectionByIndex(i).GUID
                    If System.IO.Directory.Exists(Current.ServerSettings.DataFolderPath & "\" & DirName) = False Then
                        System.IO.Directory.CreateDirectory(Current.ServerSettings.DataFolderPath & "\" & DirName)
                    End If
                    ' LoadReportDefinitions receives only the GUID folder name, while
                    ' LoadPrinterMappings below gets a full file path such as
                    ' DataFolderPath\<GUID>\mappings.cfg.
                    Current.ServerSettings.IxlezaConnections.IxlezaConnectionByIndex(i).ReportDefinitions = Core.Settings.UI.LoadReportDefinitions(DirName)
                    Current.ServerSettings.IxlezaConnections.IxlezaConnectionByIndex(i).PrinterMappings = InterfaceDefinition.ClassesVirtualPrintServer.UI.LoadPrinterMappings(Current.ServerSettings.DataFolderPath & "\" & DirName & "\mappings.cfg")
                Next
            End If
        Catch ex As Exception
            ' A fresh IxlezaConnection is passed wherever a message belongs to no particular
            ' connection; LogAddItem2 adds the bracketed name only when Nazev is non-blank.
            LogAddItem(ex.ToString(), New Core.Settings.IxlezaConnection)
        End Try
    End Sub
    ''' <summary>
    ''' Shows the idle tray icon. The 50 ms pause runs on the calling thread, which on the timer
    ''' path is the UI thread.
    ''' </summary>
    Private Sub SetIconWaiting()
        Try
            NotifyIcon1.Icon = System.Drawing.Icon.FromHandle(PrinterWaitHandler)
            Threading.Thread.Sleep(50)
        Catch ex As Exception
            LogAddItem(ex.ToString(), New Core.Settings.IxlezaConnection)
        End Try
    End Sub
    ''' <summary>
    ''' Shows the busy tray icon for the length of a timer pass; iTimer_Tick switches back with
    ''' SetIconWaiting only when the pass ends without an exception.
    ''' </summary>
    Private Sub SetIconPrinting()
        Try
            NotifyIcon1.Icon = System.Drawing.Icon.FromHandle(PrinterPrintHandler)
            Threading.Thread.Sleep(50)
        Catch ex As Exception
            LogAddItem(ex.ToString(), New Core.Settings.IxlezaConnection)
        End Try
    End Sub

    ''' <summary>
    ''' Restores the form from the tray: visible, in the taskbar, normal size and TopMost so it
    ''' appears above other windows. Used by a tray double-click and by the Show tool.
    ''' </summary>
    Private Sub ShowInFront()
        Try
            Me.Visible = True
            TopMost = True
            ShowInTaskbar = True
            WindowState = FormWindowState.Normal
            Me.BringToFront()
            Me.Show()
            Me.Activate()
        Catch ex As Exception
            LogAddItem(ex.ToString(), New Core.Settings.IxlezaConnection)
        End Try
    End Sub
    ''' <summary>
    ''' Sends the form to the tray: minimized, hidden and out of the taskbar, leaving only
    ''' NotifyIcon1. Used for the Shown event when StartMinimized is set and for the window's close
    ''' button.
    ''' </summary>
    Sub FormHide()
        Try
            TopMost = False
            ShowInTaskbar = False
            WindowState = FormWindowState.Minimized
            Me.Visible = False
            Me.Hide()
        Catch ex As Exception
            LogAddItem(ex.ToString(), New Core.Settings.IxlezaConnection)
        End Try
    End Sub

    Private Sub NotifyIcon1_MouseDoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon1.MouseDoubleClick
        Try
            ShowInFront()
        Catch ex As Exception
            LogAddItem(ex.ToString(), New Core.Settings.IxlezaConnection)
        End Try
    End Sub
    ''' <summary>
    ''' Only a user close is turned into hiding; closes for other reasons, such as a Windows
    ''' shutdown, proceed. The AppEnd tool quits with End instead.
    ''' </summary>
    Private Sub FrmMain_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If e.CloseReason = CloseReason.UserClosing Then
                FormHide()
                e.Cancel = True
            End If
        Catch ex As Exception
            LogAddItem(ex.ToString(), New Core.Settings.IxlezaConnection)
        End Try
    End Sub
    ''' <summary>
    ''' Shows the selected log line in full in a message box. With nothing selected SelectedIndex is
    ''' -1, the indexer throws and the empty Catch ignores it.
    ''' </summary>
    Private Sub Logger_DoubleClick(sender As Object, e As System.EventArgs) Handles Logger.DoubleClick
        Try
            MsgBox(Logger.Items.Item(Logger.SelectedIndex).ToString())
        Catch

        End Try
    End Sub
    ''' <summary>
    ''' Writes the file log first, on the caller's thread and only when SaveLogToFile is set,
    ''' prefixing the connection name in brackets, then hands off to LogAddItem2 for the on-screen
    ''' list.
    ''' </summary>
    Private Sub LogAddItem(ByVal Item As String, ByVal Ixleza As IxlezaConnection)
        If Current.ServerSettings.SaveLogToFile Then
            Core.ErrorLogger.Log("[" & Ixleza.Nazev & "] - " & Item)
        End If
        LogAddItem2(Item, Ixleza)
    End Sub
    ''' <summary>
    ''' Appends a timestamped line to Logger. Called off the UI thread it re-invokes itself through
    ''' Invoke, which blocks the caller until the UI thread has added the line. Example: Nazev A and
    ''' text x give '&lt;Now&gt; : [A] - x'; a blank Nazev gives '&lt;Now&gt; : x'. Any failure, for
    ''' example a form without a window handle, is swallowed so logging never throws to its caller.
    ''' </summary>
    Private Sub LogAddItem2(ByVal Item As String, ByVal Ixleza As IxlezaConnection)
        Try
            If Logger.InvokeRequired Then
                Dim d As New SetTextCallback(AddressOf LogAddItem2)
                Me.Invoke(d, New Object() {Item, Ixleza})
            Else
                If Trim(Ixleza.Nazev).Length > 0 Then
                    Logger.Items.Add(Now.ToString & " : [" & Ixleza.Nazev & "] - " & Item)
                Else
                    Logger.Items.Add(Now.ToString & " : " & Item)
                End If
            End If
        Catch

        End Try
    End Sub

    ''' <summary>
    ''' Matches LogAddItem2's signature so that method can marshal itself through Invoke.
    ''' </summary>
    Public Delegate Sub SetTextCallback(ByVal Item As String, ByVal Ixleza As IxlezaConnection)
    Public Delegate Sub SetLogClear()

    ''' <summary>
    ''' Empties the on-screen log, marshalling to the UI thread the same way as LogAddItem2; the
    ''' file log is untouched.
    ''' </summary>
    Private Sub LogClear()
        Try
            If Logger.InvokeRequired Then
                Dim d As New SetLogClear(AddressOf LogClear)
                Me.Invoke(d, New Object() {})
            Else
                Logger.Items.Clear()
            End If
        Catch ex As Exception
            LogAddItem(ex.ToString(), New Core.Settings.IxlezaConnection)
        End Try
    End Sub
    ''' <summary>
    ''' Selects the system default printer, whose name a new PrinterSettings carries. When no combo
    ''' entry matches that text, the selection stays as it was. A change here fires
    ''' cboPrinters_ValueChanged, which saves it as LastPrinter once iFRMLoaded is True.
    ''' </summary>
    Private Sub SetDefaultPrinter()
        Try
            Dim Defaultni As New PrinterSettings
            For i As Integer = 0 To cboPrinters.Items.Count - 1
                If cboPrinters.Items(i).DisplayText = Defaultni.PrinterName Then
                    cboPrinters.SelectedIndex = i
                    Exit Sub
                End If
            Next
        Catch ex As Exception
            LogAddItem(ex.ToString(), New Core.Settings.IxlezaConnection)
        End Try
    End Sub
    ''' <summary>
    ''' Starts vzdalenapomoc.exe from the application folder without waiting for it; a missing file
    ''' or start failure is only logged with its message.
    ''' </summary>
    Private Sub RunTeamViewer()
        Try
            Dim iProcess As New Process
            iProcess.StartInfo.FileName = My.Application.Info.DirectoryPath & "\vzdalenapomoc.exe"
            iProcess.Start()
        Catch ex As Exception
            LogAddItem("Nastala chyba při pokusu o spuštění TV. Kód chyby : " & ex.Message, New Core.Settings.IxlezaConnection)
        End Try
    End Sub

    ''' <summary>
    ''' Main setup, run from New and from Reload: fills the printer combo, starts tunnels, counts
    ''' connections able to process and, only when at least one can, starts both workers and the
    ''' timer. Any exception is logged and leaves the remaining steps undone, including setting
    ''' iFRMLoaded.
    ''' </summary>
    Private Sub Nacist()
        Try
            Me.Text = "Ixleza.NET Virtual Printer Multi ( " & My.Application.Info.Version.ToString & " )"
            UltraToolbarsManager1.Tools("Info").SharedProps.Caption = "Ixleza.NET Virtual Printer " & My.Application.Info.Version.ToString

            FillPrintersCombo()

            If Current.ServerSettings.SettingsLoaded = True Then
                If Current.ServerSettings.IxlezaConnections.Pocet > 0 Then

                    Dim cSettings As SSLTunnel.Win.App.AppSettings = SSLTunnel.Win.App.GetSettingsFromAppConfig()

                    Dim i As Integer = 1
                    Dim Message As String = ""
                    Dim PocetProcess As Integer
                    ' Builds the names of active connections for the start message, with ' ; '
                    ' after each one except the one at index Pocet. Example: A, B inactive, C
                    ' gives 'A ; C'; A and B active with C inactive gives 'A ; B ; ', which Trim
                    ' below turns into 'A ; B ;'.
                    For i = 1 To Current.ServerSettings.IxlezaConnections.Pocet
                        If Current.ServerSettings.IxlezaConnections.IxlezaConnectionByIndex(i).Neaktivni = False Then
                            If i = Current.ServerSettings.IxlezaConnections.Pocet Then
                                Message = Message & Current.ServerSettings.IxlezaConnections.IxlezaConnectionByIndex(i).Nazev
                            Else
                                Message = Message & Current.ServerSettings.IxlezaConnections.IxlezaConnectionByIndex(i).Nazev & " ; "
                            End If
                        End If
                    Next

                    ' RunSSLTunnels sets Process to False for a connection whose certificate or
                    ' tunnel fails, so it has to run before the count below; only connections that
                    ' are active and still have Process set are polled by iTimer_Tick.
                    RunSSLTunnels()
                    PocetProcess = 0
                    For i = 1 To Current.ServerSettings.IxlezaConnections.Pocet
                        If Current.ServerSettings.IxlezaConnections.IxlezaConnectionByIndex(i).Process And Current.ServerSettings.IxlezaConnections.IxlezaConnectionByIndex(i).Neaktivni = False Then
                            PocetProcess = PocetProcess + 1
                        End If
                    Next

                    ' With nothing to process the method returns here: neither worker nor the
                    ' timer starts, the PrinterMappings tool keeps its current state and
                    ' iFRMLoaded stays False, so printer selections are not saved.
                    If PocetProcess = 0 Then
                        LogAddItem("Nenalezeny žádné aktivní Ixleza SQL spojení. Aplikace nezpracovává tiskové sestavy", New Core.Settings.IxlezaConnection)
                        Return
                    End If

                    Message = Trim(Message)
                    LogAddItem("Spuštěna kontrola tisku v intervalu " & Current.ServerSettings.TimerInterval & "s v SQL DB : " & Message, New Core.Settings.IxlezaConnection)

                    ' Both workers run in parallel. RunWorkerAsync throws while a worker is still
                    ' busy, which is why Reload waits for both to finish before calling Nacist
                    ' again.
                    BG_GetIP.RunWorkerAsync()
                    BG_RegisterVS.RunWorkerAsync()

                    ' TimerInterval is in seconds: 5 gives 5000 ms. A value below 1 makes the
                    ' Interval setter throw, and the Catch below logs it with the timer left off.
                    iTimer.Interval = Current.ServerSettings.TimerInterval * 1000
                    iTimer.Enabled = True
                    My.Application.DoEvents()

                    UltraToolbarsManager1.Tools("PrinterMappings").SharedProps.Enabled = True
                Else
                    LogAddItem("Nemáte zadáno připojení k databázím SQL. Aplikace nezpracovává tiskové sestavy", New Core.Settings.IxlezaConnection)
                    UltraToolbarsManager1.Tools("PrinterMappings").SharedProps.Enabled = False
                End If
            Else
                LogAddItem("Nepodařilo se načíst konfiguraci aplikace. Aplikace nezpracovává tiskové sestavy", New Core.Settings.IxlezaConnection)
            End If

            iFRMLoaded = True
        Catch ex As Exception
            LogAddItem(ex.ToString(), New Core.Settings.IxlezaConnection)
        End Try
    End Sub

    Private Sub RunSSLTunnels()
        '**************************************************************************
        '* GET AND VALIDATE IXLEZA APPLICATION SETTINGS (from APP.CONFIG section) *
        '* This settings contains Debug option - enable logging and global PID    *
        '* validation ON/OFF.                                                     *
        '**************************************************************************
        Dim cSettings As SSLTunnel.Win.App.AppSettings = SSLTunnel.Win.App.GetSettingsFromAppConfig()

        For i As Integer = 1 To Current.ServerSettings.IxlezaConnections.Pocet
            Dim NexConnection As IxlezaConnection = Current.ServerSettings.IxlezaConnections.IxlezaConnectionByIndex(i)
            If NexConnection.Neaktivni = False Then
                Select Case NexConnection.SQLFilesSameasDataDB
                    Case False

                        ' The certificate file name is resolved against the application folder;
                        ' Path.Combine returns it unchanged when it is already a rooted path.
                        If NexConnection.SQLUseIxlezaSSL Then
                            '****************************************************************************
                            '* READ SSL INIT SETTINGS AND CREATE SSLTunnel OBJECT instance for CONNECTIONMANAGER *
                            '****************************************************************************
                            Dim CertFile As String = Path.Combine(My.Application.Info.DirectoryPath, NexConnection.SQLCertFile)

                            ' The same HWUniqueID("VP") value is passed here to
                            ' ValidateCertificateFile and below to
                            ' GetX509CertificateFromCryptedFile for the same file.
                            Dim CertRes As SSLTunnel.Core.Certificates.ValidationFileCertificateResponse = SSLTunnel.Core.Certificates.ValidateCertificateFile(CertFile, SSLTunnel.Win.HWID.HWUniqueID("VP"))
                            If CertRes.Status <> SSLTunnel.Core.Certificates.ValidationFileCertificateStatus.OK Then
                                LogAddItem("Soubor s certifikátem se nepodařilo načíst!", Current.ServerSettings.IxlezaConnections.IxlezaConnectionByIndex(i))
                                ' Process False keeps iTimer_Tick from polling this connection;
                                ' Continue For also skips the files part, leaving its Con_* values
                                ' as they were.
                                NexConnection.Process = False
                                Continue For
                            End If

                            '************************************************
                            '* PREPARE THE SSLTUNNEL STARTUP SETTINGS       *
                            '* Use Global GID and local machine UID as seed *
                            '************************************************
                            NexConnection.SSLTunnel = New SSLTunnel.Core.SSLTunnel("VP", "VP_SSL_Log", NexConnection.SQLServer, NexConnection.SQLPort, SSLTunnel.Core.Certificates.GetX509CertificateFromCryptedFile(CertFile, SSLTunnel.Win.HWID.HWUniqueID("VP")), cSettings.VerifyPID, 0, cSettings.Debug, SSLTunnel.Core.SSLTunnel.OSType.Unix, SSLTunnel.Core.SSLTunnel.TlsVersions.TLS12)

                            '******************************************
                            '* STARTUP the SSLTUNNEL CONNECTION MANAGER *
                            '******************************************
                            Dim LocalListenerInitSQLServer As SSLTunnel.Core.SSLTunnel.InitResponse = NexConnection.SSLTunnel.Init()
                            ' When Init fails, ErrorText carries the reason into the log and the
                            ' connection stops being processed.
                            If LocalListenerInitSQLServer.Started = False Then
                                LogAddItem("Nepodařilo se inicializovat Ixleza SSL Tunnel. Chyba : " + LocalListenerInitSQLServer.ErrorText, Current.ServerSettings.IxlezaConnections.IxlezaConnectionByIndex(i))
                                NexConnection.Process = False
                                Continue For
                            End If

                            LogAddItem("SSL Tunnel1 spuštěn.", Current.ServerSettings.IxlezaConnections.IxlezaConnectionByIndex(i))

                            '**************************************************
                            '* CONNECT THE DATABASE INTERFACES TO SSL TUNNEL *
                            '**************************************************
                            NexConnection.Con_SQLServer = "127.0.0.1"
                            ' Paired with the loopback host set above, the port of the local
                            ' listener that Init opened takes the place of SQLPort.
                            NexConnection.Con_SQLServerPort = LocalListenerInitSQLServer.LocalListenerPort
                        Else
                            ' Without SSL the data connection goes straight to the configured
                            ' server and port.
                            NexConnection.Con_SQLServer = NexConnection.SQLServer
                            NexConnection.Con_SQLServerPort = NexConnection.SQLPort
                        End If

                        ' Files database, reached only when the data part above did not fail; it
                        ' gets its own certificate file, tunnel object and listener port, set the
                        ' same way as the data connection.
                        If NexConnection.SQLFilesUseIxlezaSSL Then
                            '****************************************************************************
                            '* READ SSL INIT SETTINGS AND CREATE SSLTunnel OBJECT instance for FILESMANAGER *
                            '****************************************************************************
                            Dim CertFile As String = Path.Combine(My.Application.Info.DirectoryPath, NexConnection.SQLFilesCertFile)
                            Dim CertRes As SSLTunnel.Core.Certificates.ValidationFileCertificateResponse = SSLTunnel.Core.Certificates.ValidateCertificateFile(CertFile, SSLTunnel.Win.HWID.HWUniqueID("VP"))
                            If CertRes.Status <> SSLTunnel.Core.Certificates.ValidationFileCertificateStatus.OK Then
                                LogAddItem("Soubor s certifikátem se nepodařilo načíst!", Current.ServerSettings.IxlezaConnections.IxlezaConnectionByIndex(i))
                                NexConnection.Process = False
                                Continue For
                            End If

                            '************************************************
                            '* PREPARE THE SSLTUNNEL STARTUP SETTINGS       *
                            '* Use Global GID and local machine UID as seed *
                            '************************************************
                            NexConnection.SSLTunnelFiles = New SSLTunnel.Core.SSLTunnel("VP", "VP_SSL_Log", NexConnection.SQLFilesServer, NexConnection.SQLFilesPort, SSLTunnel.Core.Certificates.GetX509CertificateFromCryptedFile(CertFile, SSLTunnel.Win.HWID.HWUniqueID("VP")), cSettings.VerifyPID, 0, cSettings.Debug, SSLTunnel.Core.SSLTunnel.OSType.Unix, SSLTunnel.Core.SSLTunnel.TlsVersions.TLS12)

                            '******************************************
                            '* STARTUP the SSLTUNNEL CONNECTION MANAGER *
                            '******************************************
                            Dim LocalListenerInitSQLServerFiles As SSLTunnel.Core.SSLTunnel.InitResponse = NexConnection.SSLTunnelFiles.Init()
                            If LocalListenerInitSQLServerFiles.Started = False Then
                                LogAddItem("Nepodařilo se inicializovat Ixleza SSL Tunnel. Chyba : " + LocalListenerInitSQLServerFiles.ErrorText, Current.ServerSettings.IxlezaConnections.IxlezaConnectionByIndex(i))
                                NexConnection.Process = False
                                Continue For
                            End If

                            LogAddItem("SSL Tunnel2 spuštěn.", Current.ServerSettings.IxlezaConnections.IxlezaConnectionByIndex(i))

                            '******************************************************
                            '* CONNECT THE FILES DATABASE INTERFACES TO SSL TUNNEL *
                            '******************************************************
                            NexConnection.Con_SQLServerFiles = "127.0.0.1"
                            NexConnection.Con_SQLServerFilesPort = LocalListenerInitSQLServerFiles.LocalListenerPort
                        Else
                            NexConnection.Con_SQLServerFiles = NexConnection.SQLFilesServer
                            NexConnection.Con_SQLServerFilesPort = NexConnection.SQLFilesPort
                        End If

                    ' Files live in the data database: one tunnel, or the plain server and port,
                    ' serves both endpoints and the SQLFiles* settings are not read.
                    Case True

                        'Database
                        If NexConnection.SQLUseIxlezaSSL Then
                            '*************************************************************************
                            '* READ SSL INIT SETTINGS AND CREATE SSLTunnel OBJECT instance *
                            '*************************************************************************
                            Dim CertFile As String = Path.Combine(My.Application.Info.DirectoryPath, NexConnection.SQLCertFile)
                            Dim CertRes As SSLTunnel.Core.Certificates.ValidationFileCertificateResponse = SSLTunnel.Core.Certificates.ValidateCertificateFile(CertFile, SSLTunnel.Win.HWID.HWUniqueID("VP"))
                            If CertRes.Status <> SSLTunnel.Core.Certificates.ValidationFileCertificateStatus.OK Then
                                LogAddItem("Soubor s certifikátem se nepodařilo načíst!", Current.ServerSettings.IxlezaConnections.IxlezaConnectionByIndex(i))
                                NexConnection.Process = False
                                Continue For
                            End If

                            '************************************************
                            '* PREPARE THE SSLTUNNEL STARTUP SETTINGS       *
                            '* Use Global GID and local machine UID as seed *
                            '************************************************
                            NexConnection.SSLTunnel = New SSLTunnel.Core.SSLTunnel("VP", "VP_SSL_Log", NexConnection.SQLServer, NexConnection.SQLPort, SSLTunnel.Core.Certificates.GetX509CertificateFromCryptedFile(CertFile, SSLTunnel.Win.HWID.HWUniqueID("VP")), cSettings.VerifyPID, 0, cSettings.Debug, SSLTunnel.Core.SSLTunnel.OSType.Unix, SSLTunnel.Core.SSLTunnel.TlsVersions.TLS12)

                            '******************************************
                            '* STARTUP the SSLTUNNEL CONNECTION MANAGER *
                            '******************************************
                            Dim LocalListenerInit As SSLTunnel.Core.SSLTunnel.InitResponse = NexConnection.SSLTunnel.Init()
                            If LocalListenerInit.Started = False Then
                                LogAddItem("Nepodařilo se inicializovat Ixleza SSL Tunnel. Chyba : " + LocalListenerInit.ErrorText, Current.ServerSettings.IxlezaConnections.IxlezaConnectionByIndex(i))
                                NexConnection.Process = False
                                Continue For
                            End If

                            LogAddItem("SSL Tunnel spuštěn.", Current.ServerSettings.IxlezaConnections.IxlezaConnectionByIndex(i))

                            '**************************************************
                            '* CONNECT THE DATABASE INTERFACES TO SSL TUNNEL *
                            '**************************************************
                            NexConnection.Con_SQLServer = "127.0.0.1"
                            NexConnection.Con_SQLServerPort = LocalListenerInit.LocalListenerPort

                            ' The files endpoint points to the same local listener, so both
                            ' interfaces share one tunnel.
                            NexConnection.Con_SQLServerFiles = "127.0.0.1"
                            NexConnection.Con_SQLServerFilesPort = LocalListenerInit.LocalListenerPort
                        Else
                            NexConnection.Con_SQLServer = NexConnection.SQLServer
                            NexConnection.Con_SQLServerPort = NexConnection.SQLPort

                            ' Both endpoints copy SQLServer and SQLPort.
                            NexConnection.Con_SQLServerFiles = NexConnection.SQLServer
                            NexConnection.Con_SQLServerFilesPort = NexConnection.SQLPort
                        End If

                End Select
            End If
        Next
    End Sub

    ''' <summary>
    ''' Upserts this PC's registration into every active connection, including ones whose Process
    ''' flag is False. Called from BG_GetIP's completion on the UI thread and from BG_RegisterVS on
    ''' its worker thread. RegisterPrintServer catches its own errors, so one unreachable database
    ''' does not stop the others.
    ''' </summary>
    Private Sub RegisterPrintServers()
        Try
            For i As Integer = 1 To Current.ServerSettings.IxlezaConnections.Pocet
                If Current.ServerSettings.IxlezaConnections.IxlezaConnectionByIndex(i).Neaktivni = False Then
                    RegisterPrintServer(Current.ServerSettings.IxlezaConnections.IxlezaConnectionByIndex(i))
                End If
            Next
        Catch ex As Exception
            LogAddItem(ex.ToString(), New Core.Settings.IxlezaConnection)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts or updates the NETCOM_VirtualServers row whose trimmed VirtualServer equals
    ''' Current.GetPCIdentifikator, storing ServerDescription, WanIP, Active=1 and DateForDelete set
    ''' 60 s past the server's current time. Because BG_RegisterVS repeats this about every 60 s,
    ''' DateForDelete keeps moving ahead while the program runs. Errors are logged under the
    ''' connection, and the Finally closes the command through Database.Close in every case.
    ''' </summary>
    Private Sub RegisterPrintServer(ByVal Ixleza As IxlezaConnection)
        Dim cmd As SqlCommand = New SqlCommand
        Try
            cmd.Connection = Database.Connection(Ixleza)
            cmd.CommandText = "IF NOT EXISTS (Select 1 FROM NETCOM_VirtualServers WITH (NOLOCK) WHERE LTRIM(RTRIM(VirtualServer))=@VirtualServer )" _
                              & "BEGIN " _
                              & "INSERT INTO NETCOM_VirtualServers ([VirtualServer],[Description],[IPAdress],[DateForDelete],[Active]) VALUES (@VirtualServer, '" & Database.CorrectSQLString(Current.ServerSettings.ServerDescription, 100) & "', '" & Database.CorrectSQLString(WanIP) & "', DATEADD(second,60,GetDate()), 1 )" _
                              & "END " _
                              & "ELSE UPDATE NETCOM_VirtualServers SET Description='" & Database.CorrectSQLString(Current.ServerSettings.ServerDescription) & "', IPadress='" & Database.CorrectSQLString(WanIP) & "', DateForDelete=DATEADD(second,60,GetDate()), Active=1 WHERE LTRIM(RTRIM(VirtualServer))=@VirtualServer"
            ' Appending an empty string turns a Nothing identifier into an empty string, so the
            ' parameter always has a value.
            cmd.Parameters.AddWithValue("@VirtualServer", Current.GetPCIdentifikator & "")
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            LogAddItem(ex.ToString(), Ixleza)
        Finally
            Database.Close(cmd)
        End Try
    End Sub

    ''' <summary>
    ''' Lists installed printers followed by the two pseudo-printers that Print recognises by exact
    ''' name, then preselects the system default (SaveLastPrinter False) or LastPrinter (True). If
    ''' no entry matches, for example a LastPrinter that was uninstalled, index 0 is selected. Runs
    ''' while iFRMLoaded is False, so the preselection is not saved back.
    ''' </summary>
    Private Sub FillPrintersCombo()
        Try
            cboPrinters.Items.Clear()
            For Each iTiskarna As String In PrinterSettings.InstalledPrinters
                cboPrinters.Items.Add(iTiskarna)
            Next
            cboPrinters.Items.Add("Ixleza Preview")
            cboPrinters.Items.Add("Ixleza Preview (Text)")

            Dim PrinterToSelect As String = ""
            Select Case Current.ServerSettings.SaveLastPrinter
                Case False
                    Dim DefaultPrinter As New PrinterSettings
                    PrinterToSelect = DefaultPrinter.PrinterName
                Case True
                    PrinterToSelect = Current.ServerSettings.LastPrinter
            End Select

            For i As Integer = 0 To cboPrinters.Items.Count - 1
                If cboPrinters.Items(i).DisplayText = PrinterToSelect Then
                    cboPrinters.SelectedIndex = i
                    Exit Sub
                End If
            Next
            cboPrinters.SelectedIndex = 0
        Catch ex As Exception
            LogAddItem(ex.ToString(), New Core.Settings.IxlezaConnection)
        End Try
    End Sub

    ''' <summary>
    ''' Each dialog branch saves the timer state, stops the timer so no print pass starts while the
    ''' dialog is open, drops TopMost so the dialog is not hidden behind this form, and restores
    ''' both afterwards.
    ''' </summary>
    Private Sub UltraToolbarsManager1_ToolClick(sender As System.Object, e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles UltraToolbarsManager1.ToolClick
        Try
            Select Case e.Tool.Key
                Case "AppEnd"
                    Dim iTimerState As Boolean = iTimer.Enabled
                    iTimer.Enabled = False
                    If MsgBox("Přejete si vypnout aplikaci ? Po vypnutí nebude možno zpracovávat tiskové sestavy.", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        ' The tray icon is hidden before End, because End terminates the process
                        ' at once without running the form's closing code.
                        NotifyIcon1.Visible = False
                        End
                    End If
                    iTimer.Enabled = iTimerState
                Case "AppSettings"

                    Dim iTimerState As Boolean = False
                    iTimerState = iTimer.Enabled
                    iTimer.Enabled = False
                    TopMost = False
                    Dim iSettings As New frmAppSettings()
                    iSettings.FrmMainSelectedPrinter = cboPrinters.SelectedItem.DisplayText
                    ' Or evaluates both sides, so ShowDialog always runs first; a reload follows
                    ' an OK or any change to the connections even when the dialog was cancelled.
                    ' After a reload the timer state is left to Nacist, which enables it only when
                    ' a connection can process.
                    If iSettings.ShowDialog = Windows.Forms.DialogResult.OK Or iSettings.IxlezaConnectionsChanged Then
                        Reload()
                    Else
                        iTimer.Enabled = iTimerState
                    End If
                    iSettings.Dispose()
                    TopMost = True
                Case "PrinterMappings"
                    Dim iTimerState As Boolean = iTimer.Enabled
                    iTimer.Enabled = False
                    TopMost = False
                    Dim iMappings As New frmPrinterMappings()
                    ' The timer resumes in its earlier state however this dialog was closed,
                    ' without a reload.
                    iMappings.ShowDialog()
                    iMappings.Dispose()
                    TopMost = True
                    iTimer.Enabled = iTimerState
                Case "DefaultPrinter"
                    ' SetDefaultPrinter changes only the combo selection; unlocked mappings pick
                    ' it up at their next print through VerifyPrintersMappings.
                    SetDefaultPrinter()
                Case "TeamViewer"
                    Dim iTimerState As Boolean = iTimer.Enabled
                    iTimer.Enabled = False
                    TopMost = False
                    If MsgBox("Přejete si spustit aplikaci vzdálená pomoc společnosti Ixleza s.r.o. ?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        RunTeamViewer()
                    End If
                    TopMost = True
                    iTimer.Enabled = iTimerState
                Case "Show"
                    ShowInFront()
                Case "ClearLog"
                    LogClear()
            End Select
        Catch ex As Exception
            LogAddItem(ex.ToString(), New Core.Settings.IxlezaConnection)
        End Try
    End Sub

    ''' <summary>
    ''' Called after the settings dialog. iFRMLoaded goes False first so refilling the combo does
    ''' not save LastPrinter. The waits pump messages with DoEvents rather than block, because the
    ''' workers log through Invoke and BG_GetIP's completion runs on the UI thread; a blocked UI
    ''' thread would keep them from finishing. Nacist restarts the workers only once both are idle,
    ''' then InitializeSystem reloads definitions and mappings for the connections as now
    ''' configured.
    ''' </summary>
    Private Sub Reload()
        LogClear()
        iFRMLoaded = False
        BG_GetIP.CancelAsync()
        BG_RegisterVS.CancelAsync()
        While BG_GetIP.IsBusy
            Application.DoEvents()
        End While

        While BG_RegisterVS.IsBusy
            Application.DoEvents()
        End While
        Nacist()
        InitializeSystem()
    End Sub

    ''' <summary>
    ''' Asks the public web service client for this PC's WAN address. On success the client is
    ''' closed normally; on any failure it is aborted rather than closed and an empty string is
    ''' returned, so callers never see an exception.
    ''' </summary>
    Private Function GetWanIpAdress2() As String
        Dim iWS As IXLEZA._7.VirtualPrinterMulti.IxlezaPublicWS.PublicWSClient = Nothing
        Try
            iWS = New IXLEZA._7.VirtualPrinterMulti.IxlezaPublicWS.PublicWSClient
            Dim sRez As String = iWS.GetWANIP()
            iWS.Close()
            iWS = Nothing
            Return sRez
        Catch ex As Exception
            If iWS IsNot Nothing Then iWS.Abort()
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Makes sure the report has a usable mapping for this connection before printing. A missing
    ''' mapping, or one whose LocalPrinter is not installed, is either added with the combo's
    ''' printer and default options and saved (AutoCreateMappings True) or handed to
    ''' frmAddPrinterMapping modally, which holds the timer pass until it closes. Mappings marked
    ''' UseExternalAppForPrint skip the installed-printer check. Last, an unlocked mapping is
    ''' switched to the combo selection: mapping P1 with combo P2 becomes P2 and is saved, while a
    ''' MappingLocked mapping keeps P1.
    ''' </summary>
    Private Sub VerifyPrintersMappings(ByVal Ixleza As IxlezaConnection, ByVal Report As Report)
        If Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(Ixleza.GUID).PrinterMappings.Contains(Report.IDReport) Then
            If Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(Ixleza.GUID).PrinterMappings.ItembyIDReport(Report.IDReport).UseExternalAppForPrint Then
            Else
                If Core.Print.PrinterExistOnLocal(Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(Ixleza.GUID).PrinterMappings.ItembyIDReport(Report.IDReport).LocalPrinter) = False Then
                    Select Case Current.ServerSettings.AutoCreateMappings
                        Case False
                            Dim iAdd As New frmAddPrinterMapping(Report.IDReport, Report.Name, frmAddPrinterMapping.FormType.AddPrinterNotFoundPrinter, Ixleza)
                            iAdd.ShowDialog()
                            iAdd.Dispose()
                        Case True
                            Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(Ixleza.GUID).PrinterMappings.Add(New InterfaceDefinition.ClassesVirtualPrintServer.PrinterMapping(Report.IDReport, Report.Name, cboPrinters.SelectedItem.DisplayText, False, False, "", 0, 0, "", False, False, "", InterfaceDefinition.ClassesVirtualPrintServer.Enums.PrintCopyTypes.Default, InterfaceDefinition.ClassesVirtualPrintServer.Enums.DuplexType.Simplex))
                            InterfaceDefinition.ClassesVirtualPrintServer.UI.SavePrinterMappings(Current.ServerSettings.DataFolderPath & "\" & Ixleza.GUID & "\mappings.cfg", Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(Ixleza.GUID).PrinterMappings, Current.GetPCIdentifikator, Database.Connection(Ixleza))
                    End Select
                End If
            End If
        Else
            Select Case Current.ServerSettings.AutoCreateMappings
                Case False
                    Dim iAdd As New frmAddPrinterMapping(Report.IDReport, Report.Name, frmAddPrinterMapping.FormType.AddPrinterNotFoundMapping, Ixleza)
                    iAdd.ShowDialog()
                    iAdd.Dispose()
                Case True
                    Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(Ixleza.GUID).PrinterMappings.Add(New InterfaceDefinition.ClassesVirtualPrintServer.PrinterMapping(Report.IDReport, Report.Name, cboPrinters.SelectedItem.DisplayText, False, False, "", 0, 0, "", False, False, "", InterfaceDefinition.ClassesVirtualPrintServer.Enums.PrintCopyTypes.Default, InterfaceDefinition.ClassesVirtualPrintServer.Enums.DuplexType.Simplex))
                    InterfaceDefinition.ClassesVirtualPrintServer.UI.SavePrinterMappings(Current.ServerSettings.DataFolderPath & "\" & Ixleza.GUID & "\mappings.cfg", Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(Ixleza.GUID).PrinterMappings, Current.GetPCIdentifikator, Database.Connection(Ixleza))
            End Select
        End If
        If Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(Ixleza.GUID).PrinterMappings.ItembyIDReport(Report.IDReport).MappingLocked Then
        Else
            If Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(Ixleza.GUID).PrinterMappings.ItembyIDReport(Report.IDReport).LocalPrinter <> cboPrinters.SelectedItem.DisplayText Then
                Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(Ixleza.GUID).PrinterMappings.ItembyIDReport(Report.IDReport).LocalPrinter = cboPrinters.SelectedItem.DisplayText
                InterfaceDefinition.ClassesVirtualPrintServer.UI.SavePrinterMappings(Current.ServerSettings.DataFolderPath & "\" & Ixleza.GUID & "\mappings.cfg", Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(Ixleza.GUID).PrinterMappings, Current.GetPCIdentifikator, Database.Connection(Ixleza))
            End If
        End If

    End Sub

    ''' <summary>
    ''' Prints one queued row and deletes it from the spooler once it is printed. A row with
    ''' RAWFileData is a Base64 PDF for the Acrobat program; a row whose IDReport is below -888 and
    ''' that has no RAWFileData is a DMS attachment (FILES.ID in Qry, file name in Name); every other
    ''' row is a report template. The printer is the mapping's, or the row's TargetPrinter where it
    ''' names one. A failed attempt is repeated up to PrintRepeatCount tries, PrintRepeatSleepTime
    ''' seconds apart; a row that still fails stays queued for the next tick.
    ''' </summary>
    Private Sub Print(ByVal Report As Report, ByVal Ixleza As IxlezaConnection)
        ' And evaluates both operands. Example: IDReport -889 with empty RAWFileData is DMS; -888,
        ' or -889 with data, is not.
        Dim DMS As Boolean = Report.IDReport < -888 And Report.RAWFileData.Length = 0
        ' DMS rows go to a file rather than a mapped printer, so they skip mapping verification.
        ' This call sits outside the retry loop, so an exception from it goes to iTimer_Tick and
        ' the row stays queued.
        If Not DMS Then VerifyPrintersMappings(Ixleza, Report)
        ' Math.Max guarantees one attempt when PrintRepeatCount is 0 or negative. Example: a count
        ' of 3 allows attempts 1 to 3, with a PrintRepeatSleepTime pause after the first two
        ' failures only.
        For Attempt As Integer = 1 To Math.Max(Ixleza.PrintRepeatCount, 1)
            Try
                Dim Printer As String = ""
                If DMS Then
                    ' Val reads the leading number of Qry, so a non-numeric Qry gives FILES.ID 0.
                    ' ExportDMS returns the target path even when no FILES row matched, so only
                    ' its error path leads to the exception below.
                    Dim FilePath As String = ExportDMS(Val(Report.Qry), Report.Name, Ixleza)
                    If FilePath.Length = 0 Then Throw New Exception("DMS : " & Report.Name)
                    ' Starting a file path rather than an executable opens the exported file with
                    ' the program associated with its extension.
                    If Ixleza.DMSAttachmentRun Then Process.Start(FilePath)
                Else
                    Dim Mapping As PrinterMapping = Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(Ixleza.GUID).PrinterMappings.ItembyIDReport(Report.IDReport)
                    Printer = Mapping.LocalPrinter
                    ' TargetPrinter replaces only the printer name; copy type, duplex and the
                    ' other options still come from the mapping.
                    If Trim(Report.TargetPrinter).Length > 0 Then Printer = Trim(Report.TargetPrinter)
                    If Report.RAWFileData.Length > 0 Then
                        ' The PDF goes to a uniquely named temp file. PrintWithAcrobat deletes it
                        ' afterwards; ShowWithAcrobat leaves it in place for the opened program.
                        Dim FilePath As String = SaveBase64DataToDisk(Report.RAWFileData, "PDF")
                        If FilePath.Length = 0 Then Throw New Exception("RAWFileData : " & Report.Name)
                        If Ixleza.AdobeAcrobatNoPrint Then
                            ShowWithAcrobat(Ixleza.AdobeAcrobatPath, FilePath)
                        Else
                            PrintWithAcrobat(Ixleza.AdobeAcrobatPath, FilePath, Printer)
                        End If
                    ElseIf Printer = "Ixleza Preview" Then
                        ' The pseudo-printers added by FillPrintersCombo are matched by exact text
                        ' and route the report to the Core.Print preview calls instead of a
                        ' device.
                        Core.Print.PrintPreview(Report.IDReport, Report.Name, Report.Qry, Report.Qry2, Report.Qry3, Report.Qry4, Report.Qry5, Report.QryType, Ixleza)
                    ElseIf Printer = "Ixleza Preview (Text)" Then
                        Core.Print.PrintPreviewText(Report.IDReport, Report.Name, Report.Qry, Report.Qry2, Report.Qry3, Report.Qry4, Report.Qry5, Report.QryType, Ixleza)
                    Else
                        Core.Print.Print(Report.IDReport, Report.Qry, Report.Qry2, Report.Qry3, Report.Qry4, Report.Qry5, Printer, Report.Copies, Report.QryType, Report.Name, Report.StartPage, Report.EndPage, Mapping.GenerateTextOutput, Mapping.UseExternalAppForPrint, Mapping.UseDirectPortTransfer, Mapping.DirectPortName, Mapping.PrintCopyType, Mapping.DuplexType, Ixleza)
                    End If
                End If
                ' Printer stays empty for DMS rows, so their log line has no arrow. A DELETE error
                ' is logged inside DeleteFromSpooler rather than thrown, so the loop still exits
                ' and the row remains for a later tick to print again.
                LogAddItem("Vytištěno : " & Report.Name & IIf(Printer.Length > 0, " -> " & Printer, ""), Ixleza)
                DeleteFromSpooler(Report.ID, Ixleza)
                Exit For
            Catch ex As Exception
                LogAddItem("Tisk " & Report.Name & " se nezdařil (pokus " & Attempt & ") : " & ex.Message, Ixleza)
                ' The pause runs on the UI thread inside the tick, and none follows the last
                ' attempt.
                If Attempt < Ixleza.PrintRepeatCount Then Threading.Thread.Sleep(Ixleza.PrintRepeatSleepTime * 1000)
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Writes the Soubor bytes of FILES row IDFile, read over the files connection, to FileName
    ''' inside DMSFolder or, when that is blank, inside DataFolderPath, replacing an existing file.
    ''' Returns the target path even when no row matched and nothing was written; any error in the
    ''' Try is logged and gives an empty string.
    ''' </summary>
    Private Function ExportDMS(ByVal IDFile As Integer, ByVal FileName As String, ByVal Ixleza As IxlezaConnection) As String
        Dim cmd As SqlCommand = New SqlCommand
        ' The files connection is obtained before the Try, so a failure there reaches Print's
        ' Catch as a failed attempt.
        cmd.Connection = Database.ConnectionFiles(Ixleza)
        Dim dr As SqlDataReader = Nothing
        Dim fs As FileStream = Nothing
        Dim bw As BinaryWriter = Nothing
        Try
            Dim Cesta As String = ""
            If Trim(Ixleza.DMSFolder).Length > 0 Then
                Cesta = Path.Combine(Ixleza.DMSFolder, FileName)
            Else
                Cesta = Path.Combine(Current.ServerSettings.DataFolderPath, FileName)
            End If

            cmd.CommandText = "SELECT Soubor FROM FILES WITH (NOLOCK) WHERE ID=" & IDFile
            dr = cmd.ExecuteReader
            If dr.Read Then
                fs = New FileStream(Cesta, FileMode.Create, FileAccess.Write)
                bw = New BinaryWriter(fs)
                ' Soubor must hold binary data; a NULL value makes the cast throw and the method
                ' returns an empty string.
                bw.Write(CType(dr.Item("Soubor"), Byte()))
                bw.Flush()
            End If
            Return Cesta
        Catch ex As Exception
            LogAddItem(ex.ToString(), Ixleza)
            Return ""
        Finally
            ' bw and fs are still Nothing when no row was read; the empty Catch absorbs the
            ' resulting exception from Close.
            Database.Close(dr, cmd)
            Try
                bw.Close()
                fs.Close()
            Catch
            End Try
        End Try
    End Function
    ''' <summary>
    ''' Runs the program at AcrobatPath without a shell or window. Example: file C:\T\a.pdf and
    ''' printer P give the arguments /s /h /t "C:\T\a.pdf" "P"; the quotes keep paths and printer
    ''' names that contain spaces as single arguments.
    ''' </summary>
    Sub PrintWithAcrobat(ByVal AcrobatPath As String, ByVal FilePath As String, ByVal PrinterName As String)
        Dim Arguments As String = ""
        Dim Arg0 As String = "/s"
        Dim Arg1 As String = "/h"
        Dim Arg2 As String = String.Format("/t ""{0}"" ""{1}""", FilePath, PrinterName)

        Arguments = String.Format("{0} {1} {2}", Arg0, Arg1, Arg2)

        Try
            Dim iProcess As Process = New Process
            iProcess.StartInfo.UseShellExecute = False
            iProcess.StartInfo.CreateNoWindow = True

            iProcess.StartInfo.FileName = AcrobatPath
            iProcess.StartInfo.RedirectStandardError = True
            iProcess.StartInfo.Arguments = Arguments
            iProcess.Start()


            iProcess.StartInfo.WindowStyle = ProcessWindowStyle.Hidden

            ' The process gets 5 s; after that it is killed and the file is deleted whether or not
            ' the job finished. Deletion errors are ignored; any other error goes to the caller, so
            ' the row stays queued.
            If iProcess.WaitForExit(5000) = False Then
                If iProcess.HasExited = False Then
                    iProcess.Kill()
                End If
            End If

            iProcess.EnableRaisingEvents = True
            iProcess.CloseMainWindow()
            iProcess.Close()

            Try
                File.Delete(FilePath)
            Catch
            End Try
        Catch ex As Exception
            ' Throw without an argument rethrows with the original stack, so Print records the
            ' failure as one attempt.
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Opens the file in the program at AcrobatPath, passing only the quoted path, and returns at
    ''' once without waiting. The temp file is not deleted here. Start errors are rethrown so Print
    ''' counts them as a failed attempt.
    ''' </summary>
    Sub ShowWithAcrobat(ByVal AcrobatPath As String, ByVal FilePath As String)
        Dim Arguments As String = ""

        Arguments = """" & FilePath & """"

        Try
            Dim iProcess As Process = New Process
            iProcess.StartInfo.UseShellExecute = False
            iProcess.StartInfo.CreateNoWindow = True

            iProcess.StartInfo.FileName = AcrobatPath
            iProcess.StartInfo.RedirectStandardError = True
            iProcess.StartInfo.Arguments = Arguments
            iProcess.Start()


            iProcess.StartInfo.WindowStyle = ProcessWindowStyle.Hidden


        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Decodes the Base64 text and writes it to a new file named &lt;GUID&gt;.&lt;extension in
    ''' lower case&gt; in the temp folder; PDF gives &lt;GUID&gt;.pdf. FileMode.CreateNew refuses an
    ''' existing name. Invalid Base64 or any IO error returns an empty string, which Print turns
    ''' into a failed attempt.
    ''' </summary>
    Private Function SaveBase64DataToDisk(ByVal Base64 As String, ByVal Extension As String) As String
        Try
            Dim b() As Byte = Convert.FromBase64String(Base64)
            Dim SoubName As String = Guid.NewGuid.ToString & "." & Extension.ToLower
            Dim SoubPath As String = Path.Combine(Path.GetTempPath, SoubName)

            Dim fs As FileStream = New FileStream(SoubPath, FileMode.CreateNew)
            fs.Write(b, 0, b.Length)
            fs.Close()

            Return SoubPath
        Catch
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Reads the queue rows for this PC (trimmed VirtualServer equal to GetPCIdentifikator), lowest
    ''' ID first, limited to TopSelect rows when it is positive: 10 gives SELECT TOP 10 *, 0 gives a
    ''' plain SELECT *. All rows are read into the list and the reader is closed before any printing
    ''' starts. Errors are logged and return an empty list, so the tick moves on to the next
    ''' connection.
    ''' </summary>
    Private Function GetReportsFromDB(ByVal Ixleza As IxlezaConnection) As List(Of Report)
        Dim oReports As New List(Of Report)

        Dim cmd As SqlCommand = New SqlCommand
        Dim dr As SqlDataReader = Nothing
        Try
            cmd.Connection = Database.Connection(Ixleza)
            cmd.CommandText = "SELECT " & IIf(Ixleza.TopSelect > 0, "TOP " & Ixleza.TopSelect, "") & " * FROM NETCOM_PrintSpooler_Virtual With (NOLOCK) WHERE LTRIM(RTRIM(VirtualServer))=@VirtualServer ORDER BY ID ASC"
            cmd.Parameters.AddWithValue("@VirtualServer", Current.GetPCIdentifikator & "")
            dr = cmd.ExecuteReader

            Do While (dr.Read)
                ' Appending an empty string turns DBNull into text, so Val yields 0 and Trim
                ' yields an empty string for NULL columns; Val also reads only the leading number,
                ' so '3x' gives 3.
                oReports.Add(New Report(Val(dr.Item("ID") & ""), Val(dr.Item("IDReport") & ""), Trim(dr.Item("Name") & ""), Trim(dr.Item("Qry") & ""), Trim(dr.Item("Qry2") & ""), Trim(dr.Item("Qry3") & ""), Trim(dr.Item("Qry4") & ""), Trim(dr.Item("Qry5") & ""), Val(dr.Item("Copies") & ""), Val(dr.Item("QryType") & ""), Val(dr.Item("StartPage") & ""), Val(dr.Item("EndPage") & ""), Trim(dr.Item("TargetPrinter") & ""), Trim(dr.Item("RAWFileData") & "")))
            Loop
            Return oReports
        Catch ex As Exception
            LogAddItem(ex.ToString(), Ixleza)
            Return New List(Of Report)
        Finally
            Database.Close(dr, cmd)
        End Try

    End Function

    Private Sub DeleteFromSpooler(ByVal ID As Integer, ByVal Ixleza As IxlezaConnection)
        Dim cmd As SqlCommand = New SqlCommand
        cmd.Connection = Database.Connection(Ixleza)
        Try
            ' Exit Sub inside Try still runs Finally, so the connection opened above is closed for
            ' ID -1 too. Errors from the DELETE are logged.
            If ID = -1 Then Exit Sub
            ' The ID is the integer read by GetReportsFromDB; Print calls this only after the row
            ' printed.
            cmd.CommandText = "DELETE FROM NETCOM_PrintSpooler_Virtual WHERE ID=" & ID
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            LogAddItem(ex.ToString(), Ixleza)
        Finally
            Database.Close(cmd)
        End Try
    End Sub

    Private Sub frmMain_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Debug.WriteLine(e.ToString())
    End Sub

    ''' <summary>
    ''' Once iFRMLoaded is True, every change saves the selection as LastPrinter and writes the
    ''' server settings. VerifyPrintersMappings reads the same selection, so a change here also
    ''' retargets unlocked mappings at their next print.
    ''' </summary>
    Private Sub cboPrinters_ValueChanged(sender As Object, e As System.EventArgs) Handles cboPrinters.ValueChanged
        If iFRMLoaded Then
            Current.ServerSettings.LastPrinter = Trim(cboPrinters.SelectedItem.DisplayText)
            Core.Settings.UI.SaveServerSettings()
        End If


    End Sub

    ''' <summary>
    ''' Runs on a worker thread. Cancellation is checked only before the service call; once the call
    ''' starts it runs to completion.
    ''' </summary>
    Private Sub BG_GetIP_DoWork(sender As System.Object, e As System.ComponentModel.DoWorkEventArgs) Handles BG_GetIP.DoWork
        If BG_GetIP.CancellationPending Then
            e.Cancel = True
        Else
            WanIP = Database.CorrectSQLString(GetWanIpAdress2())
        End If
    End Sub

    ''' <summary>
    ''' RunWorkerCompleted fires after success, failure or cancellation alike, so registration runs
    ''' once per start of this worker even when WanIP stayed empty. It runs on the UI thread because
    ''' the worker was started there.
    ''' </summary>
    Private Sub BG_GetIP_RunWorkerCompleted(sender As System.Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BG_GetIP.RunWorkerCompleted
        RegisterPrintServers()
    End Sub

    ''' <summary>
    ''' Counts one-second steps and calls RegisterPrintServers when the count reaches 60, so the
    ''' first repeat comes about a minute after start and then roughly every minute. The loop ends
    ''' only through cancellation; exceptions are logged and the loop continues.
    ''' </summary>
    Private Sub BG_RegisterVS_DoWork(sender As System.Object, e As System.ComponentModel.DoWorkEventArgs) Handles BG_RegisterVS.DoWork
        Dim i As Integer = 0
        While True
            'Spusit update linky serveru
            Try
                If BG_RegisterVS.CancellationPending Then
                    e.Cancel = True
                    BG_RegisterVS.Dispose()
                    Exit While
                End If
                i = i + 1
                If i = 60 Then
                    RegisterPrintServers()
                    i = 0
                End If
            Catch ex As Exception
                LogAddItem(ex.ToString(), New Core.Settings.IxlezaConnection)
            Finally
                ' The pause is skipped while BG_GetIP has a cancellation pending; otherwise each
                ' step waits 1 s.
                If BG_GetIP.CancellationPending = False Then
                    System.Threading.Thread.Sleep(1000)
                End If
            End Try
        End While
    End Sub

    ''' <summary>
    ''' Each pass stops the timer, shows the busy icon, then for connections 1 to Pocet that are
    ''' active with Process set reads their queued rows and prints them in ID order. Stopping first
    ''' keeps a long pass, with retries, modal mapping dialogs or DoEvents, from starting another
    ''' tick. The Finally turns the timer back on even after an exception, while the idle icon is
    ''' restored only when the pass ends without one.
    ''' </summary>
    Private Sub iTimer_Tick(sender As System.Object, e As System.EventArgs) Handles iTimer.Tick
        Try
            iTimer.Enabled = False
            SetIconPrinting()
            Dim i As Integer = 1
            For i = 1 To Current.ServerSettings.IxlezaConnections.Pocet
                If Current.ServerSettings.IxlezaConnections.IxlezaConnectionByIndex(i).Neaktivni = False And Current.ServerSettings.IxlezaConnections.IxlezaConnectionByIndex(i).Process Then
                    Dim Reports As List(Of Report) = GetReportsFromDB(Current.ServerSettings.IxlezaConnections.IxlezaConnectionByIndex(i))
                    For Each Report As Report In Reports
                        Print(Report, Current.ServerSettings.IxlezaConnections.IxlezaConnectionByIndex(i))
                    Next
                End If
            Next

            SetIconWaiting()
        Catch ex As Exception
            LogAddItem(ex.ToString(), New Core.Settings.IxlezaConnection)
        Finally
            iTimer.Enabled = True
        End Try
    End Sub

End Class
