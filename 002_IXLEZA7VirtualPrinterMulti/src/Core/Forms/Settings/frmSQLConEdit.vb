' Edits one saved connection entry in Current.ServerSettings.IxlezaConnections. Each entry
' describes a data database and a files database, each reached either directly or through an SSL
' tunnel. The constructor fills the controls through Nacist, and SetTlacitka then enables the
' matching controls. ValidateForm guards both the OK button and the test button. OK calls Ulozit,
' which swaps the stored entry for a new one. The test button may start local SSL tunnels, tries
' SqlClient and ADO connections to both databases, reports four results in one message box and
' then stops the tunnels it started.
Imports System.IO
Imports IXLEZA._7.VirtualPrinterMulti.Core.Settings
Imports IXLEZA._7.VirtualPrinterMulti.Core.Forms.Settings
Imports System.Data.SqlClient
Imports ADODB
Imports IXLEZA.SSLTunnel.Core
Imports System.Net.Sockets
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinListView
Imports IXLEZA.SSLTunnel.Win
Namespace Core.Forms.Settings
''' <summary>
''' Dialog for one IxlezaConnection, keyed by a GUID. In edit mode it loads the stored entry. OK
''' validates the form, then replaces the stored entry with a new object built from the controls.
''' </summary>
Public Class frmSQLConEdit
    ''' <summary>
    ''' Chooses the path in both directions: when False, Nacist copies the stored entry into the
    ''' controls and Ulozit stops and removes the old entry before adding; when True, Nacist skips
    ''' loading and Ulozit only adds.
    ''' </summary>
    Private iAddNewMode As Boolean = False
    ''' <summary>
    ''' Key of the entry being edited. Nacist uses it for every lookup, but Ulozit reads the key
    ''' back from txtGUID instead of this field.
    ''' </summary>
    Private iGuidIdentifikator As String = ""
    ''' <summary>
    ''' SetTlacitka does nothing until this is True. The CheckedChanged events raised while Nacist
    ''' sets the check boxes therefore leave the enabled state alone, and Nacist applies it once at
    ''' the end.
    ''' </summary>
    Private ifrmLoaded As Boolean = False

    ''' <summary>
    ''' In edit mode _GUID must already exist in IxlezaConnections, because Nacist reads every
    ''' field by that key. In add mode the caller supplies the new key, and the form only shows it,
    ''' read-only.
    ''' </summary>
    Public Sub New(_GUID As String, _AddNewMode As Boolean)
        MyBase.New()
        'tato volba je nutná pro Windows Form Designer.
        InitializeComponent()
        ' Both fields must be set before Nacist runs, because Nacist reads them.
        iGuidIdentifikator = _GUID
        iAddNewMode = _AddNewMode
        Nacist()
        txtNazev.Focus()
    End Sub
    Private Sub Nacist()
        ' The key is shown in both modes. Ulozit trims and uppercases this text to get the key it
        ' saves under.
        txtGUID.Text = iGuidIdentifikator

        If Not iAddNewMode Then
            ' Each field repeats the lookup by the same key, so any change to how entries are
            ' found has to be made in every line of this block.
            txtNazev.Text = Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(iGuidIdentifikator).Nazev
            txtSQLServer.Text = Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(iGuidIdentifikator).SQLServer
            nmSQLPort.Value = Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(iGuidIdentifikator).SQLPort
            txtDatabase.Text = Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(iGuidIdentifikator).SQLDatabase
            txtLogin.Text = Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(iGuidIdentifikator).SQLUser
            txtHeslo.Text = Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(iGuidIdentifikator).SQLPass
            ' Setting a check box here raises its CheckedChanged handler, which calls SetTlacitka,
            ' but that call is ignored because ifrmLoaded is still False.
            chkNeaktivni.Checked = Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(iGuidIdentifikator).Neaktivni
            ' The files fields are loaded even when the entry reuses the data database. They stay
            ' filled but disabled, and Ulozit overwrites them from the data fields in that case.
            txtSQLFilesServer.Text = Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(iGuidIdentifikator).SQLFilesServer
            nmSQLFilesPort.Value = Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(iGuidIdentifikator).SQLFilesPort
            txtFilesDatabase.Text = Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(iGuidIdentifikator).SQLFilesDatabase
            txtFilesLogin.Text = Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(iGuidIdentifikator).SQLFilesUser
            txtFilesHeslo.Text = Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(iGuidIdentifikator).SQLFilesPass
            ' This stored flag decides, through SetTlacitka, whether the files block is editable
            ' after loading.
            chkFilesDBsameasDataDB.Checked = Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(iGuidIdentifikator).SQLFilesSameasDataDB
            txtDMSFolder.Text = Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(iGuidIdentifikator).DMSFolder
            chkDMSAutorun.Checked = Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(iGuidIdentifikator).DMSAttachmentRun
            txtAdobeAcrobat.Text = Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(iGuidIdentifikator).AdobeAcrobatPath
            chkAdobeNoPrint.Checked = Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(iGuidIdentifikator).AdobeAcrobatNoPrint
            nmPoolMaxSize.Value = Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(iGuidIdentifikator).SQLPoolMaximumSize
            nmOpakovaniTisku.Value = Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(iGuidIdentifikator).PrintRepeatCount
            nmOpakovaniTiskuProdleva.Value = Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(iGuidIdentifikator).PrintRepeatSleepTime
            chkSQLUseIxlezaSSL.Checked = Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(iGuidIdentifikator).SQLUseIxlezaSSL
            txtSQLCertFile.Text = Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(iGuidIdentifikator).SQLCertFile
            chkSQLFilesUseIxlezaSSL.Checked = Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(iGuidIdentifikator).SQLFilesUseIxlezaSSL
            txtSQLFilesCertFile.Text = Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(iGuidIdentifikator).SQLFilesCertFile
            nmTopSelect.Value = Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(iGuidIdentifikator).TopSelect
        Else
            ' A new entry starts with the files database equal to the data database, so only the
            ' data fields are enabled at first.
            chkFilesDBsameasDataDB.Checked = True
        End If


        ' Only now may SetTlacitka act. The call right after it applies the layout for the values
        ' just loaded.
        ifrmLoaded = True
        SetTlacitka()

    End Sub

    ''' <summary>
    ''' Builds a fresh IxlezaConnection instead of changing the stored one. Any property not
    ''' assigned below keeps whatever the new object starts with, and the new object carries no
    ''' running tunnels.
    ''' </summary>
    Private Sub Ulozit()
        Dim neaktivni As Core.Settings.IxlezaConnection
        neaktivni = New Core.Settings.IxlezaConnection
        ' Most text fields are trimmed before storing, so " srv1 " is saved as "srv1".
        ' AdobeAcrobatPath further down is stored exactly as typed.
        neaktivni.Nazev = Trim(txtNazev.Text)
        ' Normalized key, for example " ab12 " becomes "AB12". Removing the old entry and adding
        ' the new one both use this value, not iGuidIdentifikator.
        neaktivni.GUID = Trim(txtGUID.Text).ToUpper
        neaktivni.SQLServer = Trim(txtSQLServer.Text)
        neaktivni.SQLPort = nmSQLPort.Value
        neaktivni.SQLDatabase = Trim(txtDatabase.Text)
        neaktivni.SQLUser = Trim(txtLogin.Text)
        neaktivni.SQLPass = Trim(txtHeslo.Text)
        neaktivni.SQLUseIxlezaSSL = chkSQLUseIxlezaSSL.Checked
        neaktivni.SQLCertFile = Trim(txtSQLCertFile.Text)
        neaktivni.Neaktivni = chkNeaktivni.Checked
        ' When the files database equals the data database, every files setting is copied from the
        ' data controls. For example, server "srv1" with port 1433 gives files server "srv1" and
        ' port 1433, whatever the disabled files controls still contain.
        If chkFilesDBsameasDataDB.Checked Then
            neaktivni.SQLFilesServer = Trim(txtSQLServer.Text)
            neaktivni.SQLFilesPort = nmSQLPort.Value
            neaktivni.SQLFilesDatabase = Trim(txtDatabase.Text)
            neaktivni.SQLFilesUser = Trim(txtLogin.Text)
            neaktivni.SQLFilesPass = Trim(txtHeslo.Text)
            neaktivni.SQLFilesUseIxlezaSSL = chkSQLUseIxlezaSSL.Checked
            neaktivni.SQLFilesCertFile = Trim(txtSQLCertFile.Text)
        Else
            neaktivni.SQLFilesServer = Trim(txtSQLFilesServer.Text)
            neaktivni.SQLFilesPort = nmSQLFilesPort.Value
            neaktivni.SQLFilesDatabase = Trim(txtFilesDatabase.Text)
            neaktivni.SQLFilesUser = Trim(txtFilesLogin.Text)
            neaktivni.SQLFilesPass = Trim(txtFilesHeslo.Text)
            neaktivni.SQLFilesUseIxlezaSSL = chkSQLFilesUseIxlezaSSL.Checked
            neaktivni.SQLFilesCertFile = Trim(txtSQLFilesCertFile.Text)
        End If
        ' The flag itself is stored too, so Nacist can restore the check box and SetTlacitka can
        ' restore the disabled files block.
        neaktivni.SQLFilesSameasDataDB = chkFilesDBsameasDataDB.Checked
        neaktivni.DMSFolder = Trim(txtDMSFolder.Text)
        neaktivni.DMSAttachmentRun = chkDMSAutorun.Checked
        neaktivni.AdobeAcrobatPath = txtAdobeAcrobat.Text
        neaktivni.AdobeAcrobatNoPrint = chkAdobeNoPrint.Checked
        neaktivni.SQLPoolMaximumSize = nmPoolMaxSize.Value
        neaktivni.PrintRepeatCount = nmOpakovaniTisku.Value
        neaktivni.PrintRepeatSleepTime = nmOpakovaniTiskuProdleva.Value
        neaktivni.TopSelect = nmTopSelect.Value

        ' In edit mode, the old entry's tunnels are stopped before it leaves the collection. The
        ' replacement object has no tunnels, so nothing would stop them later.
        If Not iAddNewMode Then
            'vymazat původní
            If Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(neaktivni.GUID).SSLTunnel IsNot Nothing Then
                Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(neaktivni.GUID).SSLTunnel.Stop()
            End If
            If Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(neaktivni.GUID).SSLTunnelFiles IsNot Nothing Then
                Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(neaktivni.GUID).SSLTunnelFiles.Stop()
            End If
            ' Replacement is done as Remove followed by Add under the same normalized key. In add
            ' mode only the Add runs.
            Current.ServerSettings.IxlezaConnections.Remove(neaktivni.GUID)
        End If
        Current.ServerSettings.IxlezaConnections.Add(neaktivni)
    End Sub

    ''' <summary>
    ''' Tests the settings now in the form, not the saved entry. It first works out a host and port
    ''' for each database, which become a loopback listener when a tunnel is used. It then opens
    ''' SqlClient and ADO connections to both, shows the results and tears everything down.
    ''' </summary>
    Private Sub btnTestSQL_Click(sender As Object, e As EventArgs) Handles btnTestSQL.Click
        If Not ValidateForm() Then
            Exit Sub
        End If

        ' These stay Nothing unless a tunnel is created, so each cleanup step below checks for
        ' Nothing before stopping or disposing.
        Dim _TunList As SSLTunnel.Core.SSLTunnel
        Dim _TunListFile As SSLTunnel.Core.SSLTunnel
        Dim _Listener As System.Net.Sockets.Socket
        Dim _ListenerFile As System.Net.Sockets.Socket

        ' "" and -1 mean not yet chosen. Each branch below that does not return fills the host and
        ' port pairs it needs.
        Dim SQLServer As String = ""
        Dim SQLPort As Integer = -1
        Dim SQLServerFiles As String = ""
        Dim SQLPortFiles As Integer = -1
        ' Shared database: at most one tunnel is started, and it serves both the data tests and
        ' the files tests.
        If chkFilesDBsameasDataDB.Checked Then
            'pokud je chkIxlezaSSL zaškrtnuto, je za spojení zodpovědný NSSLT Core, 
            'jinak je nullS tokenem otevřeno rovné spojení
            If chkSQLUseIxlezaSSL.Checked Then
                'zapnutí SSL Tunelu
                'načtení certifikátu
                Dim _cert As String = Path.Combine(My.Application.Info.DirectoryPath, txtSQLCertFile.Text)
                ' The certificate file is checked against the hardware ID for "VP" before the same
                ' file and ID are used to decrypt the X509 certificate for the tunnel.
                Dim valCertResp = SSLTunnel.Core.Certificates.ValidateCertificateFile(_cert, IXLEZA.SSLTunnel.Win.HWID.HWUniqueID("VP"))
                If valCertResp.Status = SSLTunnel.Win.Certificates.ValidateCertificateStatus.SUCCESS Then
                    Dim settings = SSLTunnel.Win.App.GetSettingsFromAppConfig()
                    ' The tunnel connects to the remote SQL host and port from the form and
                    ' listens locally on the port taken from the app config settings.
                    _TunList = New SSLTunnel.Core.SSLTunnel("VP", "VP_SSL_Log", txtSQLServer.Text, nmSQLPort.Value, SSLTunnel.Core.Certificates.GetX509CertificateFromCryptedFile(_cert, IXLEZA.SSLTunnel.Win.HWID.HWUniqueID("VP")), settings.VerifyPID, settings.LocalPort, settings.Debug, SSLTunnel.Core.SSLTunnel.OSType.WINDOWS, SSLTunnel.Core.SSLTunnel.TlsVersions.TLS12)
                    Dim _init As SSLTunnel.Core.SSLTunnel.InitResponse = _TunList.Init()
                    If _init.Started Then
                        ' Clients then connect to the loopback address at the listener's port, and
                        ' the tunnel forwards the traffic. The files pair points at the same port
                        ' because one tunnel serves both.
                        SQLServer = "127.0.0.1"
                        SQLPort = _init.LocalListenerPort
                        SQLServerFiles = "127.0.0.1"
                        SQLPortFiles = _init.LocalListenerPort
                        _Listener = _init.Listener
                    Else
                        MsgBox("Nepodařilo se inicializovat Ixleza SSL Tunnel. Chyba : " & _init.ErrorText, MsgBoxStyle.Critical)
                        Return
                    End If
                Else
                    MsgBox("Soubor s certifikátem se nepodařilo načíst!", MsgBoxStyle.Critical)
                    Return
                End If
            Else
                SQLServer = txtSQLServer.Text
                SQLPort = nmSQLPort.Value
                SQLServerFiles = txtSQLFilesServer.Text
                SQLPortFiles = nmSQLFilesPort.Value
            End If
        Else
            'varianta odlišné SQL databáze pro Files
            'Data DB
            'pokud je chkIxlezaSSL zaškrtnuto, je za spojení zodpovědný NSSLT Core, 
            'jinak je nullS tokenem otevřeno rovné spojení
            Dim settings = SSLTunnel.Win.App.GetSettingsFromAppConfig()
            If chkSQLUseIxlezaSSL.Checked Then
                'zapnutí SSL Tunelu
                'načtení certifikátu
                Dim _certData As String = Path.Combine(My.Application.Info.DirectoryPath, txtSQLCertFile.Text)
                Dim valCertResp = SSLTunnel.Core.Certificates.ValidateCertificateFile(_certData, IXLEZA.SSLTunnel.Win.HWID.HWUniqueID("VP"))
                If valCertResp.Status = SSLTunnel.Win.Certificates.ValidateCertificateStatus.SUCCESS Then
                    ' The data tunnel listens on settings.LocalPort, while the files tunnel below
                    ' uses settings.LocalPort2, so the two tunnels ask for different local ports.
                    _TunList = New SSLTunnel.Core.SSLTunnel("VP", "VP_SSL_Log", txtSQLServer.Text, nmSQLPort.Value, SSLTunnel.Core.Certificates.GetX509CertificateFromCryptedFile(_certData, IXLEZA.SSLTunnel.Win.HWID.HWUniqueID("VP")), settings.VerifyPID, settings.LocalPort, settings.Debug, SSLTunnel.Core.SSLTunnel.OSType.WINDOWS, SSLTunnel.Core.SSLTunnel.TlsVersions.TLS12)
                    Dim _init As SSLTunnel.Core.SSLTunnel.InitResponse = _TunList.Init()
                    If _init.Started Then
                        SQLServer = "127.0.0.1"
                        SQLPort = _init.LocalListenerPort
                        _Listener = _init.Listener
                    Else
                        MsgBox("Nepodařilo se inicializovat Ixleza SSL Tunnel pro Data DB. Chyba : " & _init.ErrorText, MsgBoxStyle.Critical)
                        Return
                    End If
                Else
                    MsgBox("Soubor s certifikátem pro Data DB se nepodařilo načíst!", MsgBoxStyle.Critical)
                    Return
                End If
            Else
                SQLServer = txtSQLServer.Text
                SQLPort = nmSQLPort.Value
            End If

            'Files DB
            'pokud je chkIxlezaSSL zaškrtnuto, je za spojení zodpovědný NSSLT Core, 
            'jinak je nullS tokenem otevřeno rovné spojení
            If chkSQLFilesUseIxlezaSSL.Checked Then
                'zapnutí SSL Tunelu
                'načtení certifikátu
                Dim _certFiles As String = Path.Combine(My.Application.Info.DirectoryPath, txtSQLFilesCertFile.Text)
                Dim valCertRespFiles = SSLTunnel.Core.Certificates.ValidateCertificateFile(_certFiles, IXLEZA.SSLTunnel.Win.HWID.HWUniqueID("VP"))
                If valCertRespFiles.Status = SSLTunnel.Win.Certificates.ValidateCertificateStatus.SUCCESS Then
                    _TunListFile = New SSLTunnel.Core.SSLTunnel("VP", "VP_SSL_Log", txtSQLFilesServer.Text, nmSQLFilesPort.Value, SSLTunnel.Core.Certificates.GetX509CertificateFromCryptedFile(_certFiles, IXLEZA.SSLTunnel.Win.HWID.HWUniqueID("VP")), settings.VerifyPID, settings.LocalPort2, settings.Debug, SSLTunnel.Core.SSLTunnel.OSType.WINDOWS, SSLTunnel.Core.SSLTunnel.TlsVersions.TLS12)
                    Dim _initFiles As SSLTunnel.Core.SSLTunnel.InitResponse = _TunListFile.Init()
                    If _initFiles.Started Then
                        SQLServerFiles = "127.0.0.1"
                        SQLPortFiles = _initFiles.LocalListenerPort
                        _ListenerFile = _initFiles.Listener
                    Else
                        MsgBox("Nepodařilo se inicializovat Ixleza SSL Tunnel. Chyba : " & _initFiles.ErrorText, MsgBoxStyle.Critical)
                        ' The data tunnel may already be running. Because this Return skips the
                        ' cleanup at the end of the method, it is stopped and its listener
                        ' disposed here.
                        If _TunList IsNot Nothing Then _TunList.Stop()
                        If _Listener IsNot Nothing Then _Listener.Dispose()
                        Return
                    End If
                Else
                    MsgBox("Soubor s certifikátem pro File DB se nepodařilo načíst!", MsgBoxStyle.Critical)
                    ' Same early cleanup as above, for a files certificate that fails validation.
                    If _TunList IsNot Nothing Then _TunList.Stop()
                    If _Listener IsNot Nothing Then _Listener.Dispose()
                    Return
                End If
            Else
                SQLServerFiles = txtSQLFilesServer.Text
                SQLPortFiles = nmSQLFilesPort.Value
            End If

        End If

        ' Four separate attempts: SqlClient and ADO for the data database, and SqlClient and ADO
        ' for the files database.
        Dim DataConnection As New SqlConnection
        Dim DataConnectionADOSSL As ADODB.Connection
        DataConnectionADOSSL = New ADODB.Connection
        Dim FilesConnection As New SqlConnection
        Dim FilesConnectionADOSSL As ADODB.Connection
        FilesConnectionADOSSL = New ADODB.Connection

        ' A 3-second limit applies to both ADO attempts. The SqlClient strings also carry Connect
        ' Timeout=3, so an unreachable server delays the dialog by only a few seconds per attempt.
        DataConnectionADOSSL.ConnectionTimeout = 3
        FilesConnectionADOSSL.ConnectionTimeout = 3
        DataConnection.ConnectionString = "server=" & SQLServer & "," & CStr(SQLPort) & ";Database=" & txtDatabase.Text & ";User ID=" & txtLogin.Text & ";password=" & txtHeslo.Text & ";Pooling=true;Min Pool Size=0;Max Pool Size=" & nmPoolMaxSize.Value & ";Connect Timeout=3"
        ' The ADO login and password are not embedded in this string; they are passed to Open as
        ' separate arguments below.
        Dim stringDataConnADO As String = "Provider=SQLOLEDB.1;Persist Security Info=False;User ID=Administrator;Initial Catalog=" & txtDatabase.Text & ";Data Source=" & SQLServer & "," & CStr(SQLPort) & ";Pooling=False"
        Dim loginDATA As String = txtLogin.Text
        Dim hesloDATA As String = txtHeslo.Text

        Dim stringFilesConnADO As String = ""
        Dim loginFILES As String = ""
        Dim hesloFILES As String = ""
        ' Shared database: the files strings and credentials match the data ones, so both pairs of
        ' tests reach the same database.
        If chkFilesDBsameasDataDB.Checked Then
            FilesConnection.ConnectionString = "server=" & SQLServer & "," & CStr(SQLPort) & ";Database=" & txtDatabase.Text & ";User ID=" & txtLogin.Text & ";password=" & txtHeslo.Text & ";Pooling=true;Min Pool Size=0;Max Pool Size=" & nmPoolMaxSize.Value & ";Connect Timeout=3"
            stringFilesConnADO = "Provider=SQLOLEDB.1;Persist Security Info=False;User ID=Administrator;Initial Catalog=" & txtDatabase.Text & ";Data Source=" & SQLServer & "," & CStr(SQLPort) & ";Pooling=False"
            loginFILES = txtLogin.Text
            hesloFILES = txtHeslo.Text
        Else
            FilesConnection.ConnectionString = "server=" & SQLServerFiles & "," & CStr(SQLPortFiles) & ";Database=" & txtFilesDatabase.Text & ";User ID=" & txtFilesLogin.Text & ";password=" & txtFilesHeslo.Text & ";Pooling=true;Min Pool Size=0;Max Pool Size=" & nmPoolMaxSize.Value & ";Connect Timeout=3"
            stringFilesConnADO = "Provider=SQLOLEDB.1;Persist Security Info=False;User ID=Administrator;Initial Catalog=" & txtFilesDatabase.Text & ";Data Source=" & SQLServerFiles & "," & CStr(SQLPortFiles) & ";Pooling=False"
            loginFILES = txtFilesLogin.Text
            hesloFILES = txtFilesHeslo.Text
        End If
        ' Each flag stays False unless its Open finishes with the connection actually open.
        Dim dataNETstate As Boolean = False
        Dim dataADOstate As Boolean = False
        Dim filesNETstate As Boolean = False
        Dim filesADOstate As Boolean = False
        ' Each attempt has its own Try, so a failure in one does not skip the others. Any
        ' exception is reported only as "Neúspěšné", with no error text.
        Try
            DataConnection.Open()
            If DataConnection.State = System.Data.ConnectionState.Open Then
                dataNETstate = True
            Else
                dataNETstate = False
            End If
        Catch ex As Exception
            dataNETstate = False
        End Try
        Try
            FilesConnection.Open()
            If FilesConnection.State = System.Data.ConnectionState.Open Then
                filesNETstate = True
            Else
                filesNETstate = False
            End If
        Catch ex As Exception
            filesNETstate = False
        End Try
        Try
            DataConnectionADOSSL.Open(stringDataConnADO, loginDATA, hesloDATA, -1)
            ' In ADO, a State of 1 is adStateOpen.
            If DataConnectionADOSSL.State = 1 Then
                dataADOstate = True
            Else
                dataADOstate = False
            End If

        Catch ex As Exception
            dataADOstate = False
        End Try
        Try
            FilesConnectionADOSSL.Open(stringFilesConnADO, loginFILES, hesloFILES, -1)
            If FilesConnectionADOSSL.State = 1 Then
                filesADOstate = True
            Else
                filesADOstate = False
            End If
        Catch ex As Exception
            filesADOstate = False
        End Try
        ' Clearing the pool for each SqlClient connection string keeps no pooled connection open
        ' once the test and its tunnel end.
        SqlConnection.ClearPool(DataConnection)
        DataConnection.Dispose()
        SqlConnection.ClearPool(FilesConnection)
        FilesConnection.Dispose()
        ' Close is called only on ADO connections that actually opened.
        If DataConnectionADOSSL.State = 1 Then DataConnectionADOSSL.Close()
        If FilesConnectionADOSSL.State = 1 Then FilesConnectionADOSSL.Close()


        Dim resultMessage As String = ""
        ' The result has four lines in a fixed order: data over .NET, data over ADO, files over
        ' .NET, files over ADO.
        resultMessage = resultMessage & "Test spojení .NET (DATA) : " & IIf(dataNETstate = True, "OK", "Neúspěšné") & vbCrLf
        resultMessage = resultMessage & "Test spojení ADO DB (DATA) : " & IIf(dataADOstate = True, "OK", "Neúspěšné") & vbCrLf
        resultMessage = resultMessage & "Test spojení .NET (FILES) : " & IIf(filesNETstate = True, "OK", "Neúspěšné") & vbCrLf
        resultMessage = resultMessage & "Test spojení ADO DB (FILES) : " & IIf(filesADOstate = True, "OK", "Neúspěšné")

        ' MsgBox is modal, so the tunnels and listeners started above stay up until the user
        ' dismisses it. They are released just below.
        MsgBox(resultMessage, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Test spojení SQL")


        If _TunList IsNot Nothing Then
            _TunList.Stop()
        End If
        If _TunListFile IsNot Nothing Then
            _TunListFile.Stop()
        End If
        If _Listener IsNot Nothing Then
            _Listener.Dispose()
        End If
        If _ListenerFile IsNot Nothing Then
            _ListenerFile.Dispose()
        End If

    End Sub

    ''' <summary>
    ''' Closes without calling Ulozit, so the stored entries are not changed.
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' If validation fails, the dialog stays open and nothing is saved. Otherwise the entry is
    ''' replaced before the dialog closes with OK.
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        If Not ValidateForm() Then
            Exit Sub
        End If

        Ulozit()

        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs the checks in order and stops at the first failure with one message, so the user sees
    ''' one problem at a time. Passwords may be empty. For certificates it only checks that the file
    ''' exists; their contents are checked only by the test button.
    ''' </summary>
    Private Function ValidateForm() As Boolean
        'kontrola názvu
        If Trim(txtNazev.Text) = "" Then
            MsgBox("Nezadali jste název připojení!", MsgBoxStyle.Critical)
            Return False
        End If
        If Trim(txtSQLServer.Text) = "" Then
            MsgBox("Nezadali jste název SQL serveru (DATA) !", MsgBoxStyle.Critical)
            Return False
        End If
        If Trim(txtDatabase.Text) = "" Then
            MsgBox("Nezadali jste název SQL databáze (DATA) !", MsgBoxStyle.Critical)
            Return False
        End If
        If Trim(txtLogin.Text) = "" Then
            MsgBox("Nezadali jste jméno SQL uživatele (DATA) !", MsgBoxStyle.Critical)
            Return False
        End If
        If chkSQLUseIxlezaSSL.Checked Then
            ' When SSL is on, a certificate name is required, and it must exist as a file under
            ' the application folder or at the absolute path given.
            If txtSQLCertFile.Text.Trim.Length > 0 Then
                'Kontrola existence certifiakátu
                Dim _certData As String = Path.Combine(My.Application.Info.DirectoryPath, txtSQLCertFile.Text)
                If Not File.Exists(_certData) Then
                    MsgBox("Soubor certifikátu pro DB SQL nebyl nalezen!", MsgBoxStyle.Critical)
                    Return False
                End If
            Else
                MsgBox("Vyberte SSL certifikát pro DB SQL!", MsgBoxStyle.Critical)
                Return False
            End If
        End If

        'files DB
        If chkFilesDBsameasDataDB.Checked Then
        Else
            If Trim(txtSQLFilesServer.Text) = "" Then
                MsgBox("Nezadali jste název SQL serveru (FILES) !", MsgBoxStyle.Critical)
                Return False
            End If
            If Trim(txtFilesDatabase.Text) = "" Then
                MsgBox("Nezadali jste název SQL databáze (FILES) !", MsgBoxStyle.Critical)
                Return False
            End If
            If Trim(txtFilesLogin.Text) = "" Then
                MsgBox("Nezadali jste jméno SQL uživatele (FILES) !", MsgBoxStyle.Critical)
                Return False
            End If
            If chkSQLFilesUseIxlezaSSL.Checked Then
                If txtSQLFilesCertFile.Text.Trim.Length > 0 Then
                    'Kontrola existence certifiakátu
                    Dim _certFiles As String = Path.Combine(My.Application.Info.DirectoryPath, txtSQLFilesCertFile.Text)
                    If Not File.Exists(_certFiles) Then
                        MsgBox("Soubor certifikátu pro Files SQL nebyl nalezen!", MsgBoxStyle.Critical)
                        Return False
                    End If
                Else
                    MsgBox("Vyberte SSL certifikát pro Files SQL!", MsgBoxStyle.Critical)
                    Return False
                End If
            End If
        End If


        Return True
    End Function

    Private Sub chkFilesDBsameasDataDB_CheckedChanged(sender As Object, e As EventArgs) Handles chkFilesDBsameasDataDB.CheckedChanged
        SetTlacitka()
    End Sub
    ''' <summary>
    ''' Sets which controls are enabled. With a shared database, the whole files block, including
    ''' its SSL check box and certificate field, is disabled. In both cases the data certificate
    ''' field follows the data SSL check box.
    ''' </summary>
    Private Sub SetTlacitka()
        If ifrmLoaded Then
            If chkFilesDBsameasDataDB.Checked Then
                txtSQLFilesServer.Enabled = False
                nmSQLFilesPort.Enabled = False
                txtFilesDatabase.Enabled = False
                txtFilesLogin.Enabled = False
                txtFilesHeslo.Enabled = False

                If chkSQLUseIxlezaSSL.Checked Then
                    txtSQLCertFile.Enabled = True
                Else
                    txtSQLCertFile.Enabled = False
                End If
                chkSQLFilesUseIxlezaSSL.Enabled = False
                txtSQLFilesCertFile.Enabled = False
            Else
                txtSQLFilesServer.Enabled = True
                nmSQLFilesPort.Enabled = True
                txtFilesDatabase.Enabled = True
                txtFilesLogin.Enabled = True
                txtFilesHeslo.Enabled = True
                chkSQLFilesUseIxlezaSSL.Enabled = True
                ' This True is provisional: the check below leaves the files certificate field
                ' enabled only while its SSL check box is ticked.
                txtSQLFilesCertFile.Enabled = True

                If chkSQLUseIxlezaSSL.Checked Then
                    txtSQLCertFile.Enabled = True
                Else
                    txtSQLCertFile.Enabled = False
                End If

                If chkSQLFilesUseIxlezaSSL.Checked Then
                    txtSQLFilesCertFile.Enabled = True
                Else
                    txtSQLFilesCertFile.Enabled = False
                End If

            End If
        End If

    End Sub

    ''' <summary>
    ''' Only the editor button with key "SelectFolder" is handled. If the folder dialog is
    ''' cancelled, the current text is kept.
    ''' </summary>
    Private Sub txtDMSFolder_EditorButtonClick(sender As Object, e As EditorButtonEventArgs) Handles txtDMSFolder.EditorButtonClick
        Dim keySubObject = e.Button.Key
        Select Case keySubObject
            Case "SelectFolder"
                Dim FolderBrowserDialog1 As New FolderBrowserDialog
                If FolderBrowserDialog1.ShowDialog() = DialogResult.OK Then
                    txtDMSFolder.Text = FolderBrowserDialog1.SelectedPath
                End If
        End Select
    End Sub

    Private Sub chkSQLPooling_CheckedChanged(sender As Object, e As EventArgs)
        SetTlacitka()
    End Sub

    ''' <summary>
    ''' This button also uses the key "SelectFolder" but opens a file dialog limited to .exe files.
    ''' Cancelling leaves the path as it was.
    ''' </summary>
    Private Sub txtAdobeAcrobat_EditorButtonClick(sender As Object, e As EditorButtonEventArgs) Handles txtAdobeAcrobat.EditorButtonClick
        Dim keySubObject = e.Button.Key
        Select Case keySubObject
            Case "SelectFolder"
                Dim FileBrowserDialog1 As New OpenFileDialog
                FileBrowserDialog1.Filter = "*.exe|*.exe"
                If FileBrowserDialog1.ShowDialog() = DialogResult.OK Then
                    txtAdobeAcrobat.Text = FileBrowserDialog1.FileName
                End If
        End Select
    End Sub

    Private Sub chkSQLUseIxlezaSSL_CheckedChanged(sender As Object, e As EventArgs) Handles chkSQLUseIxlezaSSL.CheckedChanged
        SetTlacitka()
    End Sub
    Private Sub chkSQLFilesUseIxlezaSSL_CheckedChanged(sender As Object, e As EventArgs) Handles chkSQLFilesUseIxlezaSSL.CheckedChanged
        SetTlacitka()
    End Sub

    ''' <summary>
    ''' On success, the file name returned for "VP" goes into the box; ValidateForm and the test
    ''' button later resolve it against the application folder. An ERR status shows its text, and
    ''' any other status changes nothing and shows no message.
    ''' </summary>
    Private Sub txtSQLCertFile_EditorButtonClick(sender As Object, e As EditorButtonEventArgs) Handles txtSQLCertFile.EditorButtonClick
        Dim keySubObject = e.Button.Key
        Select Case keySubObject
            Case "Cert"
                Dim resp = SSLTunnel.Win.Certificates.StoreCertificate("VP", "")
                If resp.Status = SSLTunnel.Win.Certificates.StoreCertificateStatus.SUCCESS Then
                    txtSQLCertFile.Text = resp.Filename
                ElseIf resp.Status = SSLTunnel.Win.Certificates.StoreCertificateStatus.ERR Then
                    MsgBox(resp.ErrorText, MsgBoxStyle.Critical)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Same flow as the data certificate button, but it fills the files certificate field.
    ''' </summary>
    Private Sub txtSQLFilesCertFile_EditorButtonClick(sender As Object, e As EditorButtonEventArgs) Handles txtSQLFilesCertFile.EditorButtonClick
        Dim keySubObject = e.Button.Key
        Select Case keySubObject
            Case "Cert"
                Dim resp = SSLTunnel.Win.Certificates.StoreCertificate("VP", "")
                If resp.Status = SSLTunnel.Win.Certificates.StoreCertificateStatus.SUCCESS Then
                    txtSQLFilesCertFile.Text = resp.Filename
                ElseIf resp.Status = SSLTunnel.Win.Certificates.StoreCertificateStatus.ERR Then
                    MsgBox(resp.ErrorText, MsgBoxStyle.Critical)
                End If
        End Select
    End Sub
End Class
End Namespace
