' Serializable data holders for catalog items, their cashback entries and stock records.
' CatalogItem keeps most data in auto-properties, but its name and note texts are exposed
' read-only and change only through the full constructor or the SetName/SetName2/SetNote/SetNote2
' methods. Several flags are reachable only through get/set method pairs rather than properties.
' The full constructor marks an item valid, while the parameterless one leaves it invalid until
' SetValidity is called. Stock values are fixed at construction, and StockList is a plain list of
' them with no extra behaviour.
Namespace RALMETEC
    <Serializable()> Public Class CatalogItem
        
        ''' <summary>
        ''' These four fields have no properties, so callers reach them only through
        ''' SetInterniKod/GetInterniKod and the GetIsDiscount/getIsSale/getIsNew method pairs
        ''' further down.
        ''' </summary>
        Private _interniKod As String = String.Empty
        Private isDiscount As Boolean = False
        Private isSale As Boolean = False
        Private IsNew As Boolean = False

        ''' <summary>
        ''' -1 is the default for an item built with the parameterless constructor; the full
        ''' constructor overwrites it.
        ''' </summary>
        Public Property IDSkupina As Integer = -1
        Public Property KodSkupiny As String = String.Empty
        Public Property KodSkupiny2 As String = String.Empty
        Public Property KodOE As String = String.Empty
        Public Property KodOriginal As String = String.Empty
        Public Property Dodal As Integer = 0
        Public Property Priority As Integer = 0
        Public Property ImportGUID As String = String.Empty
        Public Property Znacka As String = String.Empty
        Public Property ZobrazNazevSkupiny As Boolean = False
        Private _nazev As String = String.Empty
        Private _systemImageURL As String = String.Empty
        ''' <summary>
        ''' The list reference cannot be replaced, but callers can still add and remove entries, and
        ''' every item starts with its own empty list.
        ''' </summary>
        Public ReadOnly Property CashBackInfo As New List(Of CatalogItemCashBackInfo)
        ''' <summary>
        ''' Defaults to -1 and is changed only through setPellanexStatus; no constructor touches it.
        ''' </summary>
        Private pellanexStatus As Integer = -1

        Public Function getPellanexStatus() As Integer
            Return pellanexStatus
        End Function

        Public Sub setPellanexStatus(_status As Integer)
            pellanexStatus = _status
        End Sub


        Public Function getSystemImageURL() As String
            Return _systemImageURL
        End Function

        Public Sub setSystemImageURL(value As String)
            _systemImageURL = value
        End Sub


        Public Sub SetInterniKod(txt As String)
            _interniKod = txt
        End Sub

        Public Function GetInterniKod() As String
            Return _interniKod
        End Function


        ''' <summary>
        ''' Nazev, Nazev2, Popis1 and Popis2 have no setters, so after construction they change only
        ''' through SetName, SetName2, SetNote and SetNote2.
        ''' </summary>
        Public ReadOnly Property Nazev() As String
            Get
                Return _nazev
            End Get
        End Property

        Public ReadOnly Property Nazev2() As Object
            Get
                Return _nazev2
            End Get
        End Property

        Public ReadOnly Property Popis1() As String
            Get
                Return _popis1
            End Get
        End Property

        Public ReadOnly Property Popis2() As String
            Get
                Return _popis2
            End Get
        End Property

        Private _nazev2 As String = String.Empty
        Private _popis1 As String = String.Empty
        Private _popis2 As String = String.Empty

        Public Property IDDph As Integer = -1
        Public Property DPHSazba As Double = 0
        Public Property HideGroupNumber As Boolean = False

        ''' <summary>
        ''' The raw value is stored unchanged, but the getter clamps it when read.
        ''' </summary>
        Private _minimumOrderSize As Double = 1
        Public Property MinimumOrderSize() As Double
            Get
                ' Any stored value of zero or below reads back as 1: stored 0 or -3 returns 1,
                ' stored 2.5 returns 2.5. IIf returns Object, which is converted back to Double
                ' here.
                Return IIf(_minimumOrderSize > 0, _minimumOrderSize, 1)
            End Get
            Set(value As Double)
                _minimumOrderSize = value
            End Set
        End Property

        Public Property CountInBasket As Integer = 0
        ''' <summary>
        ''' Only the listed numeric values are defined; -1 is the field default for items whose
        ''' state was never set.
        ''' </summary>
        Public Enum ItemStateInfoOptions
            _NA = -1
            NewItem = 2
            SellOut = 4
            Inactive = 10
        End Enum
        ''' <summary>
        ''' Here too -1 is the default for items where ReturnInfo was never set, and the constructor
        ''' replaces it with whatever value it is passed.
        ''' </summary>
        Public Enum ItemReturnInfoOptions
            _Default = -1
            ReturnWithConfirmation = 1
            ReturnNotAllowed = 3
        End Enum
        Public Enum ItemReturnInfoShowOptions
            Hidden = 0
            OnStockHidden = 1
            AlwaysVisible = 2
        End Enum
        Private iStateInfo As ItemStateInfoOptions = ItemStateInfoOptions._NA
        Private iReturnInfo As ItemReturnInfoOptions = ItemReturnInfoOptions._Default
        ''' <summary>
        ''' Neither constructor sets this field, so it stays Hidden until ReturnInfoShow is
        ''' assigned.
        ''' </summary>
        Private iReturnInfoShow As ItemReturnInfoShowOptions = ItemReturnInfoShowOptions.Hidden

        Public Property Thumbnail As String = String.Empty
        ''' <summary>
        ''' Images and TailGroups are public fields, not properties, so they are serialized like the
        ''' other fields but are ignored by code that reflects only over properties.
        ''' </summary>
        Public Images As New List(Of CatalogItemImage)
        Public Property StavySkladu As New CatalogItemStockStates
        Public TailGroups As New CatalogItemTailGroupsResult
        Public Property HasSystemParts As Boolean = False
        Public Property SystemReplacements As New WebCatalogResult
        ''' <summary>
        ''' Nothing in this class ties SystemReplacementsLoaded or HasSystemReplacements to the
        ''' contents of SystemReplacements; callers must keep all three consistent themselves.
        ''' </summary>
        Public Property SystemReplacementsLoaded As Boolean = False
        Public Property HasSystemReplacements As Boolean = False
        Private _partsListLoaded As Boolean = False
        ''' <summary>
        ''' The list starts as an empty instance rather than Nothing, so PartsListLoaded, not a null
        ''' check, is what tells whether it has been filled.
        ''' </summary>
        Private _partsList As New WebCatalogResult
        ''' <summary>
        ''' -1 is the default until SelectedList is assigned; neither constructor sets it.
        ''' </summary>
        Private _selectedList As Integer = -1
        Public Property TecDocDetailsLoaded As Boolean = False
        Public Property TecDocParameters As String = String.Empty

        Public Property Kaucja As Double = 0
        Public Property TypeState As Integer = 0

        ''' <summary>
        ''' True only after the full constructor runs or SetValidity(True) is called.
        ''' </summary>
        Private _valid As Boolean = False
        Public ReadOnly Property Valid() As Boolean
            Get
                Return _valid
            End Get
        End Property


        Public Property Rating As Double

        ''' <summary>
        ''' Sets the group, texts, tax, basket count, state and return info, and passes MinOrderSize
        ''' through the MinimumOrderSize setter, so a value of zero or below is stored as given and
        ''' only clamped on read. It leaves ReturnInfoShow, the internal code, the image URL and the
        ''' flags at their defaults, and marks the item valid.
        ''' </summary>
        Public Sub New(ByVal idSkupina As Integer, ByVal kodSkupiny As String, ByVal nazev As String, ByVal nazev2 As String, ByVal znacka As String, ByVal popis1 As String, ByVal popis2 As String, ByVal HideGroupNumber As Boolean, ByVal IDSazbaDPH As Integer, ByVal SazbaDPH As Double, ByVal PocetvKosiku As Integer, ByVal StateInfo As ItemStateInfoOptions, ByVal ReturnInfo As ItemReturnInfoOptions, ByVal MinOrderSize As Double)
            Me.IDSkupina = idSkupina
            Me.KodSkupiny = kodSkupiny
            Me.Znacka = znacka
            _nazev = nazev
            _nazev2 = nazev2
            _popis1 = popis1
            _popis2 = popis2
            Me.HideGroupNumber = HideGroupNumber
            IDDph = IDSazbaDPH
            DPHSazba = SazbaDPH
            CountInBasket = PocetvKosiku
            iStateInfo = StateInfo
            iReturnInfo = ReturnInfo
            MinimumOrderSize = MinOrderSize
            _valid = True
        End Sub

        ''' <summary>
        ''' Leaves every field at its declared default, including _valid = False.
        ''' </summary>
        Public Sub New()
        End Sub

        Public Sub SetName(ByVal name As String)
            _nazev = name
        End Sub

        Sub SetName2(ByVal name As String)
            _nazev2 = name
        End Sub

        Sub SetNote(ByVal note As String)
            _popis1 = note
        End Sub

        Sub SetNote2(ByVal note As String)
            _popis2 = note
        End Sub

        ''' <summary>
        ''' The only way to change Valid after construction, for example to mark an item built with
        ''' the parameterless constructor as usable.
        ''' </summary>
        Sub SetValidity(ByVal valid As Boolean)
            _valid = valid
        End Sub

        Public Property StateInfo() As ItemStateInfoOptions
            Get
                Return iStateInfo
            End Get
            Set(ByVal value As ItemStateInfoOptions)
                iStateInfo = value
            End Set
        End Property

        Public Property ReturnInfo() As ItemReturnInfoOptions
            Get
                Return iReturnInfo
            End Get
            Set(ByVal value As ItemReturnInfoOptions)
                iReturnInfo = value
            End Set
        End Property

        Public Property ReturnInfoShow() As ItemReturnInfoShowOptions
            Get
                Return iReturnInfoShow
            End Get
            Set(ByVal value As ItemReturnInfoShowOptions)
                iReturnInfoShow = value
            End Set
        End Property

        Public Property PartsListLoaded() As Boolean
            Get
                Return _partsListLoaded
            End Get
            Set(ByVal value As Boolean)
                _partsListLoaded = value
            End Set
        End Property

        Public Property PartsList() As WebCatalogResult
            Get
                Return _partsList
            End Get
            Set(ByVal value As WebCatalogResult)
                _partsList = value
            End Set
        End Property

        Public Property SelectedList() As Integer
            Get
                Return _selectedList
            End Get
            Set(ByVal value As Integer)
                _selectedList = value
            End Set
        End Property

        Function GetIsDiscount()
            Return isDiscount
        End Function

        Sub SetIsDiscount(value As Boolean)
            isDiscount = value
        End Sub

        Function getIsSale() As Boolean
            Return isSale
        End Function

        Sub setIsSale(value As Boolean)
            isSale = value
        End Sub

        Function getIsNew() As Boolean
            Return IsNew
        End Function

        Sub setIsNew(value As Boolean)
            IsNew = value
        End Sub

    End Class

    <Serializable()> Public Class CatalogItemCashBackInfo
        Public Property IDCatalogITem As Integer = -1
        Public Property IDProductItem As Integer = -1
        Public Property SupplierID As Integer = -1
        Public Property SupplierName As String = ""
        Public Property Cashback1 As Double = 0
        Public Property Cashback2 As Double = 0
        Public Property CashBackCurrency As String = ""
    End Class

    ''' <summary>
    ''' All values are set once in the constructor, and the class has no setters, so a Stock cannot
    ''' change after it is built.
    ''' </summary>
    <Serializable()> Public Class Stock
        Private _id As Integer = -1

        Private _stockType As StockType = StockType.Classic
        Private _shortName As String = String.Empty
        Private _name As String = String.Empty
        Private _distribution As Boolean = False
        Private _online As Boolean = False
        Private _quantity As Double = 0
        Private _icononly As Boolean = False

        Public Sub New(ByVal id As Integer, ByVal stockType As StockType, ByVal shortName As String, ByVal name As String, ByVal distribution As Boolean, ByVal online As Boolean, ByVal quantity As Double, ByVal icononly As Boolean)
            _id = id
            _stockType = stockType
            _shortName = shortName
            _name = name
            _distribution = distribution
            _online = online
            _quantity = quantity
            _icononly = icononly
        End Sub

        Public ReadOnly Property ID() As Integer
            Get
                Return _id
            End Get
        End Property

        Public ReadOnly Property StockType() As StockType
            Get
                Return _stockType
            End Get
        End Property

        Public ReadOnly Property ShortName() As String
            Get
                Return _shortName
            End Get
        End Property

        Public ReadOnly Property Name() As String
            Get
                Return _name
            End Get
        End Property

        Public ReadOnly Property Distribution() As Boolean
            Get
                Return _distribution
            End Get
        End Property

        Public ReadOnly Property Online() As Boolean
            Get
                Return _online
            End Get
        End Property

        ''' <summary>
        ''' Exposes only whether the stored quantity is non-zero, not the amount itself: 0 gives
        ''' False, while 0.5 or -1 give True.
        ''' </summary>
        Public ReadOnly Property Quantity() As Boolean
            Get
                Return _quantity <> 0
            End Get
        End Property

        Public ReadOnly Property IconOnly() As Boolean
            Get
                Return _icononly
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Adds no members to List(Of Stock); it exists only as a named collection type.
    ''' </summary>
    Public Class StockList
        Inherits List(Of Stock)
    End Class

End Namespace
