' Defines a serializable catalog entry, a sorted collection of entries, and a result wrapper that
' carries the collection with a numeric status. Each Item builds a composite Key from its type,
' number and ID. ItemsList derives fresh lookup maps from its values on every read.
' ItemsListResult pairs an ItemsList with a result code.
Namespace RALMETEC.Electro2
<Serializable()>
Public Class Item

	Public Property ItemType As Enums.ElectroItemType = Enums.ElectroItemType.OE
	Public Property ID As Integer = -1

	Public Property [Number] As String	= String.Empty
	Public Property NumberEx As String	= String.Empty
	Public Property Name As String = String.Empty
	Public Property BrandName As String = String.Empty

	Public Property Parts As Integer = 0

	''' <summary>
	''' Joins the numeric enum value, Number and ID with underscores; if the type value is 2, Number
	''' is "A1" and ID is 7, the key is "2_A1_7".
	''' </summary>
	Public ReadOnly Property Key As String
		Get
			Return String.Format("{0}_{1}_{2}", CInt(ItemType), [Number], ID)
		End Get
	End Property

	Public ReadOnly Property ItemTypeText As String
		Get
			Return CStr(IIf(ItemType = Enums.ElectroItemType.OE, "OE", ""))
		End Get
	End Property

	Public Sub New()
	End Sub

	Public Sub New(ByVal itemType As Enums.ElectroItemType, ByVal id As Integer, ByVal oeNumber As String, ByVal oeNumberEx As String, ByVal name As String, ByVal brandName As String, ByVal parts As Integer)

		Me.ItemType	= itemType
		Me.ID		= id

		Me.Number	= oeNumber
		Me.NumberEx = oeNumberEx
		Me.Name		= name
		Me.BrandName = brandName
		Me.Parts	= parts

	End Sub

End Class

<Serializable()>
Public Class ItemsList
	Inherits SortedList(Of String, Item)

	''' <summary>
	''' Builds a new list on each read, keyed by "G_" or "P_" plus Number, "|" and BrandName, for
	''' Group and Product entries only; where entries share that text, the first one in this list's
	''' key order keeps its Key.
	''' </summary>
	Public ReadOnly Property SystemItems As SortedList(Of String, String)
		Get

			Dim sL As SortedList(Of String, String) = New SortedList(Of String, String)

			For Each entry In Me.Values
				If entry.ItemType = Enums.ElectroItemType.Group Then
					Dim keyValue As String = "G_" & entry.Number & "|" & entry.BrandName
					If Not sL.ContainsKey(keyValue) Then sL.Add(keyValue, entry.Key)
				ElseIf entry.ItemType = Enums.ElectroItemType.Product Then
					Dim keyValue As String = "P_" & entry.Number & "|" & entry.BrandName
					If Not sL.ContainsKey(keyValue) Then sL.Add(keyValue, entry.Key)
				End If
			Next entry

			Return sL

		End Get
	End Property

	''' <summary>
	''' Uses the same rule with the prefix "OE_", for OE entries only.
	''' </summary>
	Public ReadOnly Property OeItems As SortedList(Of String, String)
		Get

			Dim sL As SortedList(Of String, String) = New SortedList(Of String, String)

			For Each entry In Me.Values
				If entry.ItemType = Enums.ElectroItemType.OE Then
					Dim keyValue As String = "OE_" & entry.Number & "|" & entry.BrandName
					If Not sL.ContainsKey(keyValue) Then sL.Add(keyValue, entry.Key)
				End If
			Next entry

			Return sL

		End Get
	End Property

End Class

<Serializable()>
Public Class ItemsListResult

	Public Property ResultCode As Integer = 0
	Public Property ResultDescription As String = ""

	Public Property Items As ItemsList = New ItemsList


	''' <summary>
	''' Only 0 counts as success and only -1 as empty; any other code is neither.
	''' </summary>
	Public ReadOnly Property IsOK As Boolean
		Get
			Return (Me.ResultCode = 0)
		End Get
	End Property

	Public ReadOnly Property IsEmpty As Boolean
		Get
			Return (Me.ResultCode = -1)
		End Get
	End Property

End Class
End Namespace
