Imports System.IO
Imports InterfaceDefinition.ClassesVirtualPrintServer
Imports Xunit

''' <summary>
''' L1, its database half: the mappings XML in the NETCOM_VirtualServers row, by name and by ID,
''' against the SQL Server stand-in.
''' </summary>
<Collection("Program")>
Public Class L01_MappingsDatabaseTests
    ''' <summary>
    ''' Fixture that xUnit hands to every class in the "Program" collection; it supplies the Sql
    ''' helper, the Work folder and the Open connections used below.
    ''' </summary>
    Private ReadOnly F As ProgramFixture

    Sub New(ByVal Fixture As ProgramFixture)
        F = Fixture
    End Sub

    <Fact>
    Public Sub MappingsAreSavedToAndLoadedFromTheServerRow()
        ' The table is emptied first, so the empty result and the NullDate check for PC2 do not
        ' depend on rows that other tests left behind.
        F.Sql("DELETE FROM NETCOM_VirtualServers")
        F.Sql("INSERT INTO NETCOM_VirtualServers (VirtualServer, Active) VALUES ('PC1', 1)")
        F.Sql("INSERT INTO NETCOM_VirtualServers (VirtualServer, Active) VALUES ('PC2', 1)")
        ' The INSERT does not supply the ID, so it is read back here; the ID overloads further
        ' down need it.
        Dim IDPC2 As Integer = CInt(F.Sql("SELECT ID FROM NETCOM_VirtualServers WHERE VirtualServer='PC2'"))
        Dim Stamp As New Date(2024, 3, 4, 5, 6, 7)
        Dim m As New PrinterMappings(Stamp)
        ' Separátně and Vertikální are read back as PrintCopyAsSeparateJobs and
        ' DoublesidedVertical, and the asserts compare them as equal, so each pair shares one
        ' value.
        m.Add(New PrinterMapping(5, "Faktura", "PDF", True, True, "cat ""%FILE%""", 1, 2, "i", True, False, "", Enums.PrintCopyTypes.Separátně, Enums.DuplexType.Vertikální))
        UI.SavePrinterMappings(Stamp, Path.Combine(F.Work, "pc1.cfg"), m, "PC1", F.Open())

        Dim Back = UI.LoadPrinterMappingsFromDB(F.Open(), "PC1")
        Assert.Equal(Stamp, Back.MappingsDate)
        Assert.Equal(Stamp, UI.GetDatePrinterMappingFromDB("PC1", F.Open()))
        With Back.ItembyIDReport(5)
            Assert.Equal({"Faktura", "PDF", "cat ""%FILE%""", "i"}, {.ReportName, .LocalPrinter, .ExternalAppCommand, .CutPaperSequence})
            Assert.Equal({1, 2}, {.TextFileLF, .TextFileLFHeader})
            Assert.True(.GenerateTextOutput And .UseExternalAppForPrint And .MappingLocked)
            Assert.Equal(Enums.PrintCopyTypes.PrintCopyAsSeparateJobs, .PrintCopyType)
            Assert.Equal(Enums.DuplexType.DoublesidedVertical, .DuplexType)
        End With
        ' PC2 has a row but no saved mappings, so loading gives an empty list and its date is
        ' NullDate.
        Assert.Equal(0, UI.LoadPrinterMappingsFromDB(F.Open(), "PC2").Count)
        Assert.Equal(UI.NullDate, UI.GetDatePrinterMappingFromDB("PC2", F.Open()))

        ' The overloads that take the row ID write and read the same row as the name-based ones,
        ' as the lookup by name on the next line shows.
        UI.SavePrinterMappings(Stamp.AddDays(1), m, IDPC2, F.Open())
        Assert.Equal(Stamp.AddDays(1), UI.LoadPrinterMappingsFromDB(IDPC2, F.Open(), "PC2").MappingsDate)
        Assert.Equal("PDF", UI.LoadPrinterMappingsFromDB(F.Open(), "PC2").ItembyIDReport(5).LocalPrinter)

        ' A database update that fails is passed to the caller.
        Dim Dropped As SqlClient.SqlConnection = F.Open()
        ' A closed connection makes the save throw InvalidOperationException.
        Dropped.Close()
        Assert.Throws(Of InvalidOperationException)(Sub() UI.SavePrinterMappings(Path.Combine(F.Work, "pc1.cfg"), m, "PC1", Dropped))
    End Sub
End Class
