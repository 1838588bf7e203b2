' Holds report settings. ReportDefinitions is a keyed set of ReportDefinition entries, each a
' report ID plus a timestamp, and Report carries one report's queries, copy count, page range,
' target printer and raw file data. ReportDefinitions stores its entries in a VB Collection under
' the key "K_" followed by the ID, so Add, Contains, ItembyIDReport and Delete all build that same
' key, while Item reads by position. Both data classes are fixed after construction, except
' Report.Name.
Namespace Core.Settings
Public Class ReportDefinitions
	''' <summary>
	''' Keys are formed as "K_" &amp; ID, so report 42 is stored under "K_42". The prefix makes
	''' every lookup a string-key lookup, because passing an Integer to Collection.Item would select
	''' by position instead.
	''' </summary>
	Private iCol As New Collection

	Public Sub Add(Report As ReportDefinition)
		' A duplicate ID is ignored without error, so the first definition added keeps its
		' timestamp; to replace an entry, call Delete first.
		If Not iCol.Contains("K_" & Report.IDReport) Then
			iCol.Add(Report, "K_" & Report.IDReport)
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

	Default Public ReadOnly Property Item(Index As Integer) As ReportDefinition
		Get
			' Positional access: the Collection is 1-based, so valid indexes run from 1 to Count,
			' in insertion order.
			Return CType(iCol.Item(Index), ReportDefinition)
		End Get
	End Property

	Public ReadOnly Property ItembyIDReport(ID_Report As Integer) As ReportDefinition
		Get
			' Collection.Item throws when no entry has this ID, so call Contains first when the ID
			' may be absent.
			Return CType(iCol.Item("K_" & ID_Report), ReportDefinition)
		End Get
	End Property

	''' <summary>
	''' The parameter has no declared type, so any value whose text matches the ID builds the same
	''' key; an ID that is not present is a no-op.
	''' </summary>
	Public Sub Delete(ID_Report)
		If iCol.Contains("K_" & ID_Report) Then
			iCol.Remove("K_" & ID_Report)
		End If 
	End Sub

End Class

Public Class ReportDefinition
	Private iIDReport As Integer = -1
	''' <summary>
	''' The Now default is always overwritten, because the constructor is the only way to build an
	''' instance and it sets both fields.
	''' </summary>
	Private iTimeStamp As Date = Now

	Public ReadOnly Property IDReport As Integer
		Get
			Return iIDReport
		End Get
	End Property

	Public ReadOnly Property TimeStamp As Date
		Get
			Return iTimeStamp
		End Get
	End Property

	Public Sub New(_IDReport As Integer, _TimeStamp As Date)
		iIDReport = _IDReport
		iTimeStamp = _TimeStamp
	End Sub

End Class


Public Class Report
	Private iPrintCopyType As InterfaceDefinition.ClassesVirtualPrintServer.Enums.PrintCopyTypes = InterfaceDefinition.ClassesVirtualPrintServer.Enums.PrintCopyTypes.RAWPrint
	Private iID As Integer = -1
	Private iIDReport As Integer = -1
	Private iName As String = ""
	Private iQry As String = ""
	Private iQry2 As String = ""
	Private iQry3 As String = ""
	Private iQry4 As String = ""
	Private iQry5 As String = ""
	Private iCopies As Integer = -1
	Private iQryType As Core.Enums.QryType = Core.Enums.QryType.Vychozi
	Private iStartPage As Integer = 1
	Private iEndPage As Integer = 1
	Private iTargetPrinter As String = ""
	Private iRAWFileData As String = ""

	Public ReadOnly Property RAWFileData As String
		Get
			Return iRAWFileData
		End Get
	End Property

	Public ReadOnly Property TargetPrinter As String
		Get
			Return iTargetPrinter
		End Get
	End Property

	Public ReadOnly Property ID As Integer
		Get
			Return iID
		End Get
	End Property

	Public ReadOnly Property IDReport As Integer
		Get
			Return iIDReport
		End Get
	End Property

	Public Property Name As String
		Get
			Return iName
		End Get
		Set(value As String)
			iName = value
		End Set
	End Property

	Public ReadOnly Property Qry As String
		Get
			Return iQry
		End Get
	End Property

	Public ReadOnly Property Qry2 As String
		Get
			Return iQry2
		End Get
	End Property

	Public ReadOnly Property Qry3 As String
        Get
            Return iQry3
        End Get
    End Property

    Public ReadOnly Property Qry4 As String
        Get
            Return iQry4
        End Get
    End Property

    Public ReadOnly Property Qry5 As String
        Get
            Return iQry5
        End Get
    End Property

    Public ReadOnly Property Copies As Integer
		Get
			Return iCopies
		End Get
	End Property

	Public ReadOnly Property QryType As Core.Enums.QryType
		Get
			Return iQryType
		End Get
	End Property

	Public ReadOnly Property StartPage As Integer
        Get
            Return iStartPage
        End Get
    End Property

    Public ReadOnly Property EndPage As Integer
        Get
            Return iEndPage
        End Get
    End Property

    ''' <summary>
    ''' Leaves every default in place: IDs and Copies at -1, pages 1 to 1 and empty strings. Only
    ''' Name has a setter, so the other values of such an instance cannot be filled in afterwards.
    ''' </summary>
    Public Sub New()
	End Sub

	''' <summary>
	''' Copies each argument into its field unchanged; StartPage and EndPage are not checked against
	''' each other or against Copies.
	''' </summary>
	Public Sub New(_ID As Integer, _IDReport As Integer, _Name As String, _Qry As String, _Qry2 As String, _Qry3 As String, _Qry4 As String, _Qry5 As String, _Copies As Integer, _QryType As Core.Enums.QryType, _StartPage As Integer, _EndPage As Integer, _TargerPrinter As String, _RAWFileData As String)
		iID = _ID
		iIDReport = _IDReport
		iName = _Name
		iQry = _Qry
		iQry2 = _Qry2
		iQry3 = _Qry3
		iQry4 = _Qry4
		iQry5 = _Qry5
		iCopies = _Copies
		iQryType = _QryType
		iStartPage = _StartPage
		iEndPage = _EndPage
		iTargetPrinter = _TargerPrinter
		iRAWFileData = _RAWFileData
	End Sub

End Class
End Namespace
