' Reads and writes the program's XML configuration: config.cfg beside the executable holds the
' global settings and one element per connection, and definitions.cfg in a per-GUID subfolder of
' the data folder holds report IDs with timestamps. Each load function builds a new object from
' its file and, on any exception, returns defaults instead of failing. Each save routine
' serializes from Current.ServerSettings and rewrites its whole file, so that object must be
' populated before saving; LoadReportDefinitions also takes its folder from it. Load and save must
' agree on every element name, attribute name and text format, or values written by one will not
' be read back by the other.
Namespace Core.Settings

Public Class UI
    ''' <summary>
    ''' Builds a ServerSettings from config.cfg. Each optional Settings attribute falls back to its
    ''' own default when absent. A missing file, a missing root or Settings element, a missing
    ''' required connection attribute, or a value CBool or CInt cannot convert lands in the Catch,
    ''' which discards everything read so far.
    ''' </summary>
    Public Shared Function LoadServerSettings() As ServerSettings
        ' Load the server settings (in config.cfg)

        Dim xml As New Xml.XmlDocument
        ' Holds the parsed DBFilesSame flag of the connection being read; it is reset to False at
        ' the start of each connection's handling.
        Dim pomocnyzaznam As Boolean

        Try
            ' DirectoryPath is the folder of the running application, so the file is read from
            ' beside the executable regardless of the current working directory.
            xml.Load(My.Application.Info.DirectoryPath & "\config.cfg")

            ' Load the server settings
            Dim startMinimized As Boolean = True
            ' Every attribute below uses the same test: only a missing attribute gets the default.
            ' A present but empty or malformed value goes through the converter instead; CBool("")
            ' throws and sends the whole load to the Catch.
            If (xml.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Settings").Attributes("StartMinimized") IsNot Nothing) Then
                ' CBool reads the "True"/"False" text that SaveServerSettings writes with CStr,
                ' case-insensitively; numeric text also converts, so "0" gives False and "1" gives
                ' True.
                startMinimized = CBool(xml.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Settings").Attributes("StartMinimized").Value)
            Else
                startMinimized = True
            End If
            Dim autoCreateMappings As Boolean = True
            If (xml.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Settings").Attributes("AutoCreateMappings") IsNot Nothing) Then
                autoCreateMappings = CBool(xml.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Settings").Attributes("AutoCreateMappings").Value)
            Else
                autoCreateMappings = True
            End If
            Dim printCopySeparately As Boolean = False
            If (xml.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Settings").Attributes("PrintCopySeparately") IsNot Nothing) Then
                printCopySeparately = CBool(xml.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Settings").Attributes("PrintCopySeparately").Value)
            Else
                printCopySeparately = False
            End If
            Dim serverDescription As String = ""
            If (xml.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Settings").Attributes("ServerDescription") IsNot Nothing) Then
                serverDescription = xml.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Settings").Attributes("ServerDescription").Value
            Else
                serverDescription = ""
            End If
            ' TimerInterval defaults to 2, the same value the Catch fallback passes.
            Dim timerInterval As Integer = 2
            If (xml.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Settings").Attributes("TimerInterval") IsNot Nothing) Then
                ' Unlike the connection fields, which go through Val, this uses CInt directly, so
                ' non-numeric text such as "2s" throws rather than being read as 2.
                timerInterval = CInt(xml.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Settings").Attributes("TimerInterval").Value)
            Else
                timerInterval = 2
            End If
            ' An empty DataFolderPath here matches what SaveServerSettings writes when the folder
            ' equals the application directory.
            Dim dataFolderPath As String = ""
            If (xml.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Settings").Attributes("DataFolderPath") IsNot Nothing) Then
                dataFolderPath = xml.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Settings").Attributes("DataFolderPath").Value
            Else
                dataFolderPath = ""
            End If
            Dim saveLogToFile As Boolean = False
            If (xml.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Settings").Attributes("SaveLogToFile") IsNot Nothing) Then
                saveLogToFile = CBool(xml.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Settings").Attributes("SaveLogToFile").Value)
            Else
                saveLogToFile = False
            End If
            Dim alternativniIdentifikator As String = ""
            If (xml.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Settings").Attributes("AlternativniIdentifikator") IsNot Nothing) Then
                alternativniIdentifikator = xml.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Settings").Attributes("AlternativniIdentifikator").Value
            Else
                alternativniIdentifikator = ""
            End If
            Dim saveLastPrinter As Boolean = False
            If (xml.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Settings").Attributes("SaveLastPrinter") IsNot Nothing) Then
                saveLastPrinter = CBool(xml.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Settings").Attributes("SaveLastPrinter").Value)
            Else
                saveLastPrinter = False
            End If
            Dim lastPrinter As String = ""
            If (xml.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Settings").Attributes("LastPrinter") IsNot Nothing) Then
                lastPrinter = xml.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Settings").Attributes("LastPrinter").Value
            Else
                lastPrinter = ""
            End If

            ' The final constructor argument is True on this success path and False in the Catch
            ' fallback; the other ten arguments are the values read above.
            Dim serverSettings As ServerSettings = New ServerSettings(startMinimized, autoCreateMappings, printCopySeparately, serverDescription, timerInterval, dataFolderPath, saveLogToFile, alternativniIdentifikator, saveLastPrinter, lastPrinter, True)

            ' Load the connections
            If (xml.SelectSingleNode("Ixleza.VirtualPrintServer").SelectNodes("IxlezaConnections").Count > 0) Then

                Dim i As Integer = 0

                ' XmlNodeList is zero-based, while the save loop walks IxlezaConnectionByIndex
                ' from 1 to Pocet.
                For i = 0 To xml.SelectSingleNode("Ixleza.VirtualPrintServer").SelectNodes("IxlezaConnections").Count - 1

                    ' Each element named IxlezaConnections under the root describes a single
                    ' connection, matching the one element per connection that SaveServerSettings
                    ' writes.
                    Dim ixlezaConnection As IxlezaConnection = New IxlezaConnection

                    ' Nazev, GUID, SQLServer, SQLPort, SQLDatabase, SQLUser, SQLPass and Neaktivni
                    ' are read without a presence check. If any is missing, .Value is read from
                    ' Nothing and throws, so the Catch drops all connections and all settings.
                    ixlezaConnection.Nazev = Trim(xml.SelectSingleNode("Ixleza.VirtualPrintServer").SelectNodes("IxlezaConnections").Item(i).Attributes("Nazev").Value & "")
                    ixlezaConnection.GUID = Trim(xml.SelectSingleNode("Ixleza.VirtualPrintServer").SelectNodes("IxlezaConnections").Item(i).Attributes("GUID").Value & "")
                    ixlezaConnection.SQLServer = Trim(xml.SelectSingleNode("Ixleza.VirtualPrintServer").SelectNodes("IxlezaConnections").Item(i).Attributes("SQLServer").Value & "")
                    ' Val reads only the leading number and yields 0 for text with none: "1433"
                    ' gives 1433, "1433x" gives 1433, and "" gives 0. CInt then rounds any
                    ' fraction to an Integer.
                    ixlezaConnection.SQLPort = CInt(Val(xml.SelectSingleNode("Ixleza.VirtualPrintServer").SelectNodes("IxlezaConnections").Item(i).Attributes("SQLPort").Value & ""))
                    ixlezaConnection.SQLDatabase = Trim(xml.SelectSingleNode("Ixleza.VirtualPrintServer").SelectNodes("IxlezaConnections").Item(i).Attributes("SQLDatabase").Value & "")
                    ixlezaConnection.SQLUser = Trim(xml.SelectSingleNode("Ixleza.VirtualPrintServer").SelectNodes("IxlezaConnections").Item(i).Attributes("SQLUser").Value & "")
                    ' Decrypt is given the same key argument that SaveServerSettings passes to
                    ' Encrypt, so a password stored by one is recovered by the other. Unlike the
                    ' neighbouring fields, the value is not trimmed.
                    ixlezaConnection.SQLPass = Crypto.Decrypt(xml.SelectSingleNode("Ixleza.VirtualPrintServer").SelectNodes("IxlezaConnections").Item(i).Attributes("SQLPass").Value, "ENCRYPTION_KEY_PLACEHOLDER")

                    ' Only a missing attribute gets False. Text that CBool cannot read throws and
                    ' sends the whole load to the Catch.
                    If (xml.SelectSingleNode("Ixleza.VirtualPrintServer").SelectNodes("IxlezaConnections").Item(i).Attributes("SQLUseIxlezaSSL") IsNot Nothing) Then
                        ixlezaConnection.SQLUseIxlezaSSL = CBool(Trim(xml.SelectSingleNode("Ixleza.VirtualPrintServer").SelectNodes("IxlezaConnections").Item(i).Attributes("SQLUseIxlezaSSL").Value & ""))
                    Else
                        ixlezaConnection.SQLUseIxlezaSSL = False
                    End If

                    If (xml.SelectSingleNode("Ixleza.VirtualPrintServer").SelectNodes("IxlezaConnections").Item(i).Attributes("SQLCertFile") IsNot Nothing) Then
                        ixlezaConnection.SQLCertFile = Trim(xml.SelectSingleNode("Ixleza.VirtualPrintServer").SelectNodes("IxlezaConnections").Item(i).Attributes("SQLCertFile").Value & "")
                    Else
                        ixlezaConnection.SQLCertFile = ""
                    End If

                    ' Neaktivni is required and uses CBool without Trim, so " True" with
                    ' surrounding spaces is still accepted by CBool, but a missing attribute
                    ' aborts the load.
                    ixlezaConnection.Neaktivni = CBool(xml.SelectSingleNode("Ixleza.VirtualPrintServer").SelectNodes("IxlezaConnections").Item(i).Attributes("Neaktivni").Value)

                    pomocnyzaznam = False
                    ' The Files* fields describe a second database. They are filled either from
                    ' their own attributes or by copying the data-database fields, depending on
                    ' DBFilesSame; a missing DBFilesSame is treated the same as True.
                    If (xml.SelectSingleNode("Ixleza.VirtualPrintServer").SelectNodes("IxlezaConnections").Item(i).Attributes("DBFilesSame") IsNot Nothing) Then
                        pomocnyzaznam = CBool(xml.SelectSingleNode("Ixleza.VirtualPrintServer").SelectNodes("IxlezaConnections").Item(i).Attributes("DBFilesSame").Value)

                        If pomocnyzaznam = True Then
                            ' When the flag is True, any SQLFiles* attributes in the file are
                            ' ignored, even though SaveServerSettings always writes them.
                            ixlezaConnection.SQLFilesSameasDataDB = True
                            ixlezaConnection.SQLFilesServer = ixlezaConnection.SQLServer
                            ixlezaConnection.SQLFilesPort = ixlezaConnection.SQLPort
                            ixlezaConnection.SQLFilesDatabase = ixlezaConnection.SQLDatabase
                            ixlezaConnection.SQLFilesUser = ixlezaConnection.SQLUser
                            ixlezaConnection.SQLFilesPass = ixlezaConnection.SQLPass
                            ixlezaConnection.SQLFilesUseIxlezaSSL = ixlezaConnection.SQLUseIxlezaSSL
                            ixlezaConnection.SQLFilesCertFile = ixlezaConnection.SQLCertFile
                        Else
                            ixlezaConnection.SQLFilesSameasDataDB = False

                            ' In this branch SQLFilesServer, SQLFilesPort, SQLFilesDatabase,
                            ' SQLFilesUser and SQLFilesPass become required, and a missing one
                            ' aborts the whole load.
                            ixlezaConnection.SQLFilesServer = Trim(xml.SelectSingleNode("Ixleza.VirtualPrintServer").SelectNodes("IxlezaConnections").Item(i).Attributes("SQLFilesServer").Value & "")
                            ixlezaConnection.SQLFilesPort = CInt(Val(xml.SelectSingleNode("Ixleza.VirtualPrintServer").SelectNodes("IxlezaConnections").Item(i).Attributes("SQLFilesPort").Value & ""))
                            ixlezaConnection.SQLFilesDatabase = Trim(xml.SelectSingleNode("Ixleza.VirtualPrintServer").SelectNodes("IxlezaConnections").Item(i).Attributes("SQLFilesDatabase").Value & "")
                            ixlezaConnection.SQLFilesUser = Trim(xml.SelectSingleNode("Ixleza.VirtualPrintServer").SelectNodes("IxlezaConnections").Item(i).Attributes("SQLFilesUser").Value & "")
                            ixlezaConnection.SQLFilesPass = Crypto.Decrypt(xml.SelectSingleNode("Ixleza.VirtualPrintServer").SelectNodes("IxlezaConnections").Item(i).Attributes("SQLFilesPass").Value, "ENCRYPTION_KEY_PLACEHOLDER")

                            If (xml.SelectSingleNode("Ixleza.VirtualPrintServer").SelectNodes("IxlezaConnections").Item(i).Attributes("SQLFilesUseIxlezaSSL") IsNot Nothing) Then
                                ixlezaConnection.SQLFilesUseIxlezaSSL = CBool(Trim(xml.SelectSingleNode("Ixleza.VirtualPrintServer").SelectNodes("IxlezaConnections").Item(i).Attributes("SQLFilesUseIxlezaSSL").Value & ""))
                            Else
                                ixlezaConnection.SQLFilesUseIxlezaSSL = False
                            End If

                            If (xml.SelectSingleNode("Ixleza.VirtualPrintServer").SelectNodes("IxlezaConnections").Item(i).Attributes("SQLFilesCertFile") IsNot Nothing) Then
                                ixlezaConnection.SQLFilesCertFile = Trim(xml.SelectSingleNode("Ixleza.VirtualPrintServer").SelectNodes("IxlezaConnections").Item(i).Attributes("SQLFilesCertFile").Value & "")
                            Else
                                ixlezaConnection.SQLFilesCertFile = ""
                            End If

                        End If
                    Else
                        ' A missing DBFilesSame mirrors the data-database values exactly as the
                        ' True branch does, so both paths leave every Files* field equal to its
                        ' data-database counterpart.
                        ixlezaConnection.SQLFilesSameasDataDB = True
                        ixlezaConnection.SQLFilesServer = ixlezaConnection.SQLServer
                        ixlezaConnection.SQLFilesPort = ixlezaConnection.SQLPort
                        ixlezaConnection.SQLFilesDatabase = ixlezaConnection.SQLDatabase
                        ixlezaConnection.SQLFilesUser = ixlezaConnection.SQLUser
                        ixlezaConnection.SQLFilesPass = ixlezaConnection.SQLPass
                        ixlezaConnection.SQLFilesUseIxlezaSSL = ixlezaConnection.SQLUseIxlezaSSL
                        ixlezaConnection.SQLFilesCertFile = ixlezaConnection.SQLCertFile
                    End If

                    If (xml.SelectSingleNode("Ixleza.VirtualPrintServer").SelectNodes("IxlezaConnections").Item(i).Attributes("DMSFolder") IsNot Nothing) Then
                        ixlezaConnection.DMSFolder = xml.SelectSingleNode("Ixleza.VirtualPrintServer").SelectNodes("IxlezaConnections").Item(i).Attributes("DMSFolder").Value
                    Else
                        ixlezaConnection.DMSFolder = ""
                    End If

                    If (xml.SelectSingleNode("Ixleza.VirtualPrintServer").SelectNodes("IxlezaConnections").Item(i).Attributes("DMSAutoRun") IsNot Nothing) Then
                        ' The file attribute is DMSAutoRun, but it fills DMSAttachmentRun;
                        ' SaveServerSettings writes that same property back under the DMSAutoRun
                        ' name.
                        ixlezaConnection.DMSAttachmentRun = CBool(xml.SelectSingleNode("Ixleza.VirtualPrintServer").SelectNodes("IxlezaConnections").Item(i).Attributes("DMSAutoRun").Value)
                    Else
                        ixlezaConnection.DMSAttachmentRun = False
                    End If

                    If (xml.SelectSingleNode("Ixleza.VirtualPrintServer").SelectNodes("IxlezaConnections").Item(i).Attributes("AdobeAcrobatPath") IsNot Nothing) Then
                        ixlezaConnection.AdobeAcrobatPath = xml.SelectSingleNode("Ixleza.VirtualPrintServer").SelectNodes("IxlezaConnections").Item(i).Attributes("AdobeAcrobatPath").Value
                    Else
                        ixlezaConnection.AdobeAcrobatPath = ""
                    End If

                    If (xml.SelectSingleNode("Ixleza.VirtualPrintServer").SelectNodes("IxlezaConnections").Item(i).Attributes("AdobeAcrobatNoPrint") IsNot Nothing) Then
                        ixlezaConnection.AdobeAcrobatNoPrint = CBool(xml.SelectSingleNode("Ixleza.VirtualPrintServer").SelectNodes("IxlezaConnections").Item(i).Attributes("AdobeAcrobatNoPrint").Value)
                    Else
                        ixlezaConnection.AdobeAcrobatNoPrint = False
                    End If

                    ' The attribute name PoolMaximumSize maps to SQLPoolMaximumSize. A missing
                    ' attribute gives 15, while an empty one gives 0 through Val.
                    If (xml.SelectSingleNode("Ixleza.VirtualPrintServer").SelectNodes("IxlezaConnections").Item(i).Attributes("PoolMaximumSize") IsNot Nothing) Then
                        ixlezaConnection.SQLPoolMaximumSize = CInt(Val(xml.SelectSingleNode("Ixleza.VirtualPrintServer").SelectNodes("IxlezaConnections").Item(i).Attributes("PoolMaximumSize").Value))
                    Else
                        ixlezaConnection.SQLPoolMaximumSize = 15
                    End If

                    ' The default repeat count is 5 and the default sleep time is 1. As with the
                    ' pool size, an empty value yields 0 rather than the default.
                    If (xml.SelectSingleNode("Ixleza.VirtualPrintServer").SelectNodes("IxlezaConnections").Item(i).Attributes("PrintRepeatCount") IsNot Nothing) Then
                        ixlezaConnection.PrintRepeatCount = CInt(Val(xml.SelectSingleNode("Ixleza.VirtualPrintServer").SelectNodes("IxlezaConnections").Item(i).Attributes("PrintRepeatCount").Value))
                    Else
                        ixlezaConnection.PrintRepeatCount = 5
                    End If

                    If (xml.SelectSingleNode("Ixleza.VirtualPrintServer").SelectNodes("IxlezaConnections").Item(i).Attributes("PrintRepeatSleepTime") IsNot Nothing) Then
                        ixlezaConnection.PrintRepeatSleepTime = CInt(Val(xml.SelectSingleNode("Ixleza.VirtualPrintServer").SelectNodes("IxlezaConnections").Item(i).Attributes("PrintRepeatSleepTime").Value))
                    Else
                        ixlezaConnection.PrintRepeatSleepTime = 1
                    End If

                    ' A missing TopSelect gives 1; SaveServerSettings always writes it.
                    If (xml.SelectSingleNode("Ixleza.VirtualPrintServer").SelectNodes("IxlezaConnections").Item(i).Attributes("TopSelect") IsNot Nothing) Then
                        ixlezaConnection.TopSelect = CInt(Val(xml.SelectSingleNode("Ixleza.VirtualPrintServer").SelectNodes("IxlezaConnections").Item(i).Attributes("TopSelect").Value))
                    Else
                        ixlezaConnection.TopSelect = 1
                    End If

                    ' The connection is added only when the collection's default member, given
                    ' this GUID, yields False.
                    If Not serverSettings.IxlezaConnections(ixlezaConnection.GUID) Then
                        serverSettings.IxlezaConnections.Add(ixlezaConnection)
                    End If

                Next

            End If

            ' This is reached only when every connection parsed without an exception.
            LoadServerSettings = serverSettings

        Catch ex As Exception
            ' The fallback values match each per-attribute default above and contain no
            ' connections, so a corrupt file and an empty file produce the same settings apart
            ' from the final flag.
            LoadServerSettings = New ServerSettings(True, True, False, "", 2, "", False, "", False, "", False)
        End Try

    End Function

    ''' <summary>
    ''' Writes Current.ServerSettings to config.cfg, replacing the whole file. It has no Try, so a
    ''' failed write surfaces to the caller, and it must run after Current.ServerSettings has been
    ''' set.
    ''' </summary>
    Public Shared Sub SaveServerSettings()

        Dim xml As New Xml.XmlDocument
        Dim node As Xml.XmlNode
        Dim attribute As Xml.XmlAttribute

        ' Generate XML declaration. XML deklarace není nutná, ale je vhodné ji uvést.
        Dim declaration As Xml.XmlDeclaration = xml.CreateXmlDeclaration("1.0", Nothing, Nothing)
        ' The declaration is passed no encoding, so XmlDocument.Save chooses the encoding of the
        ' written file.
        xml.AppendChild(declaration)
        ' Generate root element.
        Dim root As Xml.XmlElement = xml.CreateElement("Ixleza.VirtualPrintServer")
        xml.AppendChild(root)

        ' Save the server settings
        node = xml.CreateElement("Settings")
        ' The loader finds this element with SelectSingleNode("Settings") directly under the root,
        ' so its name and position must stay as they are.
        root.AppendChild(node)

        attribute = xml.CreateAttribute("StartMinimized")
        ' CStr of a Boolean gives "True" or "False", which CBool reads back on load.
        attribute.Value = CStr(Current.ServerSettings.StartMinimized)
        node.Attributes.Append(attribute)
        attribute = xml.CreateAttribute("AutoCreateMappings")
        attribute.Value = CStr(Current.ServerSettings.AutoCreateMappings)
        node.Attributes.Append(attribute)
        attribute = xml.CreateAttribute("PrintCopySeparately")
        attribute.Value = CStr(Current.ServerSettings.PrintCopySeparately)
        node.Attributes.Append(attribute)
        attribute = xml.CreateAttribute("ServerDescription")
        attribute.Value = Current.ServerSettings.ServerDescription
        node.Attributes.Append(attribute)
        attribute = xml.CreateAttribute("TimerInterval")
        attribute.Value = CStr(Current.ServerSettings.TimerInterval)
        node.Attributes.Append(attribute)

        Dim pomocna As String = Current.ServerSettings.DataFolderPath
        attribute = xml.CreateAttribute("DataFolderPath")
        ' When the folder equals the application directory, it is stored as empty text. For
        ' example, with the executable in C:\App and DataFolderPath C:\App, the file gets
        ' DataFolderPath="", while D:\Data is written as is.
        If pomocna <> My.Application.Info.DirectoryPath Then
            attribute.Value = pomocna
        Else
            attribute.Value = ""
        End If

        node.Attributes.Append(attribute)
        attribute = xml.CreateAttribute("SaveLogToFile")
        attribute.Value = CStr(Current.ServerSettings.SaveLogToFile)
        node.Attributes.Append(attribute)
        attribute = xml.CreateAttribute("AlternativniIdentifikator")
        attribute.Value = Current.ServerSettings.AlternativniIdentifikator
        node.Attributes.Append(attribute)

        attribute = xml.CreateAttribute("SaveLastPrinter")
        attribute.Value = CStr(Current.ServerSettings.SaveLastPrinter)
        node.Attributes.Append(attribute)
        attribute = xml.CreateAttribute("LastPrinter")
        attribute.Value = Current.ServerSettings.LastPrinter
        node.Attributes.Append(attribute)

        ' Save the connections
        If (Current.ServerSettings.IxlezaConnections.Pocet > 0) Then

            Dim i As Integer = 0

            ' IxlezaConnectionByIndex is walked one-based, from 1 to Pocet. With Pocet 3, indexes
            ' 1, 2 and 3 are written, in that order.
            For i = 1 To Current.ServerSettings.IxlezaConnections.Pocet
                ' Each connection gets its own element under the root, all sharing the name the
                ' loader selects with SelectNodes.
                node = xml.CreateElement("IxlezaConnections")
                root.AppendChild(node)

                attribute = xml.CreateAttribute("Nazev")
                attribute.Value = Current.ServerSettings.IxlezaConnections.IxlezaConnectionByIndex(i).Nazev
                node.Attributes.Append(attribute)
                attribute = xml.CreateAttribute("GUID")
                attribute.Value = Current.ServerSettings.IxlezaConnections.IxlezaConnectionByIndex(i).GUID
                node.Attributes.Append(attribute)
                attribute = xml.CreateAttribute("SQLServer")
                attribute.Value = Current.ServerSettings.IxlezaConnections.IxlezaConnectionByIndex(i).SQLServer
                node.Attributes.Append(attribute)
                attribute = xml.CreateAttribute("SQLPort")
                attribute.Value = CStr(Current.ServerSettings.IxlezaConnections.IxlezaConnectionByIndex(i).SQLPort)
                node.Attributes.Append(attribute)
                attribute = xml.CreateAttribute("SQLDatabase")
                attribute.Value = Current.ServerSettings.IxlezaConnections.IxlezaConnectionByIndex(i).SQLDatabase
                node.Attributes.Append(attribute)
                attribute = xml.CreateAttribute("SQLUser")
                attribute.Value = Current.ServerSettings.IxlezaConnections.IxlezaConnectionByIndex(i).SQLUser
                node.Attributes.Append(attribute)
                attribute = xml.CreateAttribute("SQLPass")
                ' Passwords are stored through Crypto.Encrypt. LoadServerSettings reverses this
                ' with Crypto.Decrypt and the same key argument, so both calls must change
                ' together.
                attribute.Value = Crypto.Encrypt(Current.ServerSettings.IxlezaConnections.IxlezaConnectionByIndex(i).SQLPass, "ENCRYPTION_KEY_PLACEHOLDER")
                node.Attributes.Append(attribute)

                attribute = xml.CreateAttribute("SQLUseIxlezaSSL")
                attribute.Value = CStr(Current.ServerSettings.IxlezaConnections.IxlezaConnectionByIndex(i).SQLUseIxlezaSSL)
                node.Attributes.Append(attribute)

                attribute = xml.CreateAttribute("SQLCertFile")
                attribute.Value = Current.ServerSettings.IxlezaConnections.IxlezaConnectionByIndex(i).SQLCertFile
                node.Attributes.Append(attribute)

                attribute = xml.CreateAttribute("Neaktivni")
                attribute.Value = CStr(Current.ServerSettings.IxlezaConnections.IxlezaConnectionByIndex(i).Neaktivni)
                node.Attributes.Append(attribute)

                ' The SQLFiles* attributes are written even when DBFilesSame is True, in which
                ' case the loader ignores them and copies the data-database values.
                attribute = xml.CreateAttribute("SQLFilesServer")
                attribute.Value = Current.ServerSettings.IxlezaConnections.IxlezaConnectionByIndex(i).SQLFilesServer
                node.Attributes.Append(attribute)
                attribute = xml.CreateAttribute("SQLFilesPort")
                attribute.Value = CStr(Current.ServerSettings.IxlezaConnections.IxlezaConnectionByIndex(i).SQLFilesPort)
                node.Attributes.Append(attribute)
                attribute = xml.CreateAttribute("SQLFilesDatabase")
                attribute.Value = Current.ServerSettings.IxlezaConnections.IxlezaConnectionByIndex(i).SQLFilesDatabase
                node.Attributes.Append(attribute)
                attribute = xml.CreateAttribute("SQLFilesUser")
                attribute.Value = Current.ServerSettings.IxlezaConnections.IxlezaConnectionByIndex(i).SQLFilesUser
                node.Attributes.Append(attribute)
                attribute = xml.CreateAttribute("SQLFilesPass")
                attribute.Value = Crypto.Encrypt(Current.ServerSettings.IxlezaConnections.IxlezaConnectionByIndex(i).SQLFilesPass, "ENCRYPTION_KEY_PLACEHOLDER")
                node.Attributes.Append(attribute)

                attribute = xml.CreateAttribute("SQLFilesUseIxlezaSSL")
                attribute.Value = CStr(Current.ServerSettings.IxlezaConnections.IxlezaConnectionByIndex(i).SQLFilesUseIxlezaSSL)
                node.Attributes.Append(attribute)

                attribute = xml.CreateAttribute("SQLFilesCertFile")
                attribute.Value = Current.ServerSettings.IxlezaConnections.IxlezaConnectionByIndex(i).SQLFilesCertFile
                node.Attributes.Append(attribute)

                ' The property SQLFilesSameasDataDB is stored under the name DBFilesSame, which is
                ' the name the loader checks.
                attribute = xml.CreateAttribute("DBFilesSame")
                attribute.Value = CStr(Current.ServerSettings.IxlezaConnections.IxlezaConnectionByIndex(i).SQLFilesSameasDataDB)
                node.Attributes.Append(attribute)
                attribute = xml.CreateAttribute("DMSFolder")
                attribute.Value = Current.ServerSettings.IxlezaConnections.IxlezaConnectionByIndex(i).DMSFolder
                node.Attributes.Append(attribute)

                ' SQLPoolMaximumSize is stored as PoolMaximumSize, and DMSAttachmentRun further
                ' down is stored as DMSAutoRun. These names must match the loader's attribute
                ' lookups.
                attribute = xml.CreateAttribute("PoolMaximumSize")
                attribute.Value = CStr(Current.ServerSettings.IxlezaConnections.IxlezaConnectionByIndex(i).SQLPoolMaximumSize)
                node.Attributes.Append(attribute)

                attribute = xml.CreateAttribute("PrintRepeatCount")
                attribute.Value = CStr(Current.ServerSettings.IxlezaConnections.IxlezaConnectionByIndex(i).PrintRepeatCount)
                node.Attributes.Append(attribute)

                attribute = xml.CreateAttribute("PrintRepeatSleepTime")
                attribute.Value = CStr(Current.ServerSettings.IxlezaConnections.IxlezaConnectionByIndex(i).PrintRepeatSleepTime)
                node.Attributes.Append(attribute)

                attribute = xml.CreateAttribute("DMSAutoRun")
                attribute.Value = CStr(Current.ServerSettings.IxlezaConnections.IxlezaConnectionByIndex(i).DMSAttachmentRun)
                node.Attributes.Append(attribute)

                attribute = xml.CreateAttribute("AdobeAcrobatPath")
                attribute.Value = Current.ServerSettings.IxlezaConnections.IxlezaConnectionByIndex(i).AdobeAcrobatPath
                node.Attributes.Append(attribute)
                attribute = xml.CreateAttribute("AdobeAcrobatNoPrint")
                attribute.Value = CStr(Current.ServerSettings.IxlezaConnections.IxlezaConnectionByIndex(i).AdobeAcrobatNoPrint)
                node.Attributes.Append(attribute)
                attribute = xml.CreateAttribute("TopSelect")
                attribute.Value = CStr(Current.ServerSettings.IxlezaConnections.IxlezaConnectionByIndex(i).TopSelect)
                node.Attributes.Append(attribute)

            Next i

        End If

        ' Save the XML file
        xml.Save(My.Application.Info.DirectoryPath & "\config.cfg")
    End Sub

    ''' <summary>
    ''' Returns the report definitions stored for the connection with this GUID. A missing file, a
    ''' missing Definitions element, or any entry that fails to parse gives an empty
    ''' ReportDefinitions rather than an exception.
    ''' </summary>
    Public Shared Function LoadReportDefinitions(ByVal GUID As String) As ReportDefinitions

        Dim xml As New Xml.XmlDocument

        ' The path is DataFolderPath, then the GUID folder, then definitions.cfg. For example,
        ' D:\Data with GUID abc gives D:\Data\abc\definitions.cfg. This depends on
        ' Current.ServerSettings already being set.
        Try
            ' Load the XML file
            xml.Load(Current.ServerSettings.DataFolderPath & "\" & GUID & "\definitions.cfg")

            ' Create new report definitions
            Dim reportDefinitions As New ReportDefinitions()

            ' Load the definitions
            Dim i As Integer = 0

            ' The bound is Count - 1 because XmlNodeList is zero-based. A Definitions element with
            ' no Definition children gives an empty collection without an error.
            For i = 0 To xml.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Definitions").SelectNodes("Definition").Count - 1
                ' The dd.MM.yyyy text written by SaveReportDefinitions is parsed in that exact
                ' day-first form, whatever the current culture. An entry that does not match
                ' throws, and all definitions are lost to the fallback.
                reportDefinitions.Add(New ReportDefinition(CInt(xml.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Definitions").SelectNodes("Definition").Item(i).Attributes("IDReport").Value), Date.ParseExact(xml.SelectSingleNode("Ixleza.VirtualPrintServer").SelectSingleNode("Definitions").SelectNodes("Definition").Item(i).Attributes("TimeStamp").Value, "dd.MM.yyyy HH:mm:ss", Global.System.Globalization.CultureInfo.InvariantCulture)))
            Next

            ' This is reached only when every entry was parsed, so the result is either all
            ' definitions or, through the Catch, none.
            LoadReportDefinitions = reportDefinitions

        Catch ex As Exception
            ' An empty collection is returned here, so a caller cannot distinguish a failed read
            ' from a file that has no definitions.
            LoadReportDefinitions = New ReportDefinitions

        End Try

    End Function

    ''' <summary>
    ''' Writes the report definitions of the connection with this GUID to its definitions.cfg,
    ''' replacing the file. It requires IxlezaConnectionByKey(GUID) to exist and the GUID subfolder
    ''' to be present under the data folder; it has no Try, so failures reach the caller.
    ''' </summary>
    Public Shared Sub SaveReportDefinitions(ByVal GUID As String)

        Dim xml As New Xml.XmlDocument
        Dim node As Xml.XmlNode
        Dim attribute As Xml.XmlAttribute

        ' Generate XML declaration. XML deklarace není nutná, ale je vhodné ji uvést.
        Dim declaration As Xml.XmlDeclaration = xml.CreateXmlDeclaration("1.0", Nothing, Nothing)
        xml.AppendChild(declaration)

        ' Generate root element.
        Dim root As Xml.XmlElement = xml.CreateElement("Ixleza.VirtualPrintServer")
        xml.AppendChild(root)

        ' Save the definitions
        node = xml.CreateElement("Definitions")

        ' ReportDefinitions is indexed one-based here, from 1 to Count. With Count 0 the loop body
        ' never runs, and an empty Definitions element is still written.
        Dim i As Integer = 1

        For i = 1 To Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(GUID).ReportDefinitions.Count
            Dim definition As Xml.XmlNode = xml.CreateElement("Definition")
            attribute = xml.CreateAttribute("IDReport")
            ' IDReport is written with CStr and read back with CInt, so it round-trips as an
            ' Integer.
            attribute.Value = CStr(Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(GUID).ReportDefinitions(i).IDReport)
            definition.Attributes.Append(attribute)
            attribute = xml.CreateAttribute("TimeStamp")
            ' The pattern puts a two-digit day first, then the month and a four-digit year, then a
            ' 24-hour time. It must stay identical to the pattern passed to Date.ParseExact in
            ' LoadReportDefinitions, or every entry will fail to load.
            attribute.Value = Format(Current.ServerSettings.IxlezaConnections.IxlezaConnectionByKey(GUID).ReportDefinitions(i).TimeStamp, "dd.MM.yyyy HH:mm:ss")
            definition.Attributes.Append(attribute)
            ' Definition elements are appended in index order, and the loader reads them back in
            ' that same document order.
            node.AppendChild(definition)
        Next

        ' The Definitions element is attached only after all of its children have been added; the
        ' loader requires it directly under the root.
        root.AppendChild(node)

        ' Save the XML file
        xml.Save(Current.ServerSettings.DataFolderPath & "\" & GUID & "\definitions.cfg")
    End Sub
End Class
End Namespace
