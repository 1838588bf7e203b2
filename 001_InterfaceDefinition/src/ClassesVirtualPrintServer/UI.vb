' Reads and writes per-report printer mappings as an XML document rooted at
' Ixleza.VirtualPrintServer, with one Mappings element that carries a MappingsDate attribute and
' holds one Mapping element per entry. The loaders take that XML from a file or from the Mappings
' column of NETCOM_VirtualServers. They turn each Mapping's attributes into a PrinterMapping, and
' on any failure they return an empty PrinterMappings dated NullDate. The savers build the same
' shape from a PrinterMappings and write it to a file and then to the table, or only to the table
' by row ID. Every database method closes the connection it is given, so the caller must open it
' again before each call. Attribute names on the writing side and the reading side must stay
' identical for a round trip to work.
Namespace ClassesVirtualPrintServer
    Public Class UI

        ''' <summary>
        ''' Serves as the "no date" marker, 1900-01-01 00:00:00, built again on each read so
        ''' comparisons against it work by value. Every failed or empty load returns a
        ''' PrinterMappings carrying it, and GetDatePrinterMappingFromDB returns it for any lookup
        ''' that yields nothing usable.
        ''' </summary>
        Public Shared ReadOnly Property NullDate As Date
            Get
                Return New Date(1900, 1, 1, 0, 0, 0)
            End Get
        End Property

        ''' <summary>
        ''' Parses the file at FilePath in the layout the savers write. Optional attributes fall
        ''' back to False, an empty string, 0, UseGlobalSettings or Simplex, while IDReport,
        ''' ReportName, LocalPrinter and GenerateTextOutput are required. Any exception is swallowed
        ''' and the whole result becomes an empty PrinterMappings dated NullDate, so one bad Mapping
        ''' discards all the others. Causes include a missing file, malformed XML, a missing root or
        ''' Mappings element, a missing required attribute, or text that CBool, CInt or CDate cannot
        ''' convert.
        ''' </summary>
        Public Shared Function LoadPrinterMappings(FilePath As String) As PrinterMappings
            Dim doc As New Xml.XmlDocument
            Try
                ' XmlDocument.Load throws for a missing file or malformed XML, and both cases end
                ' in the Catch below.
                doc.Load(FilePath)
                'Gestione della data mappatura
                Dim DataMap As DateTime = NullDate
                ' MappingsDate is text parsed by CDate under the current culture. It must be in a
                ' format that culture can read, which holds when the same culture wrote it through
                ' the savers; otherwise CDate throws and the whole load fails. Without the
                ' attribute the date stays NullDate.
                If (doc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").Attributes.GetNamedItem("MappingsDate") IsNot Nothing) Then DataMap = CDate(doc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").Attributes.GetNamedItem("MappingsDate").Value)
                Dim Pm As New PrinterMappings(DataMap)
                ' XmlNodeList is zero-based, hence the range 0 to Count - 1. With no Mapping
                ' elements the loop does not run and an empty collection carrying the file's date
                ' is returned. The node path is queried again for every attribute, so renaming an
                ' element means changing every expression below.
                For i As Integer = 0 To doc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Count - 1

                    Dim Locked As Boolean = False
                    ' CBool accepts the "True" and "False" text the savers write for Boolean
                    ' properties; text such as "yes" throws and empties the whole result.
                    If (doc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes.GetNamedItem("MappingLocked") IsNot Nothing) Then Locked = CBool(doc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes.GetNamedItem("MappingLocked").Value)
                    Dim UseExtApp As Boolean = False
                    If (doc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes.GetNamedItem("UseExternalApp") IsNot Nothing) Then UseExtApp = CBool(doc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes.GetNamedItem("UseExternalApp").Value)
                    Dim ExtAppCommand As String = ""
                    If (doc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes.GetNamedItem("ExternalAppCommand") IsNot Nothing) Then ExtAppCommand = doc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes.GetNamedItem("ExternalAppCommand").Value
                    Dim alf As Integer = 0
                    ' TextFileLF and TextFileLFHeader are read with CInt, so non-numeric text
                    ' throws and sends the load to the Catch, while an absent attribute leaves 0.
                    If (doc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes.GetNamedItem("TextFileLF") IsNot Nothing) Then alf = CInt(doc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes.GetNamedItem("TextFileLF").Value)
                    Dim alfh As Integer = 0
                    If (doc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes.GetNamedItem("TextFileLFHeader") IsNot Nothing) Then alfh = CInt(doc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes.GetNamedItem("TextFileLFHeader").Value)
                    Dim cutpaper As String = ""
                    If (doc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes.GetNamedItem("CutPaperESC") IsNot Nothing) Then cutpaper = doc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes.GetNamedItem("CutPaperESC").Value

                    Dim UseDirectPortTransfer As Boolean = False
                    If (doc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes.GetNamedItem("UseDirectPortTransfer") IsNot Nothing) Then UseDirectPortTransfer = CBool(doc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes.GetNamedItem("UseDirectPortTransfer").Value)
                    Dim DirectPortName As String = ""
                    If (doc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes.GetNamedItem("DirectPortName") IsNot Nothing) Then DirectPortName = doc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes.GetNamedItem("DirectPortName").Value
                    ' PrintCopyType and DuplexType are stored as the enum's numeric text. CInt
                    ' parses that text and the Integer is converted to the enum implicitly, so a
                    ' number with no named member is kept as it is rather than rejected.
                    Dim TipoStampa As Enums.PrintCopyTypes = Enums.PrintCopyTypes.UseGlobalSettings
                    If (doc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes.GetNamedItem("PrintCopyType") IsNot Nothing) Then TipoStampa = CInt(doc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes.GetNamedItem("PrintCopyType").Value)

                    Dim Dup As Enums.DuplexType = Enums.DuplexType.Simplex
                    If (doc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes.GetNamedItem("DuplexType") IsNot Nothing) Then Dup = CInt(doc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes.GetNamedItem("DuplexType").Value)

                    ' GetNamedItem returns Nothing for a missing required attribute, and reading
                    ' .Value then throws, which sends the whole load to the Catch. Arguments are
                    ' positional: Locked is passed after cutpaper even though it is read first, so
                    ' moving the local reads is harmless but reordering these arguments changes
                    ' which field gets which value.
                    Pm.Add(New PrinterMapping(CInt(doc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes.GetNamedItem("IDReport").Value),
                                              doc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes.GetNamedItem("ReportName").Value,
                                              doc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes.GetNamedItem("LocalPrinter").Value,
                                              CBool(doc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes.GetNamedItem("GenerateTextOutput").Value),
                                              UseExtApp,
                                              ExtAppCommand,
                                              alf,
                                              alfh,
                                              cutpaper,
                                              Locked, UseDirectPortTransfer, DirectPortName, TipoStampa, Dup))

                Next
                ' Reached only when every Mapping parsed; the collection carries the MappingsDate
                ' read above, or NullDate if the attribute was absent.
                Return Pm
            Catch ex As Exception
                ' The exception is discarded. Callers see a failure only as an empty collection
                ' dated NullDate, the same result a file with no entries and no MappingsDate would
                ' give.
                Return New PrinterMappings(NullDate)
            End Try

        End Function
        ''' <summary>
        ''' Parses the same XML as LoadPrinterMappings, taken from the Mappings column of the
        ''' NETCOM_VirtualServers row whose VirtualServer, trimmed on both sides, equals
        ''' VirtualServerName. Only the column is trimmed, so a name passed with leading or trailing
        ''' spaces finds no row. Conn must already be open, and Finally closes it whatever the
        ''' outcome, so a caller that reuses it must open it again.
        ''' </summary>
        Public Shared Function LoadPrinterMappingsFromDB(Conn As SqlClient.SqlConnection, VirtualServerName As String) As PrinterMappings
            Dim doc As New Xml.XmlDocument
            Dim Cmd As New SqlClient.SqlCommand
            Cmd.Connection = Conn
            Dim DR As SqlClient.SqlDataReader = Nothing
            Dim DatoXML As String = ""
            Try
                Cmd.CommandText = "SELECT Mappings FROM NETCOM_VirtualServers WITH (NOLOCK) WHERE LTRIM(RTRIM(VirtualServer))=@VirtualServer"
                ' A Nothing name is sent as an empty string, which matches only a row whose
                ' VirtualServer is blank after trimming. The value goes through a parameter, so
                ' quotes in the name need no escaping.
                Cmd.Parameters.AddWithValue("@VirtualServer", If(VirtualServerName, ""))
                ' Only the first row is read; if several rows trim to the same name, the server
                ' decides which one comes first.
                DR = Cmd.ExecuteReader
                If (DR.Read) Then
                    ' A NULL column arrives as DBNull, which cannot be converted to a String. The
                    ' resulting exception ends in the Catch and produces the empty result.
                    DatoXML = DR.Item("Mappings")
                Else
                    ' A Return inside Try still runs the Finally, so the reader and the connection
                    ' are closed on this path too.
                    Return New PrinterMappings(NullDate)
                End If
                ' LoadXml parses the stored text; malformed or empty text throws and yields the
                ' empty result.
                doc.LoadXml(DatoXML)
                'Gestione della data mappatura
                Dim DataMap As DateTime = NullDate
                ' From here to the Return, the parsing repeats LoadPrinterMappings step for step,
                ' and the ID-based overload repeats it again. A change to the XML layout therefore
                ' has to be made in all three loaders and in all three savers.
                If (doc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").Attributes.GetNamedItem("MappingsDate") IsNot Nothing) Then DataMap = CDate(doc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").Attributes.GetNamedItem("MappingsDate").Value)
                Dim Pm As New PrinterMappings(DataMap)
                For i As Integer = 0 To doc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Count - 1
                    Dim Locked As Boolean = False
                    If (doc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes.GetNamedItem("MappingLocked") IsNot Nothing) Then Locked = CBool(doc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes.GetNamedItem("MappingLocked").Value)
                    Dim UseExtApp As Boolean = False
                    If (doc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes.GetNamedItem("UseExternalApp") IsNot Nothing) Then UseExtApp = CBool(doc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes.GetNamedItem("UseExternalApp").Value)
                    Dim ExtAppCommand As String = ""
                    If (doc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes.GetNamedItem("ExternalAppCommand") IsNot Nothing) Then ExtAppCommand = doc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes.GetNamedItem("ExternalAppCommand").Value
                    Dim alf As Integer = 0
                    If (doc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes.GetNamedItem("TextFileLF") IsNot Nothing) Then alf = CInt(doc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes.GetNamedItem("TextFileLF").Value)
                    Dim alfh As Integer = 0
                    If (doc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes.GetNamedItem("TextFileLFHeader") IsNot Nothing) Then alfh = CInt(doc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes.GetNamedItem("TextFileLFHeader").Value)
                    Dim cutpaper As String = ""
                    If (doc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes.GetNamedItem("CutPaperESC") IsNot Nothing) Then cutpaper = doc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes.GetNamedItem("CutPaperESC").Value

                    Dim UseDirectPortTransfer As Boolean = False
                    If (doc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes.GetNamedItem("UseDirectPortTransfer") IsNot Nothing) Then UseDirectPortTransfer = CBool(doc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes.GetNamedItem("UseDirectPortTransfer").Value)
                    Dim DirectPortName As String = ""
                    If (doc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes.GetNamedItem("DirectPortName") IsNot Nothing) Then DirectPortName = doc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes.GetNamedItem("DirectPortName").Value

                    Dim TipoStampa As Enums.PrintCopyTypes = Enums.PrintCopyTypes.UseGlobalSettings
                    If (doc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes.GetNamedItem("PrintCopyType") IsNot Nothing) Then TipoStampa = CInt(doc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes.GetNamedItem("PrintCopyType").Value)

                    Dim Dup As Enums.DuplexType = Enums.DuplexType.Simplex
                    If (doc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes.GetNamedItem("DuplexType") IsNot Nothing) Then Dup = CInt(doc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes.GetNamedItem("DuplexType").Value)

                    Pm.Add(New PrinterMapping(CInt(doc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes.GetNamedItem("IDReport").Value),
                                              doc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes.GetNamedItem("ReportName").Value,
                                              doc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes.GetNamedItem("LocalPrinter").Value,
                                              CBool(doc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes.GetNamedItem("GenerateTextOutput").Value),
                                              UseExtApp,
                                              ExtAppCommand,
                                              alf, alfh,
                                              cutpaper,
                                              Locked, UseDirectPortTransfer, DirectPortName, TipoStampa, Dup))

                Next
                Return Pm
            Catch ex As Exception
                ' Database errors such as a closed connection, a missing table or a timeout are
                ' swallowed here as well and give the same empty, NullDate-dated result.
                Return New PrinterMappings(NullDate)
            Finally
                ' The reader stays Nothing when ExecuteReader threw, hence the check before
                ' closing it; it is closed before the connection.
                If (DR IsNot Nothing) Then DR.Close()
                If (Cmd.Transaction IsNot Nothing) Then Cmd.Transaction.Dispose()
                ' This closes the caller's connection itself, on success, on the no-row return and
                ' after errors alike.
                If Cmd.Connection IsNot Nothing Then Cmd.Connection.Close()
            End Try
        End Function


        ''' <summary>
        ''' Works like the name-based overload, but selects the row by its ID. The same rules apply:
        ''' Conn must be open, it is closed afterwards, and every failure gives an empty collection
        ''' dated NullDate.
        ''' </summary>
        Public Shared Function LoadPrinterMappingsFromDB(IDVirtual As Integer, Conn As SqlClient.SqlConnection, VirtualServerName As String) As PrinterMappings
            Dim doc As New Xml.XmlDocument
            Dim Cmd As New SqlClient.SqlCommand
            Cmd.Connection = Conn
            Dim DR As SqlClient.SqlDataReader = Nothing
            Dim DatoXML As String = ""
            Try
                ' IDVirtual is an Integer concatenated into the SQL text; for example, IDVirtual 7
                ' gives "... WHERE ID=7". No row with that ID leads to the NullDate result below.
                Cmd.CommandText = "SELECT Mappings FROM NETCOM_VirtualServers WITH (NOLOCK) WHERE ID=" & IDVirtual
                DR = Cmd.ExecuteReader
                If (DR.Read) Then
                    DatoXML = DR.Item("Mappings")
                Else
                    Return New PrinterMappings(NullDate)
                End If
                doc.LoadXml(DatoXML)
                'Gestione della data mappatura
                Dim DataMap As DateTime = NullDate
                If (doc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").Attributes.GetNamedItem("MappingsDate") IsNot Nothing) Then DataMap = CDate(doc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").Attributes.GetNamedItem("MappingsDate").Value)
                Dim Pm As New PrinterMappings(DataMap)
                For i As Integer = 0 To doc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Count - 1
                    Dim Locked As Boolean = False
                    If (doc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes.GetNamedItem("MappingLocked") IsNot Nothing) Then Locked = CBool(doc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes.GetNamedItem("MappingLocked").Value)
                    Dim UseExtApp As Boolean = False
                    If (doc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes.GetNamedItem("UseExternalApp") IsNot Nothing) Then UseExtApp = CBool(doc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes.GetNamedItem("UseExternalApp").Value)
                    Dim ExtAppCommand As String = ""
                    If (doc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes.GetNamedItem("ExternalAppCommand") IsNot Nothing) Then ExtAppCommand = doc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes.GetNamedItem("ExternalAppCommand").Value
                    Dim alf As Integer = 0
                    If (doc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes.GetNamedItem("TextFileLF") IsNot Nothing) Then alf = CInt(doc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes.GetNamedItem("TextFileLF").Value)
                    Dim alfh As Integer = 0
                    If (doc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes.GetNamedItem("TextFileLFHeader") IsNot Nothing) Then alfh = CInt(doc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes.GetNamedItem("TextFileLFHeader").Value)
                    Dim cutpaper As String = ""
                    If (doc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes.GetNamedItem("CutPaperESC") IsNot Nothing) Then cutpaper = doc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes.GetNamedItem("CutPaperESC").Value

                    Dim UseDirectPortTransfer As Boolean = False
                    If (doc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes.GetNamedItem("UseDirectPortTransfer") IsNot Nothing) Then UseDirectPortTransfer = CBool(doc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes.GetNamedItem("UseDirectPortTransfer").Value)
                    Dim DirectPortName As String = ""
                    If (doc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes.GetNamedItem("DirectPortName") IsNot Nothing) Then DirectPortName = doc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes.GetNamedItem("DirectPortName").Value

                    Dim TipoStampa As Enums.PrintCopyTypes = Enums.PrintCopyTypes.UseGlobalSettings
                    If (doc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes.GetNamedItem("PrintCopyType") IsNot Nothing) Then TipoStampa = CInt(doc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes.GetNamedItem("PrintCopyType").Value)

                    Dim Dup As Enums.DuplexType = Enums.DuplexType.Simplex
                    If (doc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes.GetNamedItem("DuplexType") IsNot Nothing) Then Dup = CInt(doc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes.GetNamedItem("DuplexType").Value)

                    Pm.Add(New PrinterMapping(CInt(doc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes.GetNamedItem("IDReport").Value),
                                              doc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes.GetNamedItem("ReportName").Value,
                                              doc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes.GetNamedItem("LocalPrinter").Value,
                                              CBool(doc.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Mappings").SelectNodes("Mapping").Item(i).Attributes.GetNamedItem("GenerateTextOutput").Value),
                                              UseExtApp,
                                              ExtAppCommand,
                                              alf, alfh,
                                              cutpaper,
                                              Locked, UseDirectPortTransfer, DirectPortName, TipoStampa, Dup))

                Next
                Return Pm
            Catch ex As Exception
                Return New PrinterMappings(NullDate)
            Finally
                If (DR IsNot Nothing) Then DR.Close()
                If (Cmd.Transaction IsNot Nothing) Then Cmd.Transaction.Dispose()
                If Cmd.Connection IsNot Nothing Then Cmd.Connection.Close()
            End Try
        End Function

        ''' <summary>
        ''' Builds the mapping XML from MappingsData, stamps it with the current time, writes it to
        ''' FilePath, and then stores the same document and time in the table row named
        ''' VirtualPrinterName. Nothing is caught here, so errors from Item, Save or the database
        ''' call reach the caller.
        ''' </summary>
        Public Shared Sub SavePrinterMappings(FilePath As String, MappingsData As PrinterMappings, VirtualPrinterName As String, Con As SqlClient.SqlConnection)
            Dim doc As New Xml.XmlDocument
            Dim attr As Xml.XmlAttribute

            ' Captured once so that the file attribute and the MappingsDate column get the same
            ' instant. The column receives the full Date, while the attribute receives its text
            ' form.
            Dim DataNow As DateTime = Now()
            Dim decl As Xml.XmlDeclaration
            ' The declaration carries version 1.0 only, with no encoding or standalone attribute.
            decl = doc.CreateXmlDeclaration("1.0", Nothing, Nothing)
            doc.AppendChild(decl)
            Dim root As Xml.XmlElement = doc.CreateElement("Ixleza.VirtualPrintServer")
            doc.AppendChild(root)

            Dim Mappings As Xml.XmlNode = doc.CreateElement("Mappings")

            attr = doc.CreateAttribute("MappingsDate")
            ' Assigning a Date to the String Value converts it with the current culture's
            ' patterns. The loaders parse it back with CDate, so writing and reading under
            ' different cultures can misread or reject the date. The text carries no fractions of
            ' a second.
            attr.Value = DataNow
            Mappings.Attributes.Append(attr)

            ' PrinterMappings is read with indexes 1 through Count. With Count 0 the loop is
            ' skipped, and a Mappings element holding only the date is written, which loads back
            ' as an empty collection.
            For i As Integer = 1 To MappingsData.Count
                ' A new element is created per entry. Attributes are written in a fixed order, but
                ' the loaders look them up by name, so the order has no effect on reading.
                Dim Mapping As Xml.XmlNode = doc.CreateElement("Mapping")

                attr = doc.CreateAttribute("IDReport")
                ' The Integer becomes its decimal text, which the loaders read back with CInt.
                attr.Value = MappingsData.Item(i).IDReport
                Mapping.Attributes.Append(attr)
                attr = doc.CreateAttribute("ReportName")
                attr.Value = MappingsData.Item(i).ReportName
                Mapping.Attributes.Append(attr)
                attr = doc.CreateAttribute("LocalPrinter")
                attr.Value = MappingsData.Item(i).LocalPrinter
                Mapping.Attributes.Append(attr)

                ' AppendChild on a node that is already under Mappings moves it to the end instead
                ' of adding a copy. Since it is already last, this call and the identical ones
                ' below leave exactly one Mapping per entry, in collection order.
                Mappings.AppendChild(Mapping)

                attr = doc.CreateAttribute("GenerateTextOutput")
                ' Booleans become "True" or "False", which CBool parses back.
                attr.Value = MappingsData.Item(i).GenerateTextOutput
                Mapping.Attributes.Append(attr)

                Mappings.AppendChild(Mapping)

                attr = doc.CreateAttribute("UseExternalApp")
                attr.Value = MappingsData.Item(i).UseExternalAppForPrint
                Mapping.Attributes.Append(attr)

                Mappings.AppendChild(Mapping)

                attr = doc.CreateAttribute("ExternalAppCommand")
                ' Strings are stored as they are. XmlDocument escapes quotes, ampersands and angle
                ' brackets in attribute values when saving, so the loaders get the same text back.
                attr.Value = MappingsData.Item(i).ExternalAppCommand
                Mapping.Attributes.Append(attr)

                Mappings.AppendChild(Mapping)

                attr = doc.CreateAttribute("TextFileLF")
                attr.Value = MappingsData.Item(i).TextFileLF
                Mapping.Attributes.Append(attr)

                Mappings.AppendChild(Mapping)

                attr = doc.CreateAttribute("TextFileLFHeader")
                attr.Value = MappingsData.Item(i).TextFileLFHeader
                Mapping.Attributes.Append(attr)

                Mappings.AppendChild(Mapping)

                attr = doc.CreateAttribute("CutPaperESC")
                ' The CutPaperSequence property is stored under the attribute name CutPaperESC,
                ' the name the loaders look up.
                attr.Value = MappingsData.Item(i).CutPaperSequence
                Mapping.Attributes.Append(attr)

                Mappings.AppendChild(Mapping)

                attr = doc.CreateAttribute("MappingLocked")
                ' MappingLocked and every attribute after it are optional on reading, so a
                ' document lacking them still loads, with defaults.
                attr.Value = MappingsData.Item(i).MappingLocked
                Mapping.Attributes.Append(attr)

                Mappings.AppendChild(Mapping)

                attr = doc.CreateAttribute("UseDirectPortTransfer")
                attr.Value = MappingsData.Item(i).UseDirectPortTransfer
                Mapping.Attributes.Append(attr)

                Mappings.AppendChild(Mapping)

                attr = doc.CreateAttribute("DirectPortName")
                attr.Value = MappingsData.Item(i).DirectPortName
                Mapping.Attributes.Append(attr)

                Mappings.AppendChild(Mapping)

                attr = doc.CreateAttribute("PrintCopyType")
                ' An enum value converts to its numeric text; for example, a member with value 2
                ' becomes "2". The loaders turn it back into the enum through CInt.
                attr.Value = MappingsData.Item(i).PrintCopyType
                Mapping.Attributes.Append(attr)

                Mappings.AppendChild(Mapping)

                attr = doc.CreateAttribute("DuplexType")
                attr.Value = MappingsData.Item(i).DuplexType
                Mapping.Attributes.Append(attr)

                Mappings.AppendChild(Mapping)

            Next
            ' Mappings is attached to the root only after all its children are built; from here on
            ' the document is complete.
            root.AppendChild(Mappings)
            ' The file is written before the database. If Save throws, the database is not
            ' touched. A database failure after a successful file write is passed to the caller,
            ' with file and row different.
            doc.Save(FilePath)
            'Salvataggio anche sul DataBase
            SavePrinterMappingsToDB(doc, DataNow, VirtualPrinterName, Con)
        End Sub

        ''' <summary>
        ''' Same as the previous overload, except that the date comes from MapDate instead of the
        ''' clock. The file and the row therefore carry the caller's date unchanged rather than the
        ''' time of saving. Exceptions are not caught.
        ''' </summary>
        Public Shared Sub SavePrinterMappings(MapDate As DateTime, FilePath As String, MappingsData As PrinterMappings, VirtualPrinterName As String, Con As SqlClient.SqlConnection)
            Dim doc As New Xml.XmlDocument
            Dim attr As Xml.XmlAttribute

            Dim decl As Xml.XmlDeclaration
            decl = doc.CreateXmlDeclaration("1.0", Nothing, Nothing)
            doc.AppendChild(decl)
            Dim root As Xml.XmlElement = doc.CreateElement("Ixleza.VirtualPrintServer")
            doc.AppendChild(root)

            Dim Mappings As Xml.XmlNode = doc.CreateElement("Mappings")

            attr = doc.CreateAttribute("MappingsDate")
            ' MapDate is written here as culture text but stored in the database as a Date. The
            ' column can therefore hold fractions of a second that the attribute does not.
            attr.Value = MapDate
            Mappings.Attributes.Append(attr)

            ' Same one-based walk over MappingsData as the first overload; the attribute set and
            ' names must match the loaders.
            For i As Integer = 1 To MappingsData.Count
                Dim Mapping As Xml.XmlNode = doc.CreateElement("Mapping")

                attr = doc.CreateAttribute("IDReport")
                attr.Value = MappingsData.Item(i).IDReport
                Mapping.Attributes.Append(attr)
                attr = doc.CreateAttribute("ReportName")
                attr.Value = MappingsData.Item(i).ReportName
                Mapping.Attributes.Append(attr)
                attr = doc.CreateAttribute("LocalPrinter")
                attr.Value = MappingsData.Item(i).LocalPrinter
                Mapping.Attributes.Append(attr)

                ' Repeated AppendChild calls move the already-attached node to the end, leaving
                ' one Mapping per entry.
                Mappings.AppendChild(Mapping)

                attr = doc.CreateAttribute("GenerateTextOutput")
                attr.Value = MappingsData.Item(i).GenerateTextOutput
                Mapping.Attributes.Append(attr)

                Mappings.AppendChild(Mapping)

                attr = doc.CreateAttribute("UseExternalApp")
                attr.Value = MappingsData.Item(i).UseExternalAppForPrint
                Mapping.Attributes.Append(attr)

                Mappings.AppendChild(Mapping)

                attr = doc.CreateAttribute("ExternalAppCommand")
                attr.Value = MappingsData.Item(i).ExternalAppCommand
                Mapping.Attributes.Append(attr)

                Mappings.AppendChild(Mapping)

                attr = doc.CreateAttribute("TextFileLF")
                attr.Value = MappingsData.Item(i).TextFileLF
                Mapping.Attributes.Append(attr)

                Mappings.AppendChild(Mapping)

                attr = doc.CreateAttribute("TextFileLFHeader")
                attr.Value = MappingsData.Item(i).TextFileLFHeader
                Mapping.Attributes.Append(attr)

                Mappings.AppendChild(Mapping)

                attr = doc.CreateAttribute("CutPaperESC")
                attr.Value = MappingsData.Item(i).CutPaperSequence
                Mapping.Attributes.Append(attr)

                Mappings.AppendChild(Mapping)

                attr = doc.CreateAttribute("MappingLocked")
                attr.Value = MappingsData.Item(i).MappingLocked
                Mapping.Attributes.Append(attr)

                Mappings.AppendChild(Mapping)

                attr = doc.CreateAttribute("UseDirectPortTransfer")
                attr.Value = MappingsData.Item(i).UseDirectPortTransfer
                Mapping.Attributes.Append(attr)

                Mappings.AppendChild(Mapping)

                attr = doc.CreateAttribute("DirectPortName")
                attr.Value = MappingsData.Item(i).DirectPortName
                Mapping.Attributes.Append(attr)

                Mappings.AppendChild(Mapping)

                attr = doc.CreateAttribute("PrintCopyType")
                attr.Value = MappingsData.Item(i).PrintCopyType
                Mapping.Attributes.Append(attr)

                Mappings.AppendChild(Mapping)

                attr = doc.CreateAttribute("DuplexType")
                attr.Value = MappingsData.Item(i).DuplexType
                Mapping.Attributes.Append(attr)

                Mappings.AppendChild(Mapping)

            Next
            root.AppendChild(Mappings)
            ' The file is written first, so if Save throws, the database call below is not reached
            ' and the row keeps its previous mappings.
            doc.Save(FilePath)
            'Salvataggio anche sul DataBase
            SavePrinterMappingsToDB(doc, MapDate, VirtualPrinterName, Con)
        End Sub

        ''' <summary>
        ''' Database-only variant: it builds the same XML, never touches a file, and updates the row
        ''' with ID IDRecord through SavePrinterMappingsToDBByIDRecord. Exceptions reach the caller,
        ''' and Con is closed by the called method.
        ''' </summary>
        Public Shared Sub SavePrinterMappings(MapDate As DateTime, MappingsData As PrinterMappings, IDRecord As Integer, Con As SqlClient.SqlConnection)
            ' XML dei mapping
            Dim doc As New Xml.XmlDocument
            Dim attr As Xml.XmlAttribute

            Dim decl As Xml.XmlDeclaration
            decl = doc.CreateXmlDeclaration("1.0", Nothing, Nothing)
            doc.AppendChild(decl)
            Dim root As Xml.XmlElement = doc.CreateElement("Ixleza.VirtualPrintServer")
            doc.AppendChild(root)

            Dim Mappings As Xml.XmlNode = doc.CreateElement("Mappings")

            'Aggiungi la data
            attr = doc.CreateAttribute("MappingsDate")
            ' The date text follows the same culture conversion as in the file-based overloads,
            ' while the column gets the Date value itself.
            attr.Value = MapDate
            Mappings.Attributes.Append(attr)
            'fine dell'aggiunta di data e ora

            For i As Integer = 1 To MappingsData.Count
                Dim Mapping As Xml.XmlNode = doc.CreateElement("Mapping")

                attr = doc.CreateAttribute("IDReport")
                attr.Value = MappingsData.Item(i).IDReport
                Mapping.Attributes.Append(attr)
                attr = doc.CreateAttribute("ReportName")
                attr.Value = MappingsData.Item(i).ReportName
                Mapping.Attributes.Append(attr)
                attr = doc.CreateAttribute("LocalPrinter")
                attr.Value = MappingsData.Item(i).LocalPrinter
                Mapping.Attributes.Append(attr)

                ' As in the other savers, re-appending the same node only moves it, so each entry
                ' appears once.
                Mappings.AppendChild(Mapping)

                attr = doc.CreateAttribute("GenerateTextOutput")
                attr.Value = MappingsData.Item(i).GenerateTextOutput
                Mapping.Attributes.Append(attr)

                Mappings.AppendChild(Mapping)

                attr = doc.CreateAttribute("UseExternalApp")
                attr.Value = MappingsData.Item(i).UseExternalAppForPrint
                Mapping.Attributes.Append(attr)

                Mappings.AppendChild(Mapping)

                attr = doc.CreateAttribute("ExternalAppCommand")
                attr.Value = MappingsData.Item(i).ExternalAppCommand
                Mapping.Attributes.Append(attr)

                Mappings.AppendChild(Mapping)

                attr = doc.CreateAttribute("TextFileLF")
                attr.Value = MappingsData.Item(i).TextFileLF
                Mapping.Attributes.Append(attr)

                Mappings.AppendChild(Mapping)

                attr = doc.CreateAttribute("TextFileLFHeader")
                attr.Value = MappingsData.Item(i).TextFileLFHeader
                Mapping.Attributes.Append(attr)

                Mappings.AppendChild(Mapping)

                attr = doc.CreateAttribute("CutPaperESC")
                attr.Value = MappingsData.Item(i).CutPaperSequence
                Mapping.Attributes.Append(attr)

                Mappings.AppendChild(Mapping)

                attr = doc.CreateAttribute("MappingLocked")
                attr.Value = MappingsData.Item(i).MappingLocked
                Mapping.Attributes.Append(attr)

                Mappings.AppendChild(Mapping)

                attr = doc.CreateAttribute("UseDirectPortTransfer")
                attr.Value = MappingsData.Item(i).UseDirectPortTransfer
                Mapping.Attributes.Append(attr)

                Mappings.AppendChild(Mapping)

                attr = doc.CreateAttribute("DirectPortName")
                attr.Value = MappingsData.Item(i).DirectPortName
                Mapping.Attributes.Append(attr)

                Mappings.AppendChild(Mapping)

                attr = doc.CreateAttribute("PrintCopyType")
                attr.Value = MappingsData.Item(i).PrintCopyType
                Mapping.Attributes.Append(attr)

                Mappings.AppendChild(Mapping)

                attr = doc.CreateAttribute("DuplexType")
                attr.Value = MappingsData.Item(i).DuplexType
                Mapping.Attributes.Append(attr)

                Mappings.AppendChild(Mapping)
            Next
            ' The XML is only built in memory here; nothing is saved to disk before the database
            ' update.
            root.AppendChild(Mappings)

            'Salvataggio anche sul DataBase
            SavePrinterMappingsToDBByIDRecord(doc, MapDate, IDRecord, Con)
        End Sub

        ''' <summary>
        ''' Updates Mappings and MappingsDate together on every row whose trimmed name equals
        ''' VirtualServerName. Exceptions are passed to the caller; with Con Nothing no row is
        ''' written and no error is raised. Zero matched rows is not reported. The connection is
        ''' closed afterwards.
        ''' </summary>
        Public Shared Sub SavePrinterMappingsToDB(data As Xml.XmlDocument, MappingsDate As DateTime, VirtualServerName As String, Con As SqlClient.SqlConnection)
            Dim Cmd As New SqlClient.SqlCommand
            Cmd.Connection = Con

            Try
                ' Impostazione.

                Cmd.CommandText = "UPDATE NETCOM_VirtualServers SET Mappings=@Data , MappingsDate=@Datum WHERE LTRIM(RTRIM(VirtualServer))=@VirtualServer"
                ' The document's InnerXml is its whole markup, including the declaration, which
                ' LoadXml in the loaders accepts back.
                Cmd.Parameters.AddWithValue("@Data", data.InnerXml)
                ' The column gets the full Date value, including fractions of a second;
                ' GetDatePrinterMappingFromDB truncates them when reading.
                Cmd.Parameters.AddWithValue("@Datum", MappingsDate)
                ' Nothing becomes an empty string as in the loaders, so the WHERE clause follows
                ' the same matching rule: trimmed column, untrimmed parameter.
                Cmd.Parameters.AddWithValue("@VirtualServer", If(VirtualServerName, ""))

                ' The count of affected rows is discarded. When several rows match the trimmed
                ' name, all of them are updated.
                Cmd.ExecuteNonQuery()
            Catch ex As Exception
                If Con IsNot Nothing Then Throw
            Finally
                If Cmd.Transaction IsNot Nothing Then Cmd.Transaction.Dispose()
                If Cmd.Connection IsNot Nothing Then Cmd.Connection.Close()
            End Try
        End Sub
        ''' <summary>
        ''' Same update keyed by the row ID. Exceptions are passed to the caller, and the
        ''' connection is closed in the same way.
        ''' </summary>
        Public Shared Sub SavePrinterMappingsToDBByIDRecord(data As Xml.XmlDocument, MappingsDate As DateTime, ID As Integer, Con As SqlClient.SqlConnection)
            Dim Cmd As New SqlClient.SqlCommand
            Cmd.Connection = Con

            Try
                ' Impostazione.

                Cmd.CommandText = "UPDATE NETCOM_VirtualServers SET Mappings=@Data , MappingsDate=@Datum WHERE ID=" & ID
                ' Only the Integer ID is concatenated into the SQL; the XML and the date go
                ' through parameters, so quotes inside the XML need no escaping.
                Cmd.Parameters.AddWithValue("@Data", data.InnerXml)
                Cmd.Parameters.AddWithValue("@Datum", MappingsDate)

                ' A missing ID updates zero rows and raises no error.
                Cmd.ExecuteNonQuery()
            Catch ex As Exception
                Throw
            Finally
                If Cmd.Transaction IsNot Nothing Then Cmd.Transaction.Dispose()
                If Cmd.Connection IsNot Nothing Then Cmd.Connection.Close()
            End Try
        End Sub
        ''' <summary>
        ''' Returns the MappingsDate column for the row whose trimmed VirtualServer equals
        ''' VirtualServerName, truncated to whole seconds, or NullDate when nothing usable is found.
        ''' Every exception is swallowed, and Con must already be open; it is closed before
        ''' returning.
        ''' </summary>
        Public Shared Function GetDatePrinterMappingFromDB(VirtualServerName As String, Con As SqlClient.SqlConnection) As DateTime
            Dim Cmd As New SqlClient.SqlCommand
            Cmd.Connection = Con
            Try
                Cmd.CommandText = "SELECT MappingsDate FROM NETCOM_VirtualServers WITH (NOLOCK) WHERE LTRIM(RTRIM(VirtualServer))=@VirtualServer"
                ' Nothing is sent as an empty string, matching the rule used by the loader and the
                ' saver keyed by name.
                Cmd.Parameters.AddWithValue("@VirtualServer", If(VirtualServerName, ""))
                Dim Data As Date = Date.MinValue
                Try
                    ' When no row matches, ExecuteScalar returns Nothing and the result is
                    ' NullDate. A NULL column or an unconvertible value reaches the Catch and
                    ' also gives NullDate.
                    Dim Res As Object = Cmd.ExecuteScalar()
                    If Res Is Nothing Then Return NullDate
                    Data = CDate(Res)
                    ' Rebuilding the date from its parts drops fractions of a second and sets Kind
                    ' to Unspecified; for example, 14:05:09.873 becomes 14:05:09. The result then
                    ' carries whole seconds only, like the MappingsDate text written into the XML.
                    Return New Date(Data.Year, Data.Month, Data.Day, Data.Hour, Data.Minute, Data.Second)
                Catch ex As Exception
                    Return NullDate

                End Try
            Catch ex As Exception
                ' Reached only for failures outside the inner Try, such as setting up the command,
                ' so the method still returns NullDate instead of throwing.
                Return NullDate
            Finally
                If Cmd.Transaction IsNot Nothing Then Cmd.Transaction.Dispose()
                ' Closes the caller's connection on every return path, including the early
                ' NullDate returns inside the inner Try.
                If Cmd.Connection IsNot Nothing Then Cmd.Connection.Close()
            End Try

        End Function
    End Class
End Namespace
