' Fetches Crystal Reports definitions from a SQL Server database, caches them as .rpt files under
' a per-connection folder, and prints or previews them for one IxlezaConnection. Every print or
' preview path starts with GetReport, which downloads the cached file again when its definition is
' missing or its stored timestamp is older than the database one. Each path then applies database
' logon to every table, builds the record selection formula from stored query text with XQRY
' placeholders, and prepares each subreport the same way. Graphic output goes to a Windows printer
' through Crystal. Text output is exported, reshaped with line padding and an optional cut
' sequence, written to output.txt and sent to a raw printer, an external command or a serial port.
' The shared state is Current.ServerSettings: the data folder path and, per connection GUID, the
' report definitions and printer mappings.
Imports IXLEZA._7.VirtualPrinterMulti.Core.Enums
Imports IXLEZA._7.VirtualPrinterMulti.Core.Settings

Namespace Core
    ''' <summary>
    ''' Holds only shared members; the cache bookkeeping it reads and updates lives in
    ''' Current.ServerSettings, keyed by the connection's GUID.
    ''' </summary>
    Public Class Print

#Region "REPORT MANAGEMENT"
        ''' <summary>
        ''' Downloads the Report column of the PRINT_Report row with this ID into
        ''' DataFolderPath\GUID\ID.rpt, overwriting any existing file, and records the row's Datum
        ''' as the cached timestamp. A null Datum is stored as 1900-01-01 01:01:01 through isnull.
        ''' When no row matches, nothing is written and the cached definitions stay as they were.
        ''' The per-GUID folder must already exist, because FileMode.Create does not create
        ''' directories.
        ''' </summary>
        Public Shared Sub GetReportFromDB(ByVal ID_Report As Integer, ByVal Ixleza As IxlezaConnection)
            Dim Com As New SqlClient.SqlCommand
            Com.Connection = Database.Connection(Ixleza)

            Dim rdr As SqlClient.SqlDataReader = Nothing

            Try
                'Kontrola existence reportu tohoto oddeleni a znovunacteni, pokud nebyl nalezen...
                Com.CommandText = "SELECT Report,isnull(Datum,'01.01.1900 01:01:01') as Datum  from PRINT_Report with (nolock) where ID=" & ID_Report
                ' Sixty seconds, because the query returns the whole report binary.
                Com.CommandTimeout = 60

                rdr = Com.ExecuteReader
                If rdr.Read = True Then
                    Dim FilePath As String = Current.ServerSettings.DataFolderPath & "\" & Ixleza.GUID & "\" & ID_Report & ".rpt"

                    'Ulozeni do aktualniho adresare
                    Dim buffer() As Byte = rdr("Report")
                    Dim Datum As Date = rdr("Datum")
                    Dim stream As New IO.FileStream(FilePath, IO.FileMode.Create)
                    stream.Write(buffer, 0, buffer.Length)
                    stream.Close()
                    buffer = Nothing
                    stream = Nothing

                    ' Removing first and then adding replaces the entry for this ID. The file is
                    ' already on disk at this point, so a failed write leaves the old timestamp in
                    ' place and the next GetReport call tries the download again.
                    Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(Ixleza.GUID).ReportDefinitions.Delete(ID_Report)
                    Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(Ixleza.GUID).ReportDefinitions.Add(New ReportDefinition(ID_Report, Datum))
                    ' Persists the updated definitions for this connection so the cache state
                    ' survives a restart.
                    UI.SaveReportDefinitions(Ixleza.GUID)
                End If
                rdr.Close()
                rdr.Dispose()
                rdr = Nothing
            Catch ex As Exception
                Throw ex
            Finally
                ' Runs in every case, including after an exception from the read or the file
                ' write.
                Database.Close(rdr, Com)
            End Try
        End Sub

        ''' <summary>
        ''' Returns a loaded ReportDocument after making sure the cached .rpt is current. The file
        ''' is downloaded when the connection has no definition for the ID, when the file is
        ''' missing, or when the definition's TimeStamp is earlier than GetReportChangeDate. For
        ''' example, a cached TimeStamp of 10:00 and a database Datum of 10:05 trigger a download,
        ''' while equal values do not. The caller owns the returned document and must dispose it, as
        ''' the Using blocks in Print and the preview methods do.
        ''' </summary>
        Public Shared Function GetReport(ByVal ID_Report As Integer, ByVal Ixleza As IxlezaConnection) As CrystalDecisions.CrystalReports.Engine.ReportDocument
            Dim rdoc As CrystalDecisions.CrystalReports.Engine.ReportDocument = Nothing

            Try
                'Kontrola definice, pokud neexistuje, je natazen z DB
                If Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(Ixleza.GUID).ReportDefinitions.Contains(ID_Report) = False Then
                    ' With no cached definition the report is downloaded whether or not a file
                    ' already exists.
                    GetReportFromDB(ID_Report, Ixleza)
                Else

                    Dim FilePath As String = Current.ServerSettings.DataFolderPath & "\" & Ixleza.GUID & "\" & ID_Report & ".rpt"
                    'Pokud RPT neexistuje, musi byt z DB natahanut
                    If IO.File.Exists(FilePath) = False Then
                        GetReportFromDB(ID_Report, Ixleza)
                    Else
                        'Ověření datumu reportu
                        If Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(Ixleza.GUID).ReportDefinitions.ItembyIDReport(ID_Report).TimeStamp < GetReportChangeDate(ID_Report, Ixleza) Then GetReportFromDB(ID_Report, Ixleza)
                    End If

                End If

                Dim Report = New CrystalDecisions.CrystalReports.Engine.ReportDocument()
                ' A newly created ReportDocument is not loaded, so Load always runs here. It loads
                ' from the cached path even when the download above found no row, in which case it
                ' reads whatever file was already there.
                If Report.IsLoaded = False Then
                    Report.Load(Current.ServerSettings.DataFolderPath & "\" & Ixleza.GUID & "\" & ID_Report & ".rpt", CrystalDecisions.Shared.OpenReportMethod.OpenReportByDefault)
                End If
                rdoc = Report
            Catch ex As Exception
                ' Errors from GetReportFromDB and from loading are both logged here before being
                ' rethrown to the caller.
                ErrorLogger.Log("RPT Loading failed : " & ex.ToString)
                Throw ex
            End Try

            Return rdoc
        End Function
        ''' <summary>
        ''' Navrací datum změny aktuálního reportu na daném oddělení
        ''' </summary>
        ''' <param name="IDReport"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function GetReportChangeDate(ByVal IDReport As Integer, ByVal Ixleza As IxlezaConnection) As Date
            ' Reads only the Datum column. A null value and any exception both produce 1900-01-01
            ' 01:01:01, the same value GetReportFromDB stores for a null Datum, so the two stay
            ' comparable.
            Dim Com As New SqlClient.SqlCommand
            Com.Connection = Database.Connection(Ixleza)

            Try
                Com.CommandText = "SELECT isnull(Datum,'01.01.1900 01:01:01') as Datum FROM Print_Report WITH (NOLOCK) WHERE ID=" & IDReport
                ' The scalar object is converted to Date on return.
                Return Com.ExecuteScalar
            Catch
                Return New Date(1900, 1, 1, 1, 1, 1)
            Finally
                Database.Close(Com)
            End Try
        End Function
        ''' <summary>
        ''' For every PRINT_Report_Subreports row of the report, opens the subreport by its trimmed
        ''' Report_Name, sets its selection formula from that subreport row, and applies the
        ''' connection's logon to each of its tables. The main report must already be loaded; Print
        ''' and both preview methods call this after setting the main formula. A report with no
        ''' subreport rows is left unchanged.
        ''' </summary>
        Public Shared Sub internal_ReportInitSubreport(ByVal ID_Report As Integer, ByVal rpt As CrystalDecisions.CrystalReports.Engine.ReportDocument, ByVal cQry As String, ByVal cQry2 As String, ByVal cQry3 As String, ByVal cQry4 As String, ByVal cQry5 As String, ByVal cQryType As QryType, ByVal Ixleza As IxlezaConnection)
            Dim Com As New SqlClient.SqlCommand
            Com.Connection = Database.Connection(Ixleza)

            Dim rdr As SqlClient.SqlDataReader = Nothing

            Try
                Com.CommandText = "SELECT Report_Name,ID from PRINT_Report_Subreports with (nolock) WHERE  ID_Report=" & ID_Report

                rdr = Com.ExecuteReader
                While rdr.Read = True
                    ' A null Report_Name becomes an empty string through & "" before Trim.
                    Using subrpt As CrystalDecisions.CrystalReports.Engine.ReportDocument = rpt.OpenSubreport(Trim((rdr("Report_Name") & "")))
                        ' The subreport's own ID, not the main report ID, selects its query text.
                        subrpt.RecordSelectionFormula = internal_GetSubReportSelectionFormula(rdr("ID"), cQry, cQry2, cQry3, cQry4, cQry5, cQryType, Ixleza)

                        'Pripojeni do DB
                        For f As Integer = 0 To subrpt.Database.Tables.Count - 1
                            Dim mTableLogOnInfo As New CrystalDecisions.Shared.TableLogOnInfo
                            ' The server is written as "server,port" only when SQLPort is positive
                            ' and not 1433, the SQL Server default; otherwise the bare server name
                            ' is used. The value appended is Con_SQLServerPort, while the test
                            ' reads SQLPort.
                            If Ixleza.SQLPort > 0 Then
                                If Ixleza.SQLPort <> 1433 Then
                                    mTableLogOnInfo.ConnectionInfo.ServerName = (Ixleza.Con_SQLServer & "," & Ixleza.Con_SQLServerPort)
                                Else
                                    mTableLogOnInfo.ConnectionInfo.ServerName = (Ixleza.Con_SQLServer)
                                End If
                            Else
                                mTableLogOnInfo.ConnectionInfo.ServerName = (Ixleza.Con_SQLServer)
                            End If
                            mTableLogOnInfo.ConnectionInfo.DatabaseName = (Ixleza.SQLDatabase)
                            mTableLogOnInfo.ConnectionInfo.Password = (Ixleza.SQLPass)
                            mTableLogOnInfo.ConnectionInfo.UserID = (Ixleza.SQLUser)

                            subrpt.Database.Tables(f).ApplyLogOnInfo(mTableLogOnInfo)
                        Next
                    End Using
                End While

                rdr.Close()
                rdr.Dispose()
                rdr = Nothing
            Catch ex As Exception
                Throw ex
            Finally
                Database.Close(rdr, Com)
            End Try
        End Sub
        ''' <summary>
        ''' Builds the main report's Crystal record selection formula from its PRINT_Report row.
        ''' QryType.Testovaci reads Report_Qry_Test; every other type reads Report_Qry. Testovaci,
        ''' Datum and Text wrap the stored text in single quotes, while Cislo and Vychozi use it
        ''' unquoted. A missing row or a type with no case gives an empty formula, and a null column
        ''' gives an empty or quote-only one.
        ''' </summary>
        Public Shared Function internal_GetReportSelectionFormula(ByVal ID_Report As Integer, ByVal cQry As String, ByVal cQry2 As String, ByVal cQry3 As String, ByVal cQry4 As String, ByVal cQry5 As String, ByVal cQryType As QryType, ByVal Ixleza As IxlezaConnection) As String
            Dim SelectionFormula As String
            Dim Com As New SqlClient.SqlCommand
            Com.Connection = Database.Connection(Ixleza)

            Dim rdr As SqlClient.SqlDataReader = Nothing

            Try
                SelectionFormula = ""

                Com.CommandText = "SELECT Report_Qry,Report_Qry_Test from PRINT_Report with (nolock) WHERE  ID=" & ID_Report

                rdr = Com.ExecuteReader
                If rdr.Read = True Then
                    Select Case cQryType
                        Case QryType.Testovaci
                            ' This is the only case that reads the test query column.
                            SelectionFormula = "'" & Trim((rdr("Report_Qry_Test") & "")) & "' "

                        Case QryType.Cislo
                            SelectionFormula = Trim((rdr("Report_Qry") & "")) & " "

                        Case QryType.Vychozi
                            SelectionFormula = Trim((rdr("Report_Qry") & "")) & " "

                        Case QryType.Datum
                            SelectionFormula = "'" & Trim((rdr("Report_Qry") & "")) & "' "

                        Case QryType.Text
                            SelectionFormula = "'" & Trim((rdr("Report_Qry") & "")) & "' "

                    End Select
                Else
                    SelectionFormula = ""
                End If

                ' Longer placeholders are replaced first because XQRY is a prefix of XQRY2 to
                ' XQRY5; replacing XQRY first would turn XQRY2 into cQry followed by "2". Example:
                ' "{T.ID} = XQRY and {T.Kind} = XQRY2" with cQry "15" and cQry2 "3" becomes
                ' "{T.ID} = 15 and {T.Kind} = 3".
                SelectionFormula = Replace(SelectionFormula, "XQRY5", cQry5)
                SelectionFormula = Replace(SelectionFormula, "XQRY4", cQry4)
                SelectionFormula = Replace(SelectionFormula, "XQRY3", cQry3)
                SelectionFormula = Replace(SelectionFormula, "XQRY2", cQry2)
                SelectionFormula = Replace(SelectionFormula, "XQRY", cQry)
                ' Removes the trailing space added by every case above.
                SelectionFormula = Trim(SelectionFormula)
            Catch ex As Exception
                Throw ex
            Finally
                Database.Close(rdr, Com)
            End Try

            Return SelectionFormula
        End Function
        ''' <summary>
        ''' Works like internal_GetReportSelectionFormula but reads the subreport row.
        ''' QryType.Testovaci has no case here, so it yields an empty subreport formula. The result
        ''' is not trimmed, so the trailing space added by each case remains.
        ''' </summary>
        Public Shared Function internal_GetSubReportSelectionFormula(ByVal ID_SubReport As Integer, ByVal cQry As String, ByVal cQry2 As String, ByVal cQry3 As String, ByVal cQry4 As String, ByVal cQry5 As String, ByVal cQryType As QryType, ByVal Ixleza As IxlezaConnection) As String
            Dim SelectionFormula As String
            Dim Com As New SqlClient.SqlCommand
            Com.Connection = Database.Connection(Ixleza)

            Dim rdr As SqlClient.SqlDataReader = Nothing

            Try
                SelectionFormula = ""

                Com.CommandText = "SELECT Report_Qry from PRINT_Report_Subreports with (nolock) WHERE ID=" & ID_SubReport

                rdr = Com.ExecuteReader
                If rdr.Read = True Then
                    Select Case cQryType
                        Case QryType.Cislo
                            SelectionFormula = Trim((rdr("Report_Qry") & "")) & " "

                        Case QryType.Vychozi
                            SelectionFormula = Trim((rdr("Report_Qry") & "")) & " "

                        Case QryType.Datum
                            SelectionFormula = "'" & Trim((rdr("Report_Qry") & "")) & "' "

                        Case QryType.Text
                            SelectionFormula = "'" & Trim((rdr("Report_Qry") & "")) & "' "
                    End Select
                Else
                    SelectionFormula = ""
                End If

                SelectionFormula = Replace(SelectionFormula, "XQRY5", cQry5)
                SelectionFormula = Replace(SelectionFormula, "XQRY4", cQry4)
                SelectionFormula = Replace(SelectionFormula, "XQRY3", cQry3)
                SelectionFormula = Replace(SelectionFormula, "XQRY2", cQry2)
                SelectionFormula = Replace(SelectionFormula, "XQRY", cQry)
            Catch ex As Exception
                Throw ex
            Finally
                Database.Close(rdr, Com)
            End Try

            Return SelectionFormula
        End Function
#End Region
#Region "Tisk"
        ''' <summary>
        ''' Prints one report for a connection. The report comes from GetReport; then every table
        ''' gets logon info, the main and subreport formulas are set, and _TextOutput chooses
        ''' between Crystal printing to cPrinter and the text pipeline. cPrinterCopies is a string
        ''' compared numerically and converted with CInt, so it must hold an integer.
        ''' </summary>
        Public Shared Sub Print(ByVal ID_Report As Integer, ByVal cQry As String, ByVal cQry2 As String, ByVal cQry3 As String, ByVal cQry4 As String, ByVal cQry5 As String, ByVal cPrinter As String, ByVal cPrinterCopies As String, ByVal cQryType As QryType, ByVal cDocName As String, ByVal Startpage As Integer, ByVal EndPage As Integer, ByVal _TextOutput As Boolean, ByVal _UseExternalApp As Boolean, ByVal _UseDirectPortPrint As Boolean, ByVal _DirectPortName As String, ByVal _PrintCopyType As InterfaceDefinition.ClassesVirtualPrintServer.Enums.PrintCopyTypes, ByVal _DuplexType As InterfaceDefinition.ClassesVirtualPrintServer.Enums.DuplexType, ByVal Ixleza As IxlezaConnection)
            ' Always True, so Case TextOutput below is the branch taken when _TextOutput is True.
            Dim TextOutput As Boolean = True

            Try
                Using rpt As CrystalDecisions.CrystalReports.Engine.ReportDocument = GetReport(ID_Report, Ixleza)
                    'Pripojeni do DB
                    For f As Integer = 0 To rpt.Database.Tables.Count - 1
                        Dim mTableLogOnInfo As New CrystalDecisions.Shared.TableLogOnInfo
                        mTableLogOnInfo.ConnectionInfo.DatabaseName = (Ixleza.SQLDatabase)
                        mTableLogOnInfo.ConnectionInfo.Password = (Ixleza.SQLPass)
                        ' Unlike the subreport and graphic preview logon, this appends the port
                        ' whenever SQLPort is positive, 1433 included.
                        If Ixleza.SQLPort > 0 Then
                            mTableLogOnInfo.ConnectionInfo.ServerName = (Ixleza.Con_SQLServer & "," & Ixleza.Con_SQLServerPort)
                        Else
                            mTableLogOnInfo.ConnectionInfo.ServerName = (Ixleza.Con_SQLServer)
                        End If
                        mTableLogOnInfo.ConnectionInfo.UserID = (Ixleza.SQLUser)
                        rpt.Database.Tables(f).ApplyLogOnInfo(mTableLogOnInfo)
                    Next

                    ' Both formulas are built from the same cQry values, so the main report and
                    ' its subreports filter on the same inputs.
                    rpt.RecordSelectionFormula = internal_GetReportSelectionFormula(ID_Report, cQry, cQry2, cQry3, cQry4, cQry5, cQryType, Ixleza)

                    internal_ReportInitSubreport(ID_Report, rpt, cQry, cQry2, cQry3, cQry4, cQry5, cQryType, Ixleza)

                    Try
                        ' Any failure setting NoPrinter is ignored so printing can continue.
                        rpt.PrintOptions.NoPrinter = False
                    Catch
                    End Try

                    Select Case _TextOutput
                        Case False
                            ' Margins are zeroed and paper size and source are left to the printer
                            ' defaults. Refresh runs after all settings, so data is fetched with
                            ' the formula and logon set above.
                            Dim Margins As CrystalDecisions.Shared.PageMargins = rpt.PrintOptions.PageMargins
                            Margins.leftMargin = 0
                            Margins.rightMargin = 0
                            Margins.topMargin = 0
                            Margins.bottomMargin = 0

                            rpt.PrintOptions.PrinterName = cPrinter
                            rpt.PrintOptions.ApplyPageMargins(Margins)
                            rpt.PrintOptions.PaperSize = CrystalDecisions.Shared.PaperSize.DefaultPaperSize
                            rpt.PrintOptions.PaperSource = CrystalDecisions.Shared.PaperSource.Auto

                            rpt.Refresh()

                            ' Separate copies means one PrintToPrinter call with one copy per loop
                            ' pass; otherwise a single call requests all copies uncollated. With 3
                            ' copies and Separátně, PrintToPrinter runs three times with nCopies
                            ' 1. Nastavení takes the choice from
                            ' ServerSettings.PrintCopySeparately, and one copy or fewer always
                            ' prints as a single call.
                            Dim PrintCopyseparately As Boolean = False
                            If cPrinterCopies > 1 Then
                                Select Case _PrintCopyType
                                    Case InterfaceDefinition.ClassesVirtualPrintServer.Enums.PrintCopyTypes.Separátně
                                        PrintCopyseparately = True

                                    Case InterfaceDefinition.ClassesVirtualPrintServer.Enums.PrintCopyTypes.Sériově
                                        PrintCopyseparately = False
                                    Case InterfaceDefinition.ClassesVirtualPrintServer.Enums.PrintCopyTypes.Nastavení
                                        If Current.ServerSettings.PrintCopySeparately = True Then
                                            PrintCopyseparately = True
                                        Else
                                            PrintCopyseparately = False
                                        End If
                                End Select
                            Else
                                PrintCopyseparately = False
                            End If

                            ' Any other duplex value keeps the report's own duplex setting.
                            Select Case _DuplexType
                                Case InterfaceDefinition.ClassesVirtualPrintServer.Enums.DuplexType.VypnutyDuplex
                                    rpt.PrintOptions.PrinterDuplex = CrystalDecisions.Shared.PrinterDuplex.Simplex
                                Case InterfaceDefinition.ClassesVirtualPrintServer.Enums.DuplexType.Horizontální
                                    rpt.PrintOptions.PrinterDuplex = CrystalDecisions.Shared.PrinterDuplex.Horizontal
                                Case InterfaceDefinition.ClassesVirtualPrintServer.Enums.DuplexType.Vertikální
                                    rpt.PrintOptions.PrinterDuplex = CrystalDecisions.Shared.PrinterDuplex.Vertical
                            End Select

                            If PrintCopyseparately = True Then
                                For f As Integer = 1 To CInt(cPrinterCopies)
                                    ' Startpage and EndPage pass through unchanged to every call.
                                    rpt.PrintToPrinter(1, False, Startpage, EndPage)
                                Next
                            Else
                                rpt.PrintToPrinter(CInt(cPrinterCopies), False, Startpage, EndPage)
                            End If

                        Case TextOutput
                            Dim Destpage As IO.MemoryStream
                            ' The export is decoded with code page 1250. The unmodified text is
                            ' saved to outputRAW.txt in the data folder before reshaping, and each
                            ' text print overwrites both outputRAW.txt and output.txt.
                            Destpage = rpt.ExportToStream(CrystalDecisions.Shared.ExportFormatType.Text)
                            Dim srText As New IO.StreamReader(Destpage, System.Text.Encoding.GetEncoding(1250))
                            Dim rsRetVal As String = srText.ReadToEnd
                            Destpage.Dispose()
                            srText.Dispose()

                            Dim w As New IO.StreamWriter(Current.ServerSettings.DataFolderPath & "\outputRAW.txt", False)

                            w.Write(rsRetVal)
                            w.Close()

                            'Odstraneni diakritiky
                            Dim xText As String = Trim([Shared].STRING_OdstranDiakritiku(rsRetVal))

                            'Nahrazeni pomoci FormFeed
                            For f As Integer = 100 To 0 Step -1
                                ' A run of CRLF pairs directly before a form feed collapses to one
                                ' CRLF, longest run first so the whole run is consumed. Example:
                                ' "A", 3 CRLFs, a form feed, then "B" does not match for f from
                                ' 100 to 4, matches at f=3 and becomes "A", CRLF, "B". Counting
                                ' upward, f=0 would remove the form feed alone and leave three
                                ' CRLFs. The final f=0 pass turns any remaining bare form feed
                                ' into a CRLF.
                                xText = xText.Replace(GetNewLinesClearData(f) & Chr(12), vbCrLf)
                            Next

                            ' Strips every trailing CR and LF so the next line leaves exactly one
                            ' CRLF at the end. An empty string stops the loop before Mid is called.
                            While xText.Length > 0 AndAlso (Mid(xText, xText.Length, 1) = vbLf Or Mid(xText, xText.Length, 1) = vbCr)
                                xText = Mid(xText, 1, xText.Length - 1)
                            End While

                            ' The text now ends in exactly one CRLF, so the tail padding below
                            ' counts from a known end.
                            xText = xText & vbCrLf

                            Dim txtLFHead As String = ""
                            ' Prepends TextFileLFHeader CRLFs from this report's printer mapping;
                            ' a value of 2 gives two blank lines before the first text line.
                            If Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(Ixleza.GUID).PrinterMappings.ItembyIDReport(ID_Report).TextFileLFHeader > 0 Then
                                For f = 1 To Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(Ixleza.GUID).PrinterMappings.ItembyIDReport(ID_Report).TextFileLFHeader
                                    txtLFHead = txtLFHead & vbCrLf
                                Next
                            End If

                            xText = txtLFHead & xText

                            Dim TailLF As String = ""
                            Dim TailCnt As Integer = -1
                            ' Appends TextFileLF CRLFs; zero or a negative value adds none,
                            ' because the For loop then runs no times.
                            For TailCnt = 1 To Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(Ixleza.GUID).PrinterMappings.ItembyIDReport(ID_Report).TextFileLF
                                TailLF = TailLF & vbCrLf
                            Next

                            xText = xText & TailLF

                            ' A non-blank CutPaperSequence is trimmed and appended after an escape
                            ' character, Chr(27), following the tail padding, so it is the last
                            ' data sent.
                            If Trim(Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(Ixleza.GUID).PrinterMappings.ItembyIDReport(ID_Report).CutPaperSequence).Length > 0 Then
                                xText = xText & Chr(27) & Trim(Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(Ixleza.GUID).PrinterMappings.ItembyIDReport(ID_Report).CutPaperSequence)
                            End If

                            ' StreamWriter without an encoding writes UTF-8. This file feeds the
                            ' external command and serial port paths, while the raw printer path
                            ' sends xText directly.
                            Dim ColdFusionFile As New IO.StreamWriter(Current.ServerSettings.DataFolderPath & "\output.txt", False)
                            ColdFusionFile.Write(xText)
                            ColdFusionFile.Close()

                            ' The external command and the serial port can both run for one print;
                            ' the raw printer is used only when neither is set.
                            If _UseExternalApp = True Or _UseDirectPortPrint = True Then

                                If _UseExternalApp = True Then
                                    ' %FILE% in the mapping's ExternalAppCommand becomes the full
                                    ' path of output.txt. The command runs once per copy, each run
                                    ' waiting for cmd to finish inside RunCmd, and its output is
                                    ' discarded.
                                    Dim CMDCommand As String = Replace(Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(Ixleza.GUID).PrinterMappings.ItembyIDReport(ID_Report).ExternalAppCommand, "%FILE%", Current.ServerSettings.DataFolderPath & "\output.txt")

                                    If cPrinterCopies > 1 Then
                                        For f As Integer = 1 To CInt(cPrinterCopies)
                                            RunCmd(CMDCommand)
                                        Next
                                    Else
                                        RunCmd(CMDCommand)
                                    End If
                                End If

                                If _UseDirectPortPrint = True Then
                                    If cPrinterCopies > 1 Then
                                        For f As Integer = 1 To CInt(cPrinterCopies)
                                            ' The whole file is sent once per copy.
                                            PrintDirectToPort(Current.ServerSettings.DataFolderPath & "\output.txt", _DirectPortName)
                                        Next
                                    Else
                                        PrintDirectToPort(Current.ServerSettings.DataFolderPath & "\output.txt", _DirectPortName)
                                    End If
                                End If

                            Else
                                ' Each copy is a separate send of the same string. The status
                                ' checked below is that of the final send, and errors are logged,
                                ' not thrown.
                                Dim PrintResponse As RawPrinter.PrintResponse = New RawPrinter.PrintResponse()
                                If cPrinterCopies > 1 Then
                                    For f As Integer = 1 To CInt(cPrinterCopies)
                                        PrintResponse = RawPrinter.SendStringToPrinter(cPrinter, xText)
                                    Next
                                Else
                                    PrintResponse = RawPrinter.SendStringToPrinter(cPrinter, xText)
                                End If

                                If PrintResponse.Status = RawPrinter.StatusEnum.Error Then
                                    ErrorLogger.Log(PrintResponse.ErrorText)
                                End If

                            End If
                    End Select
                End Using
            Catch ex As Exception
                Throw ex
            Finally
            End Try
        End Sub
        ''' <summary>
        ''' Returns Count CRLF pairs; for example, 3 gives six characters. Zero or a negative Count
        ''' gives an empty string.
        ''' </summary>
        Public Shared Function GetNewLinesClearData(ByVal Count As Integer) As String
            If Count > 0 Then
                Dim txtLFHead As String = ""

                For f As Integer = 1 To Count
                    txtLFHead = txtLFHead & vbCrLf
                Next

                Return txtLFHead

            Else
                Return ""
            End If
        End Function
#End Region
#Region "Preview"
        ''' <summary>
        ''' Prepares the report as Print does (logon, main and subreport formulas) and shows it
        ''' modally in FrmPreview with the tool panel hidden. ShowDialog blocks until the window
        ''' closes. Clearing ReportSource afterwards detaches the viewer before the Using block
        ''' disposes the report.
        ''' </summary>
        Public Shared Sub PrintPreview(ByVal ID_Report As Integer, ByVal DocName As String, ByVal cQry As String, ByVal cQry2 As String, ByVal cQry3 As String, ByVal cQry4 As String, ByVal cQry5 As String, ByVal cQryType As QryType, ByVal Ixleza As IxlezaConnection)
            Try
                Using rpt As CrystalDecisions.CrystalReports.Engine.ReportDocument = GetReport(ID_Report, Ixleza)
                    'Pripojeni do DB
                    For f As Integer = 0 To rpt.Database.Tables.Count - 1
                        Dim mTableLogOnInfo As New CrystalDecisions.Shared.TableLogOnInfo
                        mTableLogOnInfo.ConnectionInfo.DatabaseName = (Ixleza.SQLDatabase)
                        mTableLogOnInfo.ConnectionInfo.Password = (Ixleza.SQLPass)
                        ' Uses the same port rule as the subreport logon: the port is added only
                        ' when SQLPort is positive and not 1433.
                        If Ixleza.SQLPort > 0 Then
                            If Ixleza.SQLPort <> 1433 Then
                                mTableLogOnInfo.ConnectionInfo.ServerName = (Ixleza.Con_SQLServer & "," & Ixleza.Con_SQLServerPort)
                            Else
                                mTableLogOnInfo.ConnectionInfo.ServerName = (Ixleza.Con_SQLServer)
                            End If
                        Else
                            mTableLogOnInfo.ConnectionInfo.ServerName = (Ixleza.Con_SQLServer)
                        End If
                        mTableLogOnInfo.ConnectionInfo.UserID = (Ixleza.SQLUser)
                        rpt.Database.Tables(f).ApplyLogOnInfo(mTableLogOnInfo)
                    Next

                    rpt.RecordSelectionFormula = internal_GetReportSelectionFormula(ID_Report, cQry, cQry2, cQry3, cQry4, cQry5, cQryType, Ixleza)

                    internal_ReportInitSubreport(ID_Report, rpt, cQry, cQry2, cQry3, cQry4, cQry5, cQryType, Ixleza)

                    Dim frm As New FrmPreview
                    frm.Text = "Náhled : " & DocName
                    frm.CrystalReportViewer1.ReportSource = rpt
                    frm.CrystalReportViewer1.ToolPanelView = CrystalDecisions.Windows.Forms.ToolPanelViewType.None
                    ' TopMost and BringToFront put the dialog above other windows; TopMost is
                    ' reset before disposal.
                    frm.TopMost = True
                    frm.BringToFront()
                    frm.ShowDialog()
                    frm.CrystalReportViewer1.ReportSource = Nothing
                    frm.TopMost = False
                    frm.Dispose()
                End Using
            Catch ex As Exception
                Throw ex
            Finally
            End Try
        End Sub
        ''' <summary>
        ''' Builds the same text as the text branch of Print: code page 1250 export, form-feed
        ''' collapse, trailing strip, header and tail padding, and cut sequence. It shows that text
        ''' in FrmPreviewText instead of writing files or printing, so the preview matches what a
        ''' text print sends. The two text pipelines must be changed together.
        ''' </summary>
        Public Shared Sub PrintPreviewText(ByVal ID_Report As Integer, ByVal DocName As String, ByVal cQry As String, ByVal cQry2 As String, ByVal cQry3 As String, ByVal cQry4 As String, ByVal cQry5 As String, ByVal cQryType As QryType, ByVal Ixleza As IxlezaConnection)
            Try
                Using rpt As CrystalDecisions.CrystalReports.Engine.ReportDocument = GetReport(ID_Report, Ixleza)
                    'Pripojeni do DB
                    For f As Integer = 0 To rpt.Database.Tables.Count - 1
                        Dim mTableLogOnInfo As New CrystalDecisions.Shared.TableLogOnInfo
                        mTableLogOnInfo.ConnectionInfo.DatabaseName = (Ixleza.SQLDatabase)
                        mTableLogOnInfo.ConnectionInfo.Password = (Ixleza.SQLPass)
                        ' Like Print, this appends the port whenever SQLPort is positive.
                        If Ixleza.SQLPort > 0 Then
                            mTableLogOnInfo.ConnectionInfo.ServerName = (Ixleza.Con_SQLServer & "," & Ixleza.Con_SQLServerPort)
                        Else
                            mTableLogOnInfo.ConnectionInfo.ServerName = (Ixleza.Con_SQLServer)
                        End If
                        mTableLogOnInfo.ConnectionInfo.UserID = (Ixleza.SQLUser)
                        rpt.Database.Tables(f).ApplyLogOnInfo(mTableLogOnInfo)
                    Next

                    rpt.RecordSelectionFormula = internal_GetReportSelectionFormula(ID_Report, cQry, cQry2, cQry3, cQry4, cQry5, cQryType, Ixleza)

                    internal_ReportInitSubreport(ID_Report, rpt, cQry, cQry2, cQry3, cQry4, cQry5, cQryType, Ixleza)

                    Dim Destpage As IO.MemoryStream
                    Destpage = rpt.ExportToStream(CrystalDecisions.Shared.ExportFormatType.Text)
                    Dim srText As New IO.StreamReader(Destpage, System.Text.Encoding.GetEncoding(1250))
                    Dim rsRetVal As String = srText.ReadToEnd
                    Destpage.Dispose()
                    srText.Dispose()

                    'Odstraneni diakritiky
                    Dim xText As String = Trim([Shared].STRING_OdstranDiakritiku(rsRetVal))

                    'Nahrazeni pomoci FormFeed
                    For f As Integer = 100 To 0 Step -1
                        xText = xText.Replace(GetNewLinesClearData(f) & Chr(12), vbCrLf)
                    Next

                    ' Mirrors the trailing strip in Print.
                    While xText.Length > 0 AndAlso (Mid(xText, xText.Length, 1) = vbLf Or Mid(xText, xText.Length, 1) = vbCr)
                        xText = Mid(xText, 1, xText.Length - 1)
                    End While

                    xText = xText & vbCrLf

                    Dim txtLFHead As String = ""
                    If Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(Ixleza.GUID).PrinterMappings.ItembyIDReport(ID_Report).TextFileLFHeader > 0 Then
                        For f = 1 To Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(Ixleza.GUID).PrinterMappings.ItembyIDReport(ID_Report).TextFileLFHeader
                            txtLFHead = txtLFHead & vbCrLf
                        Next
                    End If

                    xText = txtLFHead & xText

                    Dim TailLF As String = ""
                    Dim TailCnt As Integer = -1
                    For TailCnt = 1 To Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(Ixleza.GUID).PrinterMappings.ItembyIDReport(ID_Report).TextFileLF
                        TailLF = TailLF & vbCrLf
                    Next
                    xText = xText & TailLF

                    If Trim(Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(Ixleza.GUID).PrinterMappings.ItembyIDReport(ID_Report).CutPaperSequence).Length > 0 Then
                        xText = xText & Chr(27) & Trim(Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(Ixleza.GUID).PrinterMappings.ItembyIDReport(ID_Report).CutPaperSequence)
                    End If

                    Dim frm As New FrmPreviewText(xText)
                    frm.Text = "Náhled : " & DocName
                    frm.TopMost = True
                    frm.BringToFront()
                    frm.ShowDialog()
                    frm.TopMost = False
                    frm.Dispose()
                End Using
            Catch ex As Exception
                Throw ex
            Finally
            End Try
        End Sub
#End Region
#Region "Helpers"
        ''' <summary>
        ''' Compares the name against each installed Windows printer and returns False when none
        ''' matches or none is installed.
        ''' </summary>
        Public Shared Function PrinterExistOnLocal(ByVal PrinterName As String) As Boolean
            Dim pName As String
            For Each pName In System.Drawing.Printing.PrinterSettings.InstalledPrinters
                If pName = PrinterName Then
                    Return True
                End If
            Next
            Return False
        End Function
        ''' <summary>
        ''' Refills the combo with installed printers, using each name as both value and display
        ''' text. It then selects the entry whose text equals Selected, or the first entry when none
        ''' does.
        ''' </summary>
        Public Shared Sub GetLocalPrintersList(ByVal cbox As Infragistics.Win.UltraWinEditors.UltraComboEditor, ByVal Selected As String)
            Dim LocalPrinters As System.Drawing.Printing.PrinterSettings.StringCollection

            cbox.Items.Clear()
            LocalPrinters = System.Drawing.Printing.PrinterSettings.InstalledPrinters
            For f As Integer = 0 To LocalPrinters.Count - 1
                cbox.Items.Add(LocalPrinters(f), LocalPrinters(f))
            Next

            For f As Integer = 0 To cbox.Items.Count - 1
                If cbox.Items.Item(f).DisplayText = Selected Then
                    cbox.SelectedIndex = f
                    Exit Sub
                End If
            Next

            ' Reached only when no display text equals Selected.
            cbox.SelectedIndex = 0
        End Sub
        ''' <summary>
        ''' Spuštění CMD Příkazu
        ''' </summary>
        ''' <param name="command"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function RunCmd(ByVal Command As String) As String
            Dim cmdOutput As String = String.Empty

            ' Runs Command in a hidden cmd process by writing it to cmd's standard input. Closing
            ' that input makes cmd exit after executing the command. ReadToEnd blocks until cmd
            ' closes its output, so the call waits for the command to finish and returns
            ' everything cmd wrote to standard output.
            Dim info As New ProcessStartInfo("cmd")
            info.UseShellExecute = False
            info.RedirectStandardInput = True
            info.RedirectStandardOutput = True
            info.CreateNoWindow = True

            Dim p As Process = Process.Start(info)
            Dim sw As IO.StreamWriter = p.StandardInput
            Dim sr As IO.StreamReader = p.StandardOutput
            sw.WriteLine(Command)
            ' Standard input must be closed before reading; while it stays open cmd keeps waiting
            ' for more input and ReadToEnd would not return.
            sw.Close()

            cmdOutput = sr.ReadToEnd
            p.Dispose()
            Return cmdOutput
        End Function
        ''' <summary>
        ''' Odesláni dat na sériový port
        ''' </summary>
        ''' <remarks></remarks>
        Public Shared Sub PrintDirectToPort(ByVal FileName As String, ByVal PortName As String)
            ' Sends a text file line by line to the named serial port. ReadLine drops each line's
            ' CR and LF, and WriteLine appends the port's NewLine, "\n" by default, so CRLF
            ' endings in output.txt go out as LF.
            Try
                If IO.File.Exists(FileName) = False Then Throw New Exception("DirectPrint : Vstupní soubor nebyl nalezen.")
                ' Only the port name comes from the caller; baud rate, parity and the other
                ' settings are SerialPort defaults.
                Dim Port As New IO.Ports.SerialPort(PortName)
                Port.Open()

                Dim sr As New IO.StreamReader(FileName)

                Dim line As String = sr.ReadLine()
                Do While line IsNot Nothing
                    Port.WriteLine(line)
                    line = sr.ReadLine()
                Loop

                sr.Close()
                sr.Dispose()
                sr = Nothing

                Port.Close()
                Port.Dispose()
                Port = Nothing
            Catch ex As Exception
                Throw ex
            End Try
        End Sub
#End Region
    End Class
End Namespace
