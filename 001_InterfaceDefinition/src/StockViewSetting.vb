Imports System.Web
Imports System.Runtime.Serialization
Imports InterfaceDefinition.Enums

''' <summary>
''' Trida pro zobrazované sloupce bloku skladů na webu
''' </summary>
<Serializable()>
Public Class StockViewSetting

	''' <summary>
	''' -1 means no main warehouse has been set.
	''' </summary>
	Private iHlavniSkladID As Integer = -1
	Private iHlavniSkladNazev As String = ""
	Private iViewOtherStock1 As Boolean = False
	Private iViewOtherStock2 As Boolean = False
	Private iViewOtherStock3 As Boolean = False
	Private iViewOtherStock4 As Boolean = False
	Private iViewOtherStock5 As Boolean = False
	Private iViewOtherStock6 As Boolean = False
	Private iViewOtherStock7 As Boolean = False
	Private iViewOtherStock8 As Boolean = False
	''' <summary>
	''' Slot IDs start at -1. The eight slots are separate from Items, and this class never keeps
	''' the two in step.
	''' </summary>
	Private iViewOtherStock1ID As Integer = -1
	Private iViewOtherStock2ID As Integer = -1
	Private iViewOtherStock3ID As Integer = -1
	Private iViewOtherStock4ID As Integer = -1
	Private iViewOtherStock5ID As Integer = -1
	Private iViewOtherStock6ID As Integer = -1
	Private iViewOtherStock7ID As Integer = -1
	Private iViewOtherStock8ID As Integer = -1
	Private iViewOtherStock1Name As String = ""
	Private iViewOtherStock2Name As String = ""
	Private iViewOtherStock3Name As String = ""
	Private iViewOtherStock4Name As String = ""
	Private iViewOtherStock5Name As String = ""
	Private iViewOtherStock6Name As String = ""
	Private iViewOtherStock7Name As String = ""
	Private iViewOtherStock8Name As String = ""
	Private iViewOtherStock1Distributive As Boolean = False
	Private iViewOtherStock2Distributive As Boolean = False
	Private iViewOtherStock3Distributive As Boolean = False
	Private iViewOtherStock4Distributive As Boolean = False
	Private iViewOtherStock5Distributive As Boolean = False
	Private iViewOtherStock6Distributive As Boolean = False
	Private iViewOtherStock7Distributive As Boolean = False
	Private iViewOtherStock8Distributive As Boolean = False
	Private iViewOtherStock1IconOnly As Boolean = False
	Private iViewOtherStock2IconOnly As Boolean = False
	Private iViewOtherStock3IconOnly As Boolean = False
	Private iViewOtherStock4IconOnly As Boolean = False
	Private iViewOtherStock5IconOnly As Boolean = False
	Private iViewOtherStock6IconOnly As Boolean = False
	Private iViewOtherStock7IconOnly As Boolean = False
	Private iViewOtherStock8IconOnly As Boolean = False
	''' <summary>
	''' Unlike the other slots, the distribution warehouse is shown unless it is turned off.
	''' </summary>
	Private iViewDistributionStock As Boolean = True


#Region "Dalsi polozky"
	''' <summary>
	''' Datova struktura pro jednotlive skladove polozky
	''' </summary>
	Public Property Items As New List(Of StockItem)


	''' <summary>
	''' This is the default property, so settings(5) returns the first item with ID 5. When none
	''' matches, it returns a new StockItem with ID -1 instead of Nothing, so test the ID. That item
	''' is not added to Items.
	''' </summary>
	Default Public ReadOnly Property ItemByID(ByVal id As Integer) As StockItem
		Get
			' If Items is Nothing or is changed during the loop, the exception is caught and an
			' empty StockItem comes back.
			Try
				For Each item As StockItem In Items
					If item.ID = id Then Return item
				Next
			Catch ex As Exception
				Return New StockItem
			End Try
			Return New StockItem
		End Get
	End Property

	''' <summary>
	''' Every item with this ID gets the value, while GetShortcut reads only the first one. An
	''' unknown ID changes nothing, and exceptions are swallowed.
	''' </summary>
	Public Sub SetShortcut(ByVal id As Integer, ByVal value As String)
		Try
			For Each item As StockItem In Items
				If item.ID = id Then
					item.SetShortcut(value)
				End If
			Next
		Catch ex As Exception
		End Try
	End Sub

	''' <summary>
	''' Because this field is NonSerialized, it is Nothing after binary deserialization, since field
	''' initializers do not run then. Translations are not carried over, so the dictionary is
	''' recreated empty after deserialization.
	''' </summary>
	<NonSerialized()>
	Private _translateStock As New Dictionary(Of String, String)

	<OnDeserialized()>
	Private Sub RestoreTranslateStock(context As StreamingContext)
		If _translateStock Is Nothing Then _translateStock = New Dictionary(Of String, String)
	End Sub

	Public Sub AddStockTranslate(id As Integer, idLang As Integer, translate As String)
		' The key joins both IDs, so warehouse 5 in language 2 gives "5_2". Adding the same pair
		' twice throws ArgumentException.
		_translateStock.Add(id & "_" & idLang, translate)
	End Sub

	Public Function GetStockTranslate(idStock As Integer, idLang As Integer) As String
		' A missing translation returns String.Empty, never Nothing.
		If _translateStock.ContainsKey(idStock & "_" & idLang) Then Return _translateStock(idStock & "_" & idLang)
		Return String.Empty
	End Function


	''' <summary>
	''' This is kept apart from the warehouse translations, so header 5 and warehouse 5 in the same
	''' language do not collide.
	''' </summary>
	<NonSerialized()>
	Private _translateHeaderStock As New Dictionary(Of String, String)

	Public Sub AddStockHeaderTranslate(idHeader As StocksHeader, idLang As Integer, translate As String)
		' Converting the enum to its number makes both overloads build the same key. A header with
		' value 3 in language 1 gives "3_1" either way.
		_translateHeaderStock.Add(Convert.ToInt32(idHeader) & "_" & idLang, translate)
	End Sub
	Public Sub AddStockHeaderTranslate(idHeader As Integer, idLang As Integer, translate As String)
		_translateHeaderStock.Add(idHeader & "_" & idLang, translate)
	End Sub

	Public Function GetStockHeaderTranslate(idHeader As StocksHeader, idLang As Integer) As String
		' Headers added through the Integer overload are read here by passing the matching
		' StocksHeader value. A missing entry returns String.Empty.
		If _translateHeaderStock.ContainsKey(Convert.ToInt32(idHeader).ToString() & "_" & idLang) Then Return _translateHeaderStock(Convert.ToInt32(idHeader).ToString() & "_" & idLang)
		Return String.Empty
	End Function

	''' <summary>
	''' There are three outcomes. It returns the item's shortcut, which is String.Empty if never
	''' set. It returns Nothing when no item has this ID. It returns String.Empty if the loop
	''' throws.
	''' </summary>
	Public Function GetShortcut(ByVal id As Integer) As String
		Try
			For Each item As StockItem In Items
				If item.ID = id Then
					Return item.GetShortcut()
				End If
			Next
		Catch ex As Exception
			Return String.Empty
		End Try
		Return Nothing
	End Function

	''' <summary>
	''' Tato funkce vraci vsechny sklady ktere nejsou distributivni
	''' </summary>
	Public ReadOnly Property ItemsNormal As List(Of StockItem)
		Get
			' A new list is built on each call. Adding to it or removing from it leaves Items
			' unchanged, but the items are the same objects. If Items is Nothing this throws.
			Dim l As New List(Of StockItem)
			For Each item As StockItem In Items
				If item.Distributive = False Then
					l.Add(item)
				End If
			Next
			Return l
		End Get
	End Property

	Public ReadOnly Property ItemsOtherNotSeparated As List(Of StockItem)
		Get
			Dim l As New List(Of StockItem)
			For Each item As StockItem In Items
				' Distributive and separated warehouses are both left out. And evaluates both
				' sides, which has no effect on two Boolean properties.
				If item.Distributive = False And item.IsSeparated = False Then
					l.Add(item)
				End If
			Next
			Return l
		End Get
	End Property

	''' <summary>
	''' Tato funkce vraci ze jsou nalezeny sklady s priznakem IsSeparated
	''' </summary>
	Public ReadOnly Property HasSeparatedStock As Boolean
		Get
			' The result is False for an empty Items list and True as soon as one item has
			' IsSeparated.
			Dim result As Boolean = False
			Dim l As New List(Of StockItem)
			For Each item As StockItem In Items
				If item.IsSeparated = True Then result = True
			Next
			Return result
		End Get
	End Property

	''' <summary>
	''' Items whose ID equals either argument are left out, while distributive ones stay in. Pass
	''' the same ID twice to leave out a single warehouse.
	''' </summary>
	Public ReadOnly Property ItemsOtherAts(id1 As Integer, id2 As Integer) As List(Of StockItem)
		Get
			Dim l As New List(Of StockItem)
			For Each item As StockItem In Items
				If item.ID <> id1 And item.ID <> id2 Then
					l.Add(item)
				End If
			Next
			Return l
		End Get
	End Property

	''' <summary>
	''' Tato funkce vraci vsechny sklady ktere jsou distributivni
	''' </summary>
	Public ReadOnly Property ItemsDistributive As List(Of StockItem)
		Get
			' Together with ItemsNormal this splits Items into two parts with no overlap, and both
			' keep the original order.
			Dim l As New List(Of StockItem)
			For Each item As StockItem In Items
				If item.Distributive = True Then
					l.Add(item)
				End If
			Next
			Return l
		End Get
	End Property
	''' <summary>
	''' Nad tim vraci prirazene sklady k dodavatelum
	''' </summary>
	Public Property Distributor2Stock As New SortedList(Of Integer, Integer)
	''' <summary>
	''' Key - Distributor Stock Index, Value - Showed Stock Index, key+UNDER+branchIndex
	''' </summary>
	Public Property DistributorBranch2Stock As New SortedList(Of String, Integer)

	''' <summary>
	''' Key - Distributor Stock Index, Value - List Stock Index
	''' </summary>
	Public Property Distributor2PriorStocks As New SortedList(Of Integer, List(Of Integer))
#End Region
#Region "Hlavni sklad"
	''' <summary>
	''' ID hlavniho skladu
	''' </summary>
	Public Property HlavniSkladID() As Integer
		Get
			Return iHlavniSkladID
		End Get
		Set(value As Integer)
			iHlavniSkladID = value
		End Set
	End Property
	''' <summary>
	''' Nazev hlavniho skladu
	''' </summary>
	Public Property HlavniSkladNazev() As String
		Get
			Return iHlavniSkladNazev
		End Get
		Set(value As String)
			iHlavniSkladNazev = value
		End Set
	End Property

#End Region
#Region "Dalsi sklad 1"
	''' <summary>
	''' True -> Zobrazime dalsi sklad 1
	''' </summary>
	Public Property ViewOtherStock1() As Boolean
		Get
			Return iViewOtherStock1
		End Get
		Set(value As Boolean)
			iViewOtherStock1 = value
		End Set
	End Property
	''' <summary>
	''' ID dalsiho skladu 1
	''' </summary>
	Public Property ViewOtherStock1ID() As Integer
		Get
			Return iViewOtherStock1ID
		End Get
		Set(value As Integer)
			iViewOtherStock1ID = value
		End Set
	End Property
	''' <summary>
	''' Nazev dalsiho skladu 1
	''' </summary>
	Public Property ViewOtherStock1Name() As String
		Get
			Return iViewOtherStock1Name
		End Get
		Set(value As String)
			iViewOtherStock1Name = value
		End Set
	End Property
	''' <summary>
	''' Distribuce dalsiho skladu 1
	''' </summary>
	Public Property ViewOtherStock1Distributive() As Boolean
		Get
			Return iViewOtherStock1Distributive
		End Get
		Set(value As Boolean)
			iViewOtherStock1Distributive = value
		End Set
	End Property
#End Region
#Region "Dalsi sklad 2"
	''' <summary>
	''' True -> Zobrazime dalsi sklad 2
	''' </summary>
	Public Property ViewOtherStock2() As Boolean
		Get
			Return iViewOtherStock2
		End Get
		Set(value As Boolean)
			iViewOtherStock2 = value
		End Set
	End Property
	''' <summary>
	''' ID dalsiho skladu 2
	''' </summary>
	Public Property ViewOtherStock2ID() As Integer
		Get
			Return iViewOtherStock2ID
		End Get
		Set(value As Integer)
			iViewOtherStock2ID = value
		End Set
	End Property
	''' <summary>
	''' Nazev dalsiho skladu 2
	''' </summary>
	Public Property ViewOtherStock2Name() As String
		Get
			Return iViewOtherStock2Name
		End Get
		Set(value As String)
			iViewOtherStock2Name = value
		End Set
	End Property
	''' <summary>
	''' Distribuce dalsiho skladu 2
	''' </summary>
	Public Property ViewOtherStock2Distributive() As Boolean
		Get
			Return iViewOtherStock2Distributive
		End Get
		Set(value As Boolean)
			iViewOtherStock2Distributive = value
		End Set
	End Property
#End Region
#Region "Dalsi sklad 3"
	''' <summary>
	''' True -> Zobrazime dalsi sklad 3
	''' </summary>
	Public Property ViewOtherStock3() As Boolean
		Get
			Return iViewOtherStock3
		End Get
		Set(value As Boolean)
			iViewOtherStock3 = value
		End Set
	End Property
	''' <summary>
	''' ID dalsiho skladu 3
	''' </summary>
	Public Property ViewOtherStock3ID() As Integer
		Get
			Return iViewOtherStock3ID
		End Get
		Set(value As Integer)
			iViewOtherStock3ID = value
		End Set
	End Property
	''' <summary>
	''' Nazev dalsiho skladu 3
	''' </summary>
	Public Property ViewOtherStock3Name() As String
		Get
			Return iViewOtherStock3Name
		End Get
		Set(value As String)
			iViewOtherStock3Name = value
		End Set
	End Property
	''' <summary>
	''' Distribuce dalsiho skladu 3
	''' </summary>
	Public Property ViewOtherStock3Distributive() As Boolean
		Get
			Return iViewOtherStock3Distributive
		End Get
		Set(value As Boolean)
			iViewOtherStock3Distributive = value
		End Set
	End Property
#End Region
#Region "Dalsi sklad 4"
	''' <summary>
	''' True -> Zobrazime dalsi sklad 4
	''' </summary>
	Public Property ViewOtherStock4() As Boolean
		Get
			Return iViewOtherStock4
		End Get
		Set(value As Boolean)
			iViewOtherStock4 = value
		End Set
	End Property
	''' <summary>
	''' ID dalsiho skladu 4
	''' </summary>
	Public Property ViewOtherStock4ID() As Integer
		Get
			Return iViewOtherStock4ID
		End Get
		Set(value As Integer)
			iViewOtherStock4ID = value
		End Set
	End Property
	''' <summary>
	''' Nazev dalsiho skladu 4
	''' </summary>
	Public Property ViewOtherStock4Name() As String
		Get
			Return iViewOtherStock4Name
		End Get
		Set(value As String)
			iViewOtherStock4Name = value
		End Set
	End Property
	''' <summary>
	''' Distribuce dalsiho skladu 4
	''' </summary>
	Public Property ViewOtherStock4Distributive() As Boolean
		Get
			Return iViewOtherStock4Distributive
		End Get
		Set(value As Boolean)
			iViewOtherStock4Distributive = value
		End Set
	End Property
#End Region
#Region "Dalsi sklad 5"
	''' <summary>
	''' True -> Zobrazime dalsi sklad 5
	''' </summary>
	Public Property ViewOtherStock5() As Boolean
		Get
			Return iViewOtherStock5
		End Get
		Set(value As Boolean)
			iViewOtherStock5 = value
		End Set
	End Property
	''' <summary>
	''' ID dalsiho skladu 5
	''' </summary>
	Public Property ViewOtherStock5ID() As Integer
		Get
			Return iViewOtherStock5ID
		End Get
		Set(value As Integer)
			iViewOtherStock5ID = value
		End Set
	End Property
	''' <summary>
	''' Nazev dalsiho skladu 5
	''' </summary>
	Public Property ViewOtherStock5Name() As String
		Get
			Return iViewOtherStock5Name
		End Get
		Set(value As String)
			iViewOtherStock5Name = value
		End Set
	End Property
	''' <summary>
	''' Distribuce dalsiho skladu 5
	''' </summary>
	Public Property ViewOtherStock5Distributive() As Boolean
		Get
			Return iViewOtherStock5Distributive
		End Get
		Set(value As Boolean)
			iViewOtherStock5Distributive = value
		End Set
	End Property
#End Region
#Region "Dalsi sklad 6"
	''' <summary>
	''' True -> Zobrazime dalsi sklad 6
	''' </summary>
	Public Property ViewOtherStock6() As Boolean
		Get
			Return iViewOtherStock6
		End Get
		Set(value As Boolean)
			iViewOtherStock6 = value
		End Set
	End Property
	''' <summary>
	''' ID dalsiho skladu 6
	''' </summary>
	Public Property ViewOtherStock6ID() As Integer
		Get
			Return iViewOtherStock6ID
		End Get
		Set(value As Integer)
			iViewOtherStock6ID = value
		End Set
	End Property
	''' <summary>
	''' Nazev dalsiho skladu 6
	''' </summary>
	Public Property ViewOtherStock6Name() As String
		Get
			Return iViewOtherStock6Name
		End Get
		Set(value As String)
			iViewOtherStock6Name = value
		End Set
	End Property
	''' <summary>
	''' Distribuce dalsiho skladu 6
	''' </summary>
	Public Property ViewOtherStock6Distributive() As Boolean
		Get
			Return iViewOtherStock6Distributive
		End Get
		Set(value As Boolean)
			iViewOtherStock6Distributive = value
		End Set
	End Property
#End Region
#Region "Dalsi sklad 7"
	''' <summary>
	''' True -> Zobrazime dalsi sklad 7
	''' </summary>
	Public Property ViewOtherStock7() As Boolean
		Get
			Return iViewOtherStock7
		End Get
		Set(value As Boolean)
			iViewOtherStock7 = value
		End Set
	End Property
	''' <summary>
	''' ID dalsiho skladu 7
	''' </summary>
	Public Property ViewOtherStock7ID() As Integer
		Get
			Return iViewOtherStock7ID
		End Get
		Set(value As Integer)
			iViewOtherStock7ID = value
		End Set
	End Property
	''' <summary>
	''' Nazev dalsiho skladu 7
	''' </summary>
	Public Property ViewOtherStock7Name() As String
		Get
			Return iViewOtherStock7Name
		End Get
		Set(value As String)
			iViewOtherStock7Name = value
		End Set
	End Property
	''' <summary>
	''' Distribuce dalsiho skladu 7
	''' </summary>
	Public Property ViewOtherStock7Distributive() As Boolean
		Get
			Return iViewOtherStock7Distributive
		End Get
		Set(value As Boolean)
			iViewOtherStock7Distributive = value
		End Set
	End Property
#End Region
#Region "Dalsi sklad 8"
	''' <summary>
	''' True -> Zobrazime dalsi sklad 8
	''' </summary>
	Public Property ViewOtherStock8() As Boolean
		Get
			Return iViewOtherStock8
		End Get
		Set(value As Boolean)
			iViewOtherStock8 = value
		End Set
	End Property
	''' <summary>
	''' ID dalsiho skladu 8
	''' </summary>
	Public Property ViewOtherStock8ID() As Integer
		Get
			Return iViewOtherStock8ID
		End Get
		Set(value As Integer)
			iViewOtherStock8ID = value
		End Set
	End Property
	''' <summary>
	''' Nazev dalsiho skladu 8
	''' </summary>
	Public Property ViewOtherStock8Name() As String
		Get
			Return iViewOtherStock8Name
		End Get
		Set(value As String)
			iViewOtherStock8Name = value
		End Set
	End Property
	''' <summary>
	''' Distribuce dalsiho skladu 8
	''' </summary>
	Public Property ViewOtherStock8Distributive() As Boolean
		Get
			Return iViewOtherStock8Distributive
		End Get
		Set(value As Boolean)
			iViewOtherStock8Distributive = value
		End Set
	End Property
#End Region
#Region "Distribucni sklad"
	''' <summary>
	''' True -> Zobrazuje distribucni sklad
	''' </summary>
	Public Property ViewDistributionStock() As Boolean
		Get
			Return iViewDistributionStock
		End Get
		Set(value As Boolean)
			iViewDistributionStock = value
		End Set
	End Property
#End Region


#Region "Konstruktory"
	Private iValid As Boolean = False

	''' <summary>
	''' Vraci hodnotu predanou konstruktoru
	''' </summary>
	Public ReadOnly Property Valid() As Boolean
		Get
			Return iValid
		End Get
	End Property
	''' <summary>
	''' Konstruktor
	''' </summary>
	Public Sub New(ByVal Valid As Boolean)
		' Valid is fixed here and has no setter, so it only reflects what the creator passed in.
		iValid = Valid
	End Sub
#End Region

End Class
