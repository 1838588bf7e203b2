Imports System.IO
Imports IXLEZA._7.VirtualPrinterMulti
Imports IXLEZA._7.VirtualPrinterMulti.Core
Imports Xunit

''' <summary>
''' Drives the print queue end to end: a template is stored in PRINT_Report, a row is queued for a
''' connection, and one ProgramFixture.Tick makes the main form process it. Each test then checks
''' the files written, the log, and F.Queued for rows left over. The constructor empties
''' NETCOM_PrintSpooler_Virtual so counts start at zero. Mapping writes a connection's mappings.cfg
''' before start, SelectPrinter picks the combo entry, and NewPdfs waits for the PDF printer's
''' output. A processed row leaves the queue, while a row whose output fails stays queued.
''' </summary>
<Collection("Program")>
Public Class P02_PrintQueueTests
    Inherits ProgramTest
    ''' <summary>
    ''' Two pages separated by a form feed, with a č that the text output turns into c.
    ''' </summary>
    Private Const Template As String = "Faktura č. 1" & vbCrLf & vbFormFeed & vbCrLf & "Strana 2" & vbCrLf

    Sub New(ByVal Fixture As ProgramFixture)
        MyBase.New(Fixture)
        F.Sql("DELETE FROM NETCOM_PrintSpooler_Virtual")
    End Sub

    Private Function AddReport(ByVal Text As String, ByVal Datum As Date) As Integer
        ' Text goes in as UTF-8 through the GetBytes extension below; MAX(ID) is the row just
        ' added as long as nothing else inserts.
        F.Sql("INSERT INTO PRINT_Report (Name, Report, Datum, Report_Qry) VALUES (@p0, @p1, @p2, '{Faktura.ID} = XQRY')", "Faktura", Text.GetBytes(), Datum)
        Return CInt(F.Sql("SELECT MAX(ID) FROM PRINT_Report"))
    End Function

    Private Function Mapping(ByVal c As Settings.IxlezaConnection, ByVal IDReport As Integer, ByVal Attributes As String) As Settings.IxlezaConnection
        Directory.CreateDirectory(Path.Combine(F.Work, c.GUID))
        ' The file holds a single mapping, and Attributes is pasted in raw, so its quotes and XML
        ' escapes must already be correct.
        File.WriteAllText(Path.Combine(F.Work, c.GUID, "mappings.cfg"), "<Ixleza.VirtualPrintServer><Mappings><Mapping IDReport=""" & IDReport & """ ReportName=""Faktura"" " & Attributes & " /></Mappings></Ixleza.VirtualPrintServer>")
        Return c
    End Function

    Private Shared Sub SelectPrinter(ByVal Main As frmMain, ByVal Name As String)
        For i As Integer = 0 To Main.cboPrinters.Items.Count - 1
            ' There is no exit on a match, so with repeated names the last one is selected.
            If Main.cboPrinters.Items(i).DisplayText = Name Then Main.cboPrinters.SelectedIndex = i
        Next
    End Sub

    ''' <summary>
    ''' Polls the PDF folder under HOME up to 60 times 250 ms, about 15 s, and returns 1 once any
    ''' PDF there was written at or after Before, otherwise 0: whether output appeared, not how many
    ''' files.
    ''' </summary>
    Private Shared Function NewPdfs(ByVal Before As Date) As Integer
        Dim Folder As String = Path.Combine(Environment.GetEnvironmentVariable("HOME"), "PDF")
        For i As Integer = 1 To 60
            If Directory.Exists(Folder) AndAlso Directory.GetFiles(Folder, "*.pdf").Any(Function(p) File.GetLastWriteTime(p) >= Before) Then Return 1
            Threading.Thread.Sleep(250)
        Next
        Return 0
    End Function

    <Fact>
    Public Sub ReportTemplateWithoutMappingIsPrintedToTheComboPrinterAndDeleted()
        Dim ID As Integer = AddReport(Template, New Date(2024, 5, 1))
        Dim c = F.NewConnection()
        Dim Main = F.Start(c)
        SelectPrinter(Main, "PDF")
        F.Queue(ID, "Faktura", "42", 2)
        ' Taken one second back so that a write time just behind Now still counts.
        Dim Before As Date = Now.AddSeconds(-1)

        ProgramFixture.Tick(Main)

        Assert.Equal(0, F.Queued())
        Assert.Equal(1, NewPdfs(Before))
        ' The template is cached as ID.rpt in the connection folder with its Datum as the time
        ' stamp, and a mapping to the printer used is saved.
        Assert.Equal(Template, File.ReadAllText(Path.Combine(F.Work, c.GUID, ID & ".rpt")))
        Assert.Equal(New Date(2024, 5, 1), Settings.UI.LoadReportDefinitions(c.GUID).ItembyIDReport(ID).TimeStamp)
        Dim Saved = InterfaceDefinition.ClassesVirtualPrintServer.UI.LoadPrinterMappings(Path.Combine(F.Work, c.GUID, "mappings.cfg"))
        Assert.Equal("PDF", Saved.ItembyIDReport(ID).LocalPrinter)
        Assert.Contains("Vytištěno : Faktura -> PDF", ProgramFixture.Log(Main))
    End Sub

    <Fact>
    Public Sub NewerTemplateDatumDownloadsTheTemplateAgain()
        Dim ID As Integer = AddReport("verze 1", New Date(2024, 5, 1))
        Dim c = Mapping(F.NewConnection(), ID, "LocalPrinter=""PDF"" GenerateTextOutput=""False""")
        Dim Main = F.Start(c)
        SelectPrinter(Main, "PDF")
        F.Queue(ID, "Faktura")
        ProgramFixture.Tick(Main)

        F.Sql("UPDATE PRINT_Report SET Report=@p0 WHERE ID=@p1", "verze 2".GetBytes(), ID)
        F.Queue(ID, "Faktura")
        ProgramFixture.Tick(Main)
        ' New bytes with the same Datum are not fetched, so version 1 stays cached.
        Assert.Equal("verze 1", File.ReadAllText(Path.Combine(F.Work, c.GUID, ID & ".rpt")))

        F.Sql("UPDATE PRINT_Report SET Datum=@p0 WHERE ID=@p1", New Date(2024, 6, 1), ID)
        F.Queue(ID, "Faktura")
        ProgramFixture.Tick(Main)
        ' Only a later Datum makes the program download the template again.
        Assert.Equal("verze 2", File.ReadAllText(Path.Combine(F.Work, c.GUID, ID & ".rpt")))
        Assert.Equal(0, F.Queued())
    End Sub

    <Fact>
    Public Sub TextOutputGoesThroughTheExternalCommand()
        Dim ID As Integer = AddReport(Template, New Date(2024, 5, 1))
        Dim Out As String = Path.Combine(F.Work, "ext.txt")
        ' %FILE% stands for the generated text file; &quot; and &gt; are attribute escapes that
        ' become quotes and a redirect into Out.
        Dim c = Mapping(F.NewConnection(), ID, "LocalPrinter=""PDF"" GenerateTextOutput=""True"" UseExternalApp=""True"" ExternalAppCommand=""cat &quot;%FILE%&quot; &gt; " & Out & """ TextFileLF=""1"" TextFileLFHeader=""2""")
        Dim Main = F.Start(c)
        F.Queue(ID, "Faktura")

        ProgramFixture.Tick(Main)

        ' Traced from Template: TextFileLFHeader=2 puts two line breaks first, č becomes c, the
        ' form feed is removed while the breaks around it stay, and TextFileLF=1 adds one break at
        ' the end.
        Dim Expected As String = vbCrLf & vbCrLf & "Faktura c. 1" & vbCrLf & vbCrLf & "Strana 2" & vbCrLf & vbCrLf
        Assert.Equal(Expected, File.ReadAllText(Path.Combine(F.Work, "output.txt")))
        Assert.Equal(Template, File.ReadAllText(Path.Combine(F.Work, "outputRAW.txt")))
        Assert.Equal(Expected, File.ReadAllText(Out))
        Assert.Equal(0, F.Queued())

        ' A newer template with no text (no matching records) still goes out and leaves the queue.
        F.Sql("UPDATE PRINT_Report SET Report = @p0, Datum = @p1 WHERE ID = @p2", "".GetBytes(), New Date(2024, 6, 1), ID)
        F.Queue(ID, "Faktura")
        ProgramFixture.Tick(Main)
        Assert.Equal(0, F.Queued())
    End Sub

    <Fact>
    Public Sub PreviewPrintersShowTheViewerAndTheTextPreview()
        Dim ID As Integer = AddReport(Template, New Date(2024, 5, 1))
        Dim c = Mapping(F.NewConnection(), ID, "LocalPrinter=""PDF"" GenerateTextOutput=""False"" TextFileLFHeader=""1""")
        Dim Main = F.Start(c)
        Dim Shown As String = Nothing
        SelectPrinter(Main, "Ixleza Preview (Text)")
        ' The handler must be in place before Tick, when the window appears.
        ProgramFixture.WhenShown(Of FrmPreviewText)(Sub(w) Shown = w.txtPreview.Text)
        F.Queue(ID, "Faktura")
        ProgramFixture.Tick(Main)
        ' Here TextFileLFHeader=1 gives one leading break, and without TextFileLF none is added at
        ' the end.
        Assert.Equal(vbCrLf & "Faktura c. 1" & vbCrLf & vbCrLf & "Strana 2" & vbCrLf, Shown)

        Dim Viewed As Object = Nothing
        SelectPrinter(Main, "Ixleza Preview")
        ProgramFixture.WhenShown(Of FrmPreview)(Sub(w) Viewed = w.CrystalReportViewer1.ReportSource)
        F.Queue(ID, "Faktura")
        ProgramFixture.Tick(Main)
        Assert.IsType(Of CrystalDecisions.CrystalReports.Engine.ReportDocument)(Viewed)
        Assert.Equal(0, F.Queued())
    End Sub

    <Fact>
    Public Sub RawPdfIsPrintedOrShownWithTheAcrobatProgram()
        ' A stub Acrobat program from the repository writes each call it gets to acrobat.log
        ' beside it.
        Dim Acrobat As String = Path.Combine(ProgramFixture.Repo, "stubs", "Acrobat", "bin", "Debug", "net48", "Acrobat.exe")
        Dim AcrobatLog As String = Path.Combine(Path.GetDirectoryName(Acrobat), "acrobat.log")
        File.Delete(AcrobatLog)
        Dim c = Mapping(F.NewConnection(), -889, "LocalPrinter=""PDF"" GenerateTextOutput=""False""")
        c.AdobeAcrobatPath = Acrobat
        Dim Main = F.Start(c)
        SelectPrinter(Main, "PDF")
        F.Queue(-889, "Dodací list", RAWFileData:=Convert.ToBase64String("%PDF-1.4 test".GetBytes()))
        ProgramFixture.Tick(Main)
        Assert.Matches("PRINT .*\.pdf"" TO ""PDF""", File.ReadAllText(AcrobatLog))

        ' The setting is changed on the connection held in Current.ServerSettings, looked up by
        ' GUID.
        Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(c.GUID).AdobeAcrobatNoPrint = True
        F.Queue(-889, "Dodací list", RAWFileData:=Convert.ToBase64String("%PDF-1.4 test".GetBytes()))
        ProgramFixture.Tick(Main)
        Assert.Matches("SHOW .*\.pdf", File.ReadAllLines(AcrobatLog).Last())
        Assert.Equal(0, F.Queued())

        ' A wrong program path leaves the row queued, for showing and for printing.
        Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(c.GUID).AdobeAcrobatPath = Acrobat & ".missing"
        F.Queue(-889, "Dodací list", RAWFileData:=Convert.ToBase64String("%PDF-1.4 test".GetBytes()))
        ProgramFixture.Tick(Main)
        ' With the path broken the row stays queued, in show mode here and in print mode after
        ' NoPrint is cleared.
        Assert.Equal(1, F.Queued())
        Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(c.GUID).AdobeAcrobatNoPrint = False
        ProgramFixture.Tick(Main)
        Assert.Equal(1, F.Queued())
    End Sub

    <Fact>
    Public Sub DmsAttachmentIsWrittenToTheDmsFolder()
        F.Sql("INSERT INTO FILES (Soubor) VALUES (@p0)", "příloha".GetBytes())
        Dim IDFile As Integer = CInt(F.Sql("SELECT MAX(ID) FROM FILES"))
        Dim c = F.NewConnection()
        c.DMSFolder = Path.Combine(F.Work, "dms")
        Directory.CreateDirectory(c.DMSFolder)
        Dim Main = F.Start(c)
        ' For -900, the row's name is the file name to write and the third value is the FILES row
        ' ID.
        F.Queue(-900, "priloha.txt", CStr(IDFile))

        ProgramFixture.Tick(Main)

        Assert.Equal("příloha", File.ReadAllText(Path.Combine(c.DMSFolder, "priloha.txt")))
        Assert.Equal(0, F.Queued())
    End Sub

    <Fact>
    Public Sub WithoutAutoCreateMappingsTheMappingDialogAsksAndAFailedRowStaysQueued()
        Dim ID As Integer = AddReport(Template, New Date(2024, 5, 1))
        Dim c = F.NewConnection()
        F.WriteConfig(c)
        Current.ServerSettings = Settings.UI.LoadServerSettings()
        ' Set on the loaded settings, without saving, before Launch.
        Current.ServerSettings.AutoCreateMappings = False
        Dim Main = ProgramFixture.Launch()
        Dim Caption As String = Nothing
        ProgramFixture.WhenShown(Of frmAddPrinterMapping)(Sub(w) Caption = w.AxCaption1.Caption)
        F.Queue(ID, "Faktura")

        ProgramFixture.Tick(Main)

        Assert.Equal("Ixleza Virtual Printer - Mapování nebylo nalezeno", Caption)
        Assert.Equal(1, F.Queued())
    End Sub
End Class

Friend Module TextBytes
    <Runtime.CompilerServices.Extension>
    Public Function GetBytes(ByVal Text As String) As Byte()
        ' Used for all template, file and raw PDF bytes in these tests, so Czech text goes in as
        ' UTF-8.
        Return System.Text.Encoding.UTF8.GetBytes(Text)
    End Function
End Module
