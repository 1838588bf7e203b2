Imports System.IO
Imports System.Windows.Forms
Imports IXLEZA._7.VirtualPrinterMulti
Imports IXLEZA._7.VirtualPrinterMulti.Core
Imports Xunit

''' <summary>
''' Starts the program through the shared fixture F and checks the main form and the loaded settings
''' afterwards. Each test makes a connection, writes the files or settings the program reads, then
''' starts or launches. Settings are saved or loaded through Settings.UI into Current.ServerSettings
''' before the form is created.
''' </summary>
<Collection("Program")>
Public Class P01_StartTests
    Inherits ProgramTest

    Sub New(ByVal Fixture As ProgramFixture)
        MyBase.New(Fixture)
    End Sub

    <Fact>
    Public Sub StartWithOneConnectionLoadsItsFolderAndFillsThePrinterCombo()
        Dim c = F.NewConnection()
        ' Each connection reads its files from a folder named by its GUID under the work folder;
        ' both files share one root element and key their entries by IDReport.
        Dim Folder As String = Path.Combine(F.Work, c.GUID)
        Directory.CreateDirectory(Folder)
        File.WriteAllText(Path.Combine(Folder, "definitions.cfg"), "<Ixleza.VirtualPrintServer><Definitions><Definition IDReport=""7"" TimeStamp=""01.02.2024 10:00:00"" /></Definitions></Ixleza.VirtualPrintServer>")
        File.WriteAllText(Path.Combine(Folder, "mappings.cfg"), "<Ixleza.VirtualPrintServer><Mappings><Mapping IDReport=""7"" ReportName=""Faktura"" LocalPrinter=""PDF"" GenerateTextOutput=""False"" /></Mappings></Ixleza.VirtualPrintServer>")

        Dim Main = F.Start(c)

        Dim n As Integer = Main.cboPrinters.Items.Count
        ' The two preview entries come last in the combo, after the local printers.
        Assert.Equal("Ixleza Preview", Main.cboPrinters.Items(n - 2).DisplayText)
        Assert.Equal("Ixleza Preview (Text)", Main.cboPrinters.Items(n - 1).DisplayText)
        Assert.True(Main.cboPrinters.SelectedIndex >= 0)
        Dim Loaded = Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(c.GUID)
        ' The stamp 01.02.2024 is read day first, as 1 February.
        Assert.Equal(New Date(2024, 2, 1, 10, 0, 0), Loaded.ReportDefinitions.ItembyIDReport(7).TimeStamp)
        ' The day-first stamp reads the same under a month-first culture.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US")
        Assert.Equal(New Date(2024, 2, 1, 10, 0, 0), Settings.UI.LoadReportDefinitions(c.GUID).ItembyIDReport(7).TimeStamp)
        Assert.Equal("PDF", Loaded.PrinterMappings.ItembyIDReport(7).LocalPrinter)
        Assert.Contains("Testovací DB", ProgramFixture.Log(Main))
    End Sub

    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub StartMinimizedStartsInTheTray(ByVal Minimized As Boolean)
        F.WriteConfig(F.NewConnection())
        Current.ServerSettings.StartMinimized = Minimized
        Settings.UI.SaveServerSettings()
        ' Saving and loading again makes the launch see the value as read back from config.
        Current.ServerSettings = Settings.UI.LoadServerSettings()
        Dim Main = ProgramFixture.Launch()
        ' The application framework shows the main form once it is created.
        Main.Show()
        Application.DoEvents()
        Try
            Assert.Equal(Not Minimized, Main.Visible)
            ' The private _iTimer is read by reflection and must be running whether or not the
            ' form is shown.
            Assert.True(CType(GetType(frmMain).GetField("_iTimer", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(Main), Timer).Enabled)
        Finally
            ' Hiding in Finally keeps a visible form from carrying over into the next test of the
            ' shared collection.
            Main.Hide()
        End Try
    End Sub

    <Fact>
    Public Sub StartWithoutConfigOrConnectionsSaysWhyNothingIsProcessed()
        File.Delete(Path.Combine(ProgramFixture.AppFolder, "config.cfg"))
        Current.ServerSettings = Settings.UI.LoadServerSettings()
        ' Without config.cfg the launch logs that the configuration could not be loaded; a start
        ' without any connection logs that none is set.
        Assert.Contains("Nepodařilo se načíst konfiguraci", ProgramFixture.Log(ProgramFixture.Launch()))

        Assert.Contains("Nemáte zadáno připojení", ProgramFixture.Log(F.Start()))
    End Sub
End Class
