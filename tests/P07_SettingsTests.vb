Imports System.IO
Imports IXLEZA._7.VirtualPrinterMulti
Imports IXLEZA._7.VirtualPrinterMulti.Core
Imports IXLEZA._7.VirtualPrinterMulti.Core.Forms.Settings
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinToolbars
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Tests the application settings window and its connection list. The first test opens the settings
''' window from the main toolbar. WhenShown registers a callback that runs once that modal window
''' appears; it fills the fields and presses OK inside the modal loop. After the tool call returns,
''' the test checks the saved config, the live Current.ServerSettings, the per-connection data
''' folder and the log line from the restarted print check. The other tests write a config with
''' F.WriteConfig and load it into Current.ServerSettings before building frmAppSettings directly,
''' so the window starts from a known state.
''' </summary>
<Collection("Program")>
Public Class P07_SettingsTests
    Inherits ProgramTest

    Sub New(ByVal Fixture As ProgramFixture)
        MyBase.New(Fixture)
    End Sub

    ''' <summary>
    ''' Presses a toolbar tool by its key, calling the form's private click handler with event
    ''' arguments for that tool.
    ''' </summary>
    Private Shared Sub Tool(ByVal Target As Object, ByVal Manager As UltraToolbarsManager, ByVal Key As String)
        ProgramFixture.Invoke(Target, "UltraToolbarsManager1_ToolClick", Manager, New ToolClickEventArgs(Manager.Tools(Key)))
    End Sub

    ''' <summary>
    ''' Texts of the connection list entries, in list order.
    ''' </summary>
    Private Shared Function Names(ByVal w As frmAppSettings) As String()
        Return Enumerable.Range(0, w.lstSQLConnections.Items.Count).Select(Function(i) w.lstSQLConnections.Items(i).Text).ToArray()
    End Function

    ' Lets the reloaded window's first registration (it follows its WAN IP fetch) end and stops its
    ' poll timer, so neither runs later under another test's dialogs.
    Private Shared Sub Quiet(ByVal Main As frmMain)
        Dim Flags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
        Dim GetIP = CType(GetType(frmMain).GetField("_BG_GetIP", Flags).GetValue(Main), System.ComponentModel.BackgroundWorker)
        ' The worker's completion is delivered through the UI thread's message loop, so the wait
        ' must pump messages or it would never see IsBusy turn false.
        While GetIP.IsBusy
            Application.DoEvents()
        End While
        CType(GetType(frmMain).GetField("_iTimer", Flags).GetValue(Main), Timer).Enabled = False
    End Sub

    <Fact>
    Public Sub SettingsAreShownSavedAndTheProgramReloadsWithThem()
        Dim c = F.NewConnection()
        Dim Main = F.Start(c)
        ' The folder must exist before it is picked as the new data folder.
        Dim Folder As String = Path.Combine(F.Work, "data2")
        Directory.CreateDirectory(Folder)
        Dim Shown As String = Nothing
        ProgramFixture.WhenShown(Of frmAppSettings)(Sub(w)
                                                        ' Records the description and the first connection
                                                        ' name as the window opened, to prove it loaded the
                                                        ' current config.
                                                        Shown = w.txtDescription.Text & "|" & w.lstSQLConnections.Items(0).Text
                                                        w.txtDescription.Text = "Sklad"
                                                        w.nmTimerInterval.Value = 3
                                                        w.chkSaveLastPrinter.Checked = True
                                                        ' Pick makes the folder picker that the button opens
                                                        ' return Folder, which later shows up as the saved
                                                        ' DataFolderPath.
                                                        Pick(Folder, Sub() ProgramFixture.Invoke(w, "txtDataFolderPath_EditorButtonClick", Nothing, New EditorButtonEventArgs(New EditorButton("SelectFolder"))))
                                                        ProgramFixture.Invoke(w, "btnOK_Click", Nothing, EventArgs.Empty)
                                                    End Sub)

        ' The modal window opens here; the callback above runs inside it, and the call returns
        ' after OK.
        Tool(Main, Main.UltraToolbarsManager1, "AppSettings")

        Assert.Equal("Tiskový server|Testovací DB", Shown)
        Dim Saved = Settings.UI.LoadServerSettings()
        ' All saved values are compared as one string array, so a mismatch shows every field at
        ' once. LastPrinter must equal the current selection because SaveLastPrinter was just
        ' turned on.
        Assert.Equal({"Sklad", "3", Folder, "True", Main.cboPrinters.SelectedItem.DisplayText}, {Saved.ServerDescription, CStr(Saved.TimerInterval), Saved.DataFolderPath, CStr(Saved.SaveLastPrinter), Saved.LastPrinter})
        Assert.Equal(3, Current.ServerSettings.TimerInterval)
        ' The new data folder gets a subfolder named after the connection's GUID.
        Assert.True(Directory.Exists(Path.Combine(Folder, c.GUID)))
        ' The print check restarts with the new 3 s interval and logs it.
        Assert.Contains("Spuštěna kontrola tisku v intervalu 3s v SQL DB : Testovací DB", ProgramFixture.Log(Main))
        Quiet(Main)
    End Sub

    <Fact>
    Public Sub ConnectionListAddsEditsAndDeletesThroughTheConnectionEditor()
        F.WriteConfig(F.NewConnection())
        Current.ServerSettings = Settings.UI.LoadServerSettings()
        Dim w As New frmAppSettings
        ' Edit starts enabled because the loaded list already holds one connection.
        Assert.True(w.UltraToolbarsManager1.Tools("Edit").SharedProps.Enabled)
        ProgramFixture.WhenShown(Of frmSQLConEdit)(Sub(e)
                                                       e.txtNazev.Text = "Sklad"
                                                       e.txtSQLServer.Text = "127.0.0.1"
                                                       e.nmSQLPort.Value = F.Port
                                                       e.txtDatabase.Text = "IXLEZA"
                                                       e.txtLogin.Text = "sa"
                                                       e.txtHeslo.Text = "heslo"
                                                       ProgramFixture.Invoke(e, "btnOK_Click", Nothing, EventArgs.Empty)
                                                   End Sub)
        ' New opens the connection editor, the callback fills it and presses OK, and the new entry
        ' is listed after the existing one.
        Tool(w, w.UltraToolbarsManager1, "New")
        Assert.Equal({"Testovací DB", "Sklad"}, Names(w))
        Assert.True(w.IxlezaConnectionsChanged)

        Dim Edited As String = Nothing
        ProgramFixture.WhenShown(Of frmSQLConEdit)(Sub(e)
                                                       Edited = e.txtNazev.Text
                                                       e.txtNazev.Text = "Prodejna"
                                                       ProgramFixture.Invoke(e, "btnOK_Click", Nothing, EventArgs.Empty)
                                                   End Sub)
        ' Edit opens the editor on the selected entry, the first one here. After saving, the list
        ' becomes {Sklad, Prodejna}, with the renamed entry listed last.
        Tool(w, w.UltraToolbarsManager1, "Edit")
        Assert.Equal("Testovací DB", Edited)
        Assert.Equal({"Sklad", "Prodejna"}, Names(w))

        ' Yes removes the selected entry, here Sklad, leaving only Prodejna.
        Assert.Equal("Odstranit vybranou položku?", MessageOf(Sub() Tool(w, w.UltraToolbarsManager1, "Delete"), MsgBoxResult.Yes))
        Assert.Equal({"Prodejna"}, Names(w))
        ' The change is already in Current.ServerSettings before OK. Index 1 returns the one
        ' remaining connection, so indexes start at 1.
        Assert.Equal("Prodejna", Current.ServerSettings.IxlezaConnections.IxlezaConnectionByIndex(1).Nazev)
    End Sub

    <Fact>
    Public Sub ReportEngineTestShowsTestReportInTheViewer()
        F.WriteConfig()
        Current.ServerSettings = Settings.UI.LoadServerSettings()
        Dim Shown As String = Nothing
        ' Records the preview window's title and the text of the viewer's first child control.
        ProgramFixture.WhenShown(Of FrmPreview)(Sub(p) Shown = p.Text & "|" & p.CrystalReportViewer1.Controls(0).Text)
        ProgramFixture.Invoke(New frmAppSettings, "btnCRTest_Click", Nothing, EventArgs.Empty)
        ' TrimEnd drops the trailing whitespace the viewer text ends with.
        Assert.Equal("Testovací náhled|Ixleza Virtual Printer" & vbCrLf & "Testovací sestava - tisk sestav funguje.", Shown.TrimEnd())
    End Sub

    <Fact>
    Public Sub CancelKeepsTheConfigAndAMissingTestReportIsReported()
        F.WriteConfig(F.NewConnection())
        Current.ServerSettings = Settings.UI.LoadServerSettings()
        ' The config text is read first, so Cancel can be shown to leave the file unchanged.
        Dim Before As String = File.ReadAllText(Path.Combine(ProgramFixture.AppFolder, "config.cfg"))
        Dim w As New frmAppSettings
        w.txtDescription.Text = "Jiný"
        ProgramFixture.Invoke(w, "btnCancel_Click", Nothing, EventArgs.Empty)
        Assert.Equal(Before, File.ReadAllText(Path.Combine(ProgramFixture.AppFolder, "config.cfg")))
        Assert.False(w.IxlezaConnectionsChanged)

        Dim Report As String = Path.Combine(ProgramFixture.AppFolder, "testreport.rpt")
        ' The report file is moved aside so the test cannot find it. Finally moves it back, so
        ' later tests still find it.
        File.Move(Report, Report & ".bak")
        Try
            Assert.Contains("testreport.rpt", MessageOf(Sub() ProgramFixture.Invoke(New frmAppSettings, "btnCRTest_Click", Nothing, EventArgs.Empty)))
        Finally
            File.Move(Report & ".bak", Report)
        End Try
    End Sub
End Class
