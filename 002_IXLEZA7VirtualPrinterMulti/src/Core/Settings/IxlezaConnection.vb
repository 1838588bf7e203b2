' Holds the stored settings for one connection: a name and GUID, a primary SQL database, a second
' "files" database with its own server, credentials and SSL options, a pool size, DMS and Acrobat
' options, print retry values, and references to printer mappings, report definitions and SSL
' tunnel objects. Every public property is a plain get/set over a private field that starts with a
' default. No setter validates, converts or raises events. Nothing links one property to another,
' so any rule tying them together, such as the files-database flag, has to be applied by the code
' that reads them.
Option Explicit On

Imports IXLEZA._7.VirtualPrinterMulti.Core.Settings

Namespace Core.Settings
Public Class IxlezaConnection
    ''' <summary>
    ''' Identity of the connection entry; both default to empty strings and are stored as given,
    ''' with no format check on the GUID text.
    ''' </summary>
    Private iNazev As String = ""
    Private iGUID As String = ""

    ''' <summary>
    ''' Primary database settings. The port defaults to 1433, the standard SQL Server port, and
    ''' nothing here validates these values, so an empty server name or a zero or negative port is
    ''' accepted as is.
    ''' </summary>
    Private iSQLServer As String = ""
    Private iSQLPort As Integer = 1433
    Private iSQLDatabase As String = ""
    Private iSQLUser As String = ""
    Private iSQLPass As String = ""
    ''' <summary>
    ''' The SSL flag and the certificate path are independent fields, so setting the flag with an
    ''' empty certificate path is not rejected here.
    ''' </summary>
    Private iSQLUseIxlezaSSL As Boolean = False
    Private iSQLCertFile As String = ""

    ''' <summary>
    ''' Second set of database settings that mirrors the primary set field by field, including the
    ''' same 1433 default port.
    ''' </summary>
    Private iSQLFilesServer As String = ""
    Private iSQLFilesPort As Integer = 1433
    Private iSQLFilesDatabase As String = ""
    Private iSQLFilesUser As String = ""
    Private iSQLFilesPass As String = ""
    Private iSQLFilesUseIxlezaSSL As Boolean = False
    Private iSQLFilesCertFile As String = ""
    ''' <summary>
    ''' Defaults to True and is exposed as SQLFilesSameasDataDB, not under a name matching this
    ''' field. The flag does not make the SQLFiles properties return the primary values; they keep
    ''' whatever was stored, so a reader must check this flag itself before choosing which set to
    ''' use.
    ''' </summary>
    Private iDBFilesSame As Boolean = True


    ''' <summary>
    ''' Defaults to 15 and is stored without any range check, so zero or negative values pass
    ''' through unchanged.
    ''' </summary>
    Private iSQLPoolMaximumSize As Integer = 15

    Private iDMSFolder As String = ""
    Private iDMSAttachmentRun As Boolean = False

    Private iAdobeAcrobatPath As String = ""
    Private iAdobeAcrobatNoPrint As Boolean = False
    ''' <summary>
    ''' Defaults are 5 and 1; the class attaches no unit to the sleep value and applies no lower
    ''' bound to either value.
    ''' </summary>
    Private iPrintRepeatCount As Integer = 5
    Private iPrintRepeatSleepTime As Integer = 1
    Private iNeaktivni As Boolean = False
    ''' <summary>
    ''' Neither object is created here, so PrinterMappings and ReportDefinitions return Nothing
    ''' until a caller assigns them; callers must assign or check them before use.
    ''' </summary>
    Private iPrinterMappings As InterfaceDefinition.ClassesVirtualPrintServer.PrinterMappings
    Private iReportDefinitions As ReportDefinitions
    ''' <summary>
    ''' Tunnel references for the primary and files databases, Nothing by default; this class only
    ''' holds the references and never opens, stops or disposes a tunnel.
    ''' </summary>
    Private iSSLTunnel As IXLEZA.SSLTunnel.Core.SSLTunnel = Nothing
    Private iSSLTunnelFiles As IXLEZA.SSLTunnel.Core.SSLTunnel = Nothing

    ''' <summary>
    ''' Kept separate from SQLServer/SQLPort and SQLFilesServer/SQLFilesPort, and nothing in this
    ''' class fills them from those settings. Their ports start at -1, not 1433, so until a value is
    ''' assigned the port reads -1.
    ''' </summary>
    Private iCon_SQLServer As String = ""
    Private iCon_SQLServerPort As Integer = -1

    Private iCon_SQLServerFiles As String = ""
    Private iCon_SQLServerFilesPort As Integer = -1

    ''' <summary>
    ''' TopSelect starts at -1 and Process at True; both are plain stored values with no checks.
    ''' </summary>
    Private iTopSelect As Integer = -1
    Private iProcess As Boolean = True

    Public Property Nazev As String
        Set(value As String)
            iNazev = value
        End Set
        Get
            Return iNazev
        End Get
    End Property

    Public Property GUID As String
        Set(value As String)
            iGUID = value
        End Set
        Get
            Return iGUID
        End Get
    End Property

    Public Property SQLServer As String
        Set(value As String)
            iSQLServer = value
        End Set
        Get
            Return iSQLServer
        End Get
    End Property

    Public Property SQLPort As Integer
        Set(value As Integer)
            iSQLPort = value
        End Set
        Get
            Return iSQLPort
        End Get
    End Property

    Public Property SQLDatabase As String
        Set(value As String)
            iSQLDatabase = value
        End Set
        Get
            Return iSQLDatabase
        End Get
    End Property

    Public Property SQLUser As String
        Set(value As String)
            iSQLUser = value
        End Set
        Get
            Return iSQLUser
        End Get
    End Property

    Public Property SQLPass As String
        Set(value As String)
            iSQLPass = value
        End Set
        Get
            Return iSQLPass
        End Get
    End Property

	Public Property SQLUseIxlezaSSL As Boolean
		Set(value As Boolean)
			iSQLUseIxlezaSSL = value
		End Set
		Get
			Return iSQLUseIxlezaSSL
		End Get
	End Property

	Public Property SQLCertFile As String
		Set(value As String)
			iSQLCertFile = value
		End Set
		Get
			Return iSQLCertFile
		End Get
	End Property

    Public Property SQLFilesServer As String
        Set(value As String)
            iSQLFilesServer = value
        End Set
        Get
            Return iSQLFilesServer
        End Get
    End Property

    Public Property SQLFilesPort As Integer
        Set(value As Integer)
            iSQLFilesPort = value
        End Set
        Get
            Return iSQLFilesPort
        End Get
    End Property

    Public Property SQLFilesDatabase As String
        Set(value As String)
            iSQLFilesDatabase = value
        End Set
        Get
            Return iSQLFilesDatabase
        End Get
    End Property

    Public Property SQLFilesUser As String
        Set(value As String)
            iSQLFilesUser = value
        End Set
        Get
            Return iSQLFilesUser
        End Get
    End Property

    Public Property SQLFilesPass As String
        Set(value As String)
            iSQLFilesPass = value
        End Set
        Get
            Return iSQLFilesPass
        End Get
    End Property

    Public Property SQLFilesUseIxlezaSSL As Boolean
        Set(value As Boolean)
            iSQLFilesUseIxlezaSSL = value
        End Set
        Get
            Return iSQLFilesUseIxlezaSSL
        End Get
    End Property

    Public Property SQLFilesCertFile As String
        Set(value As String)
            iSQLFilesCertFile = value
        End Set
        Get
            Return iSQLFilesCertFile
        End Get
    End Property

    ''' <summary>
    ''' Backed by iDBFilesSame; see that field for what the flag does and does not change.
    ''' </summary>
    Public Property SQLFilesSameasDataDB As Boolean
        Set(value As Boolean)
            iDBFilesSame = value
        End Set
        Get
            Return iDBFilesSame
        End Get
    End Property

    Public Property SQLPoolMaximumSize As Integer
        Set(value As Integer)
            iSQLPoolMaximumSize = value
        End Set
        Get
            Return iSQLPoolMaximumSize
        End Get
    End Property

    Public Property Neaktivni As Boolean
        Set(value As Boolean)
            iNeaktivni = value
        End Set
        Get
            Return iNeaktivni
        End Get
    End Property

    Public Property DMSFolder As String
        Set(value As String)
            iDMSFolder = value
        End Set
        Get
            Return iDMSFolder
        End Get
    End Property

    Public Property DMSAttachmentRun As Boolean
        Set(value As Boolean)
            iDMSAttachmentRun = value
        End Set
        Get
            Return iDMSAttachmentRun
        End Get
    End Property

    Public Property AdobeAcrobatPath As String
        Set(value As String)
            iAdobeAcrobatPath = value
        End Set
        Get
            Return iAdobeAcrobatPath
        End Get
    End Property

    Public Property AdobeAcrobatNoPrint As Boolean
        Set(value As Boolean)
            iAdobeAcrobatNoPrint = value
        End Set
        Get
            Return iAdobeAcrobatNoPrint
        End Get
    End Property

    Public Property PrintRepeatCount As Integer
        Set(value As Integer)
            iPrintRepeatCount = value
        End Set
        Get
            Return iPrintRepeatCount
        End Get
    End Property

    Public Property PrintRepeatSleepTime As Integer
        Set(value As Integer)
            iPrintRepeatSleepTime = value
        End Set
        Get
            Return iPrintRepeatSleepTime
        End Get
    End Property

	Public Property PrinterMappings As InterfaceDefinition.ClassesVirtualPrintServer.PrinterMappings
        Set(value As InterfaceDefinition.ClassesVirtualPrintServer.PrinterMappings)
            iPrinterMappings = value
        End Set
        Get
            Return iPrinterMappings
        End Get
    End Property

    Public Property ReportDefinitions As ReportDefinitions
        Set(value As ReportDefinitions)
            iReportDefinitions = value
        End Set
        Get
            Return iReportDefinitions
        End Get
    End Property

    ''' <summary>
    ''' Assigning a new value or Nothing only replaces the reference; the earlier tunnel object is
    ''' not stopped or disposed by this setter.
    ''' </summary>
    Public Property SSLTunnel As IXLEZA.SSLTunnel.Core.SSLTunnel
        Set(value As IXLEZA.SSLTunnel.Core.SSLTunnel)
            iSSLTunnel = value
        End Set
        Get
            Return iSSLTunnel
        End Get
	End Property

	''' <summary>
	''' Behaves like SSLTunnel but holds the files database's tunnel, so the two references can
	''' point to different objects or to the same one.
	''' </summary>
	Public Property SSLTunnelFiles As IXLEZA.SSLTunnel.Core.SSLTunnel
		Set(value As IXLEZA.SSLTunnel.Core.SSLTunnel)
			iSSLTunnelFiles = value
		End Set
		Get
			Return iSSLTunnelFiles
		End Get
	End Property

    Public Property Con_SQLServer As String
        Set(value As String)
            iCon_SQLServer = value
        End Set
        Get
            Return iCon_SQLServer
        End Get
    End Property

    Public Property Con_SQLServerPort As Integer
        Set(value As Integer)
            iCon_SQLServerPort = value
        End Set
        Get
            Return iCon_SQLServerPort
        End Get
    End Property

    Public Property Con_SQLServerFiles As String
        Set(value As String)
            iCon_SQLServerFiles = value
        End Set
        Get
            Return iCon_SQLServerFiles
        End Get
    End Property

    Public Property Con_SQLServerFilesPort As Integer
        Set(value As Integer)
            iCon_SQLServerFilesPort = value
        End Set
        Get
            Return iCon_SQLServerFilesPort
        End Get
    End Property

    Public Property TopSelect As Integer
        Set(value As Integer)
            iTopSelect = value
        End Set
        Get
            Return iTopSelect
        End Get
    End Property

    Public Property Process As Boolean
        Set(value As Boolean)
            iProcess = value
        End Set
        Get
            Return iProcess
        End Get
    End Property

End Class
End Namespace
