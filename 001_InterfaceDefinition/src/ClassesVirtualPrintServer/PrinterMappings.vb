Namespace ClassesVirtualPrintServer

    ''' <summary>
    ''' The printer mappings of one connection, keyed by "K_" plus the report ID, with the date they
    ''' were saved. Item is by position from 1 to Count, as in a Collection.
    ''' </summary>
    Public Class PrinterMappings
        ''' <summary>
        ''' Mappings are stored under the key "K_" plus the report ID, so report 345 sits under
        ''' "K_345". Add, Contains, ItembyIDReport and Delete each build the key the same way, so a
        ''' change to the prefix must be made in all four.
        ''' </summary>
        Private iCol As New Collection
        ''' <summary>
        ''' Set only by the constructor; no member changes it afterwards.
        ''' </summary>
        Private iMappingsDate As Date

        Public Sub New(MappingsDate As Date)
            iMappingsDate = MappingsDate
        End Sub

        Public ReadOnly Property MappingsDate As Date
            Get
                Return iMappingsDate
            End Get
        End Property

        ''' <summary>
        ''' Mapping must not be Nothing, since its IDReport is read to build the key. A new mapping
        ''' is appended, so after the call it sits at position Count.
        ''' </summary>
        Public Sub Add(Mapping As PrinterMapping)
            ' A second mapping for a report already present is dropped. Call Delete before Add to
            ' replace one.
            If Not iCol.Contains("K_" & Mapping.IDReport) Then
                iCol.Add(Mapping, "K_" & Mapping.IDReport)
            End If
        End Sub

        Public Function Contains(ID_Report As Integer) As Boolean
            Return iCol.Contains("K_" & ID_Report)
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return iCol.Count
            End Get
        End Property

        ''' <summary>
        ''' Index is the position from 1 to Count, not the report ID, and a value outside that range
        ''' makes the Collection throw. Deleting a mapping moves every later mapping down one
        ''' position, so positions are not stable across Delete.
        ''' </summary>
        Default Public ReadOnly Property Item(Index As Integer) As PrinterMapping
            Get
                Return CType(iCol.Item(Index), PrinterMapping)
            End Get
        End Property

        ''' <summary>
        ''' Throws when the ID is absent, so call Contains first.
        ''' </summary>
        Public ReadOnly Property ItembyIDReport(ID_Report As Integer) As PrinterMapping
            Get
                ' The cast cannot fail for a stored item, because iCol is private and Add accepts
                ' only a PrinterMapping.
                Return CType(iCol.Item("K_" & ID_Report), PrinterMapping)
            End Get
        End Property

        ''' <summary>
        ''' Deleting a report that is not present does nothing and throws nothing.
        ''' </summary>
        Public Sub Delete(ID_Report As Integer)
            If iCol.Contains("K_" & ID_Report) Then
                iCol.Remove("K_" & ID_Report)
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Which local printer prints a report, and how. Only LocalPrinter can change after
    ''' construction.
    ''' </summary>
    Public Class PrinterMapping
        Private iIDReport As Integer
        Private iReportName As String
        Private iLocalPrinter As String
        Private iGenerateTextOutput As Boolean
        Private iUseExternalAppForPrint As Boolean
        Private iExternalAppCommand As String
        Private iTextFileLF As Integer
        Private iTextFileLFHeader As Integer
        Private iCutPaperSequence As String
        ''' <summary>
        ''' The lock flag is only stored and returned here; nothing in this class acts on it.
        ''' </summary>
        Private iMappingLocked As Boolean
        Private iUseDirectPortTransfer As Boolean
        Private iDirectPortName As String
        ''' <summary>
        ''' Several PrintCopyTypes names share one number. For example, UseGlobalSettings,
        ''' GlobalSetting, Nastavení and Default are all 0, so ToString of a stored value may give
        ''' any of those names. Compare values, not names.
        ''' </summary>
        Private iPrintCopyType As Enums.PrintCopyTypes
        Private iDuplexType As Enums.DuplexType

        ''' <summary>
        ''' Each argument is stored as given, with no check. Many parameters share a type, such as
        ''' _TextFileLF and _TextFileLFHeader or the four Booleans, so swapping two of them still
        ''' compiles. _UseExternalApp feeds UseExternalAppForPrint and _CutPaperESC feeds
        ''' CutPaperSequence.
        ''' </summary>
        Public Sub New(_IDReport As Integer, _ReportName As String, _LocalPrinter As String, _GenerateTextOutput As Boolean, _UseExternalApp As Boolean, _ExternalAppCommand As String, _TextFileLF As Integer, _TextFileLFHeader As Integer, _CutPaperESC As String, _MappingLocked As Boolean, _UseDirectPortTransfer As Boolean, _DirectPortName As String, _PrintCopyType As Enums.PrintCopyTypes, _DuplexType As Enums.DuplexType)
            iIDReport = _IDReport
            iReportName = _ReportName
            iLocalPrinter = _LocalPrinter
            iGenerateTextOutput = _GenerateTextOutput
            iUseExternalAppForPrint = _UseExternalApp
            iExternalAppCommand = _ExternalAppCommand
            iTextFileLF = _TextFileLF
            iTextFileLFHeader = _TextFileLFHeader
            iCutPaperSequence = _CutPaperESC
            iMappingLocked = _MappingLocked
            iUseDirectPortTransfer = _UseDirectPortTransfer
            iDirectPortName = _DirectPortName
            iPrintCopyType = _PrintCopyType
            iDuplexType = _DuplexType
        End Sub

        Public ReadOnly Property IDReport As Integer
            Get
                Return iIDReport
            End Get
        End Property

        Public ReadOnly Property ReportName As String
            Get
                Return iReportName
            End Get
        End Property

        ''' <summary>
        ''' PrinterMapping is a class, so the Collection holds a reference. Setting LocalPrinter on
        ''' an object got from Item or ItembyIDReport changes the mapping stored in PrinterMappings.
        ''' </summary>
        Public Property LocalPrinter As String
            Get
                Return iLocalPrinter
            End Get
            Set(value As String)
                iLocalPrinter = value
            End Set
        End Property

        Public ReadOnly Property GenerateTextOutput As Boolean
            Get
                Return iGenerateTextOutput
            End Get
        End Property

        Public ReadOnly Property UseExternalAppForPrint As Boolean
            Get
                Return iUseExternalAppForPrint
            End Get
        End Property

        Public ReadOnly Property ExternalAppCommand As String
            Get
                Return iExternalAppCommand
            End Get
        End Property

        Public ReadOnly Property TextFileLF As Integer
            Get
                Return iTextFileLF
            End Get
        End Property

        Public ReadOnly Property TextFileLFHeader As Integer
            Get
                Return iTextFileLFHeader
            End Get
        End Property

        Public ReadOnly Property CutPaperSequence As String
            Get
                Return iCutPaperSequence
            End Get
        End Property

        Public ReadOnly Property MappingLocked As Boolean
            Get
                Return iMappingLocked
            End Get
        End Property

        Public ReadOnly Property UseDirectPortTransfer As Boolean
            Get
                Return iUseDirectPortTransfer
            End Get
        End Property

        Public ReadOnly Property DirectPortName As String
            Get
                Return iDirectPortName
            End Get
        End Property

        Public ReadOnly Property PrintCopyType As Enums.PrintCopyTypes
            Get
                Return iPrintCopyType
            End Get
        End Property

        ''' <summary>
        ''' Value 0 is single-sided under any of its three names, while 1 and 2 are horizontal and
        ''' vertical duplex.
        ''' </summary>
        Public ReadOnly Property DuplexType As Enums.DuplexType
            Get
                Return iDuplexType
            End Get
        End Property
    End Class

End Namespace
