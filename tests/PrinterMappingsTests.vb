Imports InterfaceDefinition.ClassesVirtualPrintServer
Imports Xunit

' The class sits in the root namespace Tests (RootNamespace of Tests.vbproj).
''' <summary>
''' L1: a mapping list saved to mappings.cfg by UI.SavePrinterMappings reads back unchanged through
''' UI.LoadPrinterMappings; a missing file reads back as an empty list dated UI.NullDate.
''' </summary>
Public Class PrinterMappingsTests

    ''' <summary>
    ''' Builds two mappings whose every boolean flips between them, so each flag is checked as both
    ''' True and False after the round trip.
    ''' </summary>
    Private Shared Function TwoMappings(MapDate As Date) As PrinterMappings
        Dim pm As New PrinterMappings(MapDate)
        ' The command holds quotes, an ampersand and angle brackets, and the next name holds
        ' non-ASCII letters, so saving must keep such characters intact.
        pm.Add(New PrinterMapping(12, "Faktura A4", "PDF", True, True, "lp -d PDF ""%FILE%"" & echo <ok>", 3, 2, "i",
                                  True, False, "NONE", Enums.PrintCopyTypes.PrintCopyAsSeparateJobs, Enums.DuplexType.DoublesidedHorizontal))
        ' A negative IDReport, zero counts and empty strings cover values at the edges of each
        ' field.
        pm.Add(New PrinterMapping(-889, "Dodací list ěščřžýáíé", "Ixleza Preview (Text)", False, False, "", 0, 5, "",
                                  False, True, "COM3", Enums.PrintCopyTypes.PrintCopyViaPrinterDriver, Enums.DuplexType.DoublesidedVertical))
        Return pm
    End Function

    ''' <summary>
    ''' Compares all fourteen fields one by one, so a failure names the field that did not survive.
    ''' </summary>
    Private Shared Sub AssertSame(expected As PrinterMapping, actual As PrinterMapping)
        Assert.Equal(expected.IDReport, actual.IDReport)
        Assert.Equal(expected.ReportName, actual.ReportName)
        Assert.Equal(expected.LocalPrinter, actual.LocalPrinter)
        Assert.Equal(expected.GenerateTextOutput, actual.GenerateTextOutput)
        Assert.Equal(expected.UseExternalAppForPrint, actual.UseExternalAppForPrint)
        Assert.Equal(expected.ExternalAppCommand, actual.ExternalAppCommand)
        Assert.Equal(expected.TextFileLF, actual.TextFileLF)
        Assert.Equal(expected.TextFileLFHeader, actual.TextFileLFHeader)
        Assert.Equal(expected.CutPaperSequence, actual.CutPaperSequence)
        Assert.Equal(expected.MappingLocked, actual.MappingLocked)
        Assert.Equal(expected.UseDirectPortTransfer, actual.UseDirectPortTransfer)
        Assert.Equal(expected.DirectPortName, actual.DirectPortName)
        Assert.Equal(expected.PrintCopyType, actual.PrintCopyType)
        Assert.Equal(expected.DuplexType, actual.DuplexType)
    End Sub

    <Fact>
    Public Sub SavedMappingsLoadBackWithEveryField()
        ' A fresh name per run keeps runs from sharing a file, and Finally removes it even when an
        ' assertion fails.
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "mappings_" & Guid.NewGuid().ToString("N") & ".cfg")
        Try
            ' Whole seconds and no fraction, so the exact date comparison below does not hinge on
            ' sub-second precision in the file.
            Dim mapDate As New Date(2023, 5, 17, 14, 5, 9)
            Dim saved As PrinterMappings = TwoMappings(mapDate)

            ' No database here: the connection is Nothing, and the database half fails
            ' silently after the file is written.
            UI.SavePrinterMappings(mapDate, file, saved, "PC-TEST", Nothing)
            Dim loaded As PrinterMappings = UI.LoadPrinterMappings(file)

            Assert.Equal(mapDate, loaded.MappingsDate)
            Assert.Equal(2, loaded.Count)
            ' Comparing by position checks that loading keeps the saved order as well as the
            ' content.
            AssertSame(saved.Item(1), loaded.Item(1))
            AssertSame(saved.Item(2), loaded.Item(2))
            ' Lookup by IDReport must also find a negative ID.
            AssertSame(saved.ItembyIDReport(-889), loaded.ItembyIDReport(-889))
            Assert.True(loaded.Contains(12))
            ' Contains takes an IDReport: 12 was saved and 13 never was.
            Assert.False(loaded.Contains(13))
        Finally
            If IO.File.Exists(file) Then IO.File.Delete(file)
        End Try
    End Sub

    <Fact>
    Public Sub SaveWithoutDateStampsTheCurrentSecond()
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "mappings_" & Guid.NewGuid().ToString("N") & ".cfg")
        Try
            ' One second is taken off before the save and added after it, so a stamp cut or
            ' rounded to whole seconds still falls in range.
            Dim before As Date = Now.AddSeconds(-1)
            ' The list is dated NullDate and this overload takes no date, so the date read back
            ' must come from the save itself.
            UI.SavePrinterMappings(file, TwoMappings(UI.NullDate), "PC-TEST", Nothing)
            Dim loaded As PrinterMappings = UI.LoadPrinterMappings(file)

            Assert.InRange(loaded.MappingsDate, before, Now.AddSeconds(1))
            Assert.Equal(2, loaded.Count)
            ' The check expects these Czech-named members to hold the values that TwoMappings set.
            Assert.Equal(Enums.PrintCopyTypes.Separátně, loaded.ItembyIDReport(12).PrintCopyType)
            Assert.Equal(Enums.DuplexType.Vertikální, loaded.ItembyIDReport(-889).DuplexType)
        Finally
            If IO.File.Exists(file) Then IO.File.Delete(file)
        End Try
    End Sub

    <Fact>
    Public Sub MissingFileLoadsAsEmptyListDatedNullDate()
        ' The random name is never written, so no file exists at this path.
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "missing_" & Guid.NewGuid().ToString("N") & ".cfg")
        Dim loaded As PrinterMappings = UI.LoadPrinterMappings(file)

        Assert.NotNull(loaded)
        Assert.Equal(0, loaded.Count)
        Assert.Equal(UI.NullDate, loaded.MappingsDate)
    End Sub

End Class
