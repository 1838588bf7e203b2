' Holds serializable data for the types in this namespace: quick-search rows, part-list groups
' with their items, technical name/value/unit triples, TecDocItem articles with their documents,
' and criteria attribute values. TecDocItem sits at the centre. It owns a list of PartlistGroup, a
' list of TechnicalItem, a list of TecDocItemDocumentInfo and two lists of image strings. Each
' PartlistGroup owns a string-keyed dictionary of PartlistGroupItem. Apart from HasDocuments and
' the validity flag on TecDocItem, the members only store and return values. Every class is marked
' Serializable, so all fields travel with a serialized object except the two marked NonSerialized.
Namespace RALMETEC
#Region "Classes"

    ''' <summary>
    ''' A plain set of auto-properties with no constructor logic. Strings that are never set stay
    ''' Nothing and integers stay 0, so an unset code looks the same as a real 0.
    ''' </summary>
    <Serializable()>
    Public Class TdQuickSearchItem
        Inherits Object
        Public Property Manu As String
        Public Property Model As String
        Public Property Eng As String
        Public Property EngMCode As String
        Public Property ManuID As Integer
        Public Property ModelID As Integer
        Public Property EngID As Integer
        Public Property ModelFrom As Integer
        Public Property ModelTo As Integer
        Public Property EngFrom As Integer
        Public Property EngTo As Integer
        Public Property EngKW As Integer
        Public Property EngPS As Integer
        Public Property EngLit As Integer
        Public Property EngFuelX As Integer
        Public Property EngFuel As Integer
    End Class
    ''' <summary>
    ''' Fixed after construction: the three values come only through the constructor and have no
    ''' setters. Kod comes before nazev, and both are strings, so a call with the two swapped still
    ''' compiles.
    ''' </summary>
    <Serializable()>
    Public Class PartlistGroupItem
        Private _nazev As String = ""
        Private _id As Integer = -1
        Private _kod As String = ""
        Public Sub New(id As Integer, kod As String, nazev As String)
            MyBase.New()
            _id = id
            _kod = kod
            _nazev = nazev
        End Sub
        Public ReadOnly Property ID As Integer
            Get
                Return _id
            End Get
        End Property
        Public ReadOnly Property Kod As String
            Get
                Return _kod
            End Get
        End Property
        Public ReadOnly Property Nazev As String
            Get
                Return _nazev
            End Get
        End Property
    End Class
    ''' <summary>
    ''' ID, Nazev and Oem are fixed at construction. Vyskyt and the item dictionary can be changed
    ''' afterwards.
    ''' </summary>
    <Serializable()>
    Public Class PartlistGroup
        Inherits Object
        Private _id As Integer = -1
        Private _oem As String = ""
        Private _nazev As String = ""
        ''' <summary>
        ''' Starts at 1 in both constructors rather than the Integer default of 0.
        ''' </summary>
        Private _vyskyt As Integer = 1
        Private _partlistGroupItems As New Dictionary(Of String, PartlistGroupItem)
        ''' <summary>
        ''' Gives an empty group: ID -1, empty strings rather than Nothing, Vyskyt 1 and a new empty
        ''' dictionary. The field initializers already set the same values.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            _id = -1
            _oem = ""
            _nazev = ""
            _vyskyt = 1
            _partlistGroupItems = New Dictionary(Of String, PartlistGroupItem)
        End Sub
        ''' <summary>
        ''' The parameters come in the order nazev then oem, and both are strings, so a call with
        ''' the two swapped still compiles.
        ''' </summary>
        Public Sub New(id As Integer, nazev As String, oem As String)
            MyBase.New()
            _id = id
            _oem = oem
            _nazev = nazev
            _vyskyt = 1
            _partlistGroupItems = New Dictionary(Of String, PartlistGroupItem)
        End Sub

        Public ReadOnly Property Nazev As String
            Get
                Return _nazev
            End Get
        End Property
        Public ReadOnly Property Oem As String
            Get
                Return _oem
            End Get
        End Property
        Public ReadOnly Property ID As Integer
            Get
                Return _id
            End Get
        End Property
        Public Property Vyskyt As Integer
            Get
                Return _vyskyt
            End Get
            Set(value As Integer)
                _vyskyt = value
            End Set
        End Property

        ''' <summary>
        ''' The getter returns the live dictionary, so items added through it change this group. The
        ''' setter replaces the dictionary as a whole and accepts Nothing, after which reads return
        ''' Nothing.
        ''' </summary>
        Public Property PartlistGroupItems() As Dictionary(Of String, PartlistGroupItem)
            Get
                Return _partlistGroupItems
            End Get
            Set(ByVal value As Dictionary(Of String, PartlistGroupItem))
                _partlistGroupItems = value
            End Set
        End Property
    End Class
    ''' <summary>
    ''' Name, value and unit are all kept as strings and never parsed, so numbers keep whatever
    ''' format the caller gave. There is no parameterless constructor, so each instance starts with
    ''' all three values supplied.
    ''' </summary>
    <Serializable()>
    Public Class TechnicalItem
        Inherits Object

        Private _nazev As String

        Private _hodnota As String

        Private _jednotka As String

        Public Property Nazev() As String
            Get
                Return _nazev
            End Get
            Set(ByVal value As String)
                _nazev = value
            End Set
        End Property

        Public Property Hodnota() As String
            Get
                Return _hodnota
            End Get
            Set(ByVal value As String)
                _hodnota = value
            End Set
        End Property

        Public Property Jednotka() As String
            Get
                Return _jednotka
            End Get
            Set(ByVal value As String)
                _jednotka = value
            End Set
        End Property

        ''' <summary>
        ''' The Me. prefix is needed because VB names are case-insensitive, so the parameters hide
        ''' the properties. Without it, each line would assign a parameter to itself and the
        ''' properties would stay Nothing.
        ''' </summary>
        Public Sub New(ByVal nazev As String, ByVal hodnota As String, ByVal jednotka As String)
            MyBase.New()
            Me.Nazev = nazev
            Me.Hodnota = hodnota
            Me.Jednotka = jednotka
        End Sub
    End Class

    ''' <summary>
    ''' Mixes public fields, auto-properties and properties with private backing fields. BrandName,
    ''' ManufactID, ModelID, MotorID, GenericArticleID and ThumbnailUrl are read-only, so only a
    ''' constructor can fill them.
    ''' </summary>
    <Serializable()>
    Public Class TecDocItem
        Inherits Object
        Public ArticleNo As String = String.Empty
        Public ArticleSearchNo As String = String.Empty
        Public ArticleName As String = String.Empty
        Public ArticleID As Integer = -1
        Public ArticleLinkID As Integer = -1
        ''' <summary>
        ''' The runtime formatter skips NonSerialized fields, and deserialization does not run field
        ''' initializers. A deserialized copy therefore holds Nothing here, not String.Empty.
        ''' </summary>
        <NonSerialized()>
        Private iArticleNoOrig As String = String.Empty
        Private iBrandID As Integer = -1
        Private iBrandName As String = ""
        Private iManufactID As Integer = -1
        Private iModelID As Integer = -1
        Private iMotorID As Integer = -1
        ''' <summary>
        ''' False only for items built with the parameterless constructor, because the other three
        ''' constructors set it to True. After construction only SetValidity changes it.
        ''' </summary>
        Private iValid As Boolean = False
        Private iTecDocHasPartList As Boolean = False
        Private iTecDocHasCsGraphics As Boolean = False
        Private iGenericArticleID As Integer = -1
        Private iUsageNumber As String = ""
        Private iImageUrl As String = ""
        Private iThumbnailUrl As String = ""
        Private iOnStock As Boolean = False
        Private iStockState As Decimal = Decimal.Zero
        Private iIDOem As Integer = -1
        Private iOem As String = ""
        Private iOemZnacka As String = ""
        Public Znacka As String = ""
        ''' <summary>
        ''' These collections start empty in every constructor because field initializers run before
        ''' each constructor body. The getters return the live lists, so callers fill them in place.
        ''' </summary>
        Private iPartlistGroups As New List(Of PartlistGroup)
        Public ImagesBig As New List(Of String)
        Public ImagesSmall As New List(Of String)
        Private iTechnicalItems As New List(Of TechnicalItem)
        Private iHideWhenOutOfStock As Boolean = False
        Public Property AdditionalName As String = ""
        Public Property QtyPerPackingUnit As Double = 1.0
        Public Property ReplacedByNumber As String = ""
        Public Property ReplacingNumber As String = ""
        ''' <summary>
        ''' Like iArticleNoOrig, this is left out of serialization and read or written through
        ''' Get/Set methods instead of a property.
        ''' </summary>
        <NonSerialized()>
        Private _note As String = String.Empty
        Public Property Hidden As Boolean = False
        Public Property TargetType As TecDocTargetType = TecDocTargetType.NA
        Public Property HasUsage As Boolean = False
        Public Property HasSecurityInfo As Boolean = False
        Public Property HasPartsList As Boolean = False
        ''' <summary>
        ''' True only when Documents is not Nothing and holds at least one entry. Documents has a
        ''' public setter, so the Nothing check stops this getter from throwing when a caller sets
        ''' it to Nothing.
        ''' </summary>
        Public ReadOnly Property HasDocuments() As Boolean
            Get
                If Documents Is Nothing Then Return False
                If Documents.Count > 0 Then
                    Return True
                Else
                    Return False
                End If
            End Get
        End Property

        Public Function GetNote() As String
            Return _note
        End Function

        Public Sub SetNote(value As String)
            _note = value
        End Sub

        Public ReadOnly Property Valid() As Boolean
            Get
                Return iValid
            End Get
        End Property

        Public Function GetArticleNoOrig() As String
            Return iArticleNoOrig
        End Function

        Public Sub SetArticleNoOrig(value As String)
            iArticleNoOrig = value
        End Sub
        Public Property State As Long = 0
        Public Property StateName As String = ""
        ''' <summary>
        ''' Starts as an empty list, so HasDocuments stays False until documents are added.
        ''' </summary>
        Public Property Documents As List(Of TecDocItemDocumentInfo) = New List(Of TecDocItemDocumentInfo)
        ''' <summary>
        ''' The only constructor that fills ManufactID, ModelID and MotorID from arguments. Image,
        ''' stock and search-number values keep their defaults: empty strings, False and zero.
        ''' </summary>
        Public Sub New(ArticleNo As String, ArticleName As String,
                       ArticleID As Integer, ArticleLinkID As Integer,
                       BrandID As Integer, BrandName As String,
                       ManufactID As Integer, ModelID As Integer,
                       MotorID As Integer, GenericArticleID As Integer)
            MyBase.New()
            Me.ArticleNo = ArticleNo
            Me.ArticleName = ArticleName
            Me.ArticleID = ArticleID
            Me.ArticleLinkID = ArticleLinkID
            iBrandID = BrandID
            iBrandName = BrandName
            iManufactID = ManufactID
            iModelID = ModelID
            iMotorID = MotorID
            iValid = True
            iGenericArticleID = GenericArticleID
        End Sub

        ''' <summary>
        ''' ArticleLinkID, ManufactID, ModelID, MotorID and GenericArticleID are set to -1
        ''' explicitly, which matches their initializers. Of the constructors, only this one fills
        ''' ThumbnailUrl, ImageUrl, OnStock and StockState.
        ''' </summary>
        Public Sub New(ArticleNo As String, ArticleName As String,
                       ArticleID As Integer,
                       BrandID As Integer, BrandName As String,
                       ImageUrl As String, ThumbnailUrl As String,
                       OnStock As Boolean, StockState As Decimal)
            MyBase.New()
            Me.ArticleNo = ArticleNo
            Me.ArticleName = ArticleName
            Me.ArticleID = ArticleID
            Me.ArticleLinkID = -1
            iBrandID = BrandID
            iBrandName = BrandName
            iManufactID = -1
            iModelID = -1
            iMotorID = -1
            iValid = True
            iGenericArticleID = -1
            iImageUrl = ImageUrl
            iThumbnailUrl = ThumbnailUrl
            iOnStock = OnStock
            iStockState = StockState
        End Sub
        ''' <summary>
        ''' Leaves every field at its initializer value, including Valid = False. The item reports
        ''' Valid only after SetValidity(True) is called.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' ArticleLinkID is copied from ArticleID rather than passed in: ArticleID 123 gives
        ''' ArticleLinkID 123. ManufactID, ModelID and MotorID keep -1. This is the only constructor
        ''' that sets ArticleSearchNo.
        ''' </summary>
        Public Sub New(ArticleNo As String, ArticleName As String,
                       ArticleID As Integer,
                       BrandID As Integer, BrandName As String,
                       GenericArticleID As Integer, ArticleSearchNo As String)
            MyBase.New()
            Me.ArticleNo = ArticleNo
            Me.ArticleName = ArticleName
            Me.ArticleID = ArticleID
            Me.ArticleLinkID = ArticleID
            iBrandID = BrandID
            iBrandName = BrandName
            iValid = True
            iGenericArticleID = GenericArticleID
            Me.ArticleSearchNo = ArticleSearchNo
        End Sub

        Public ReadOnly Property GenericArticleID() As Integer
            Get
                Return iGenericArticleID
            End Get
        End Property

        ''' <summary>
        ''' Writable, unlike BrandName. For example, an item built with BrandID 5 and then given
        ''' BrandID 7 still returns the BrandName passed to the constructor.
        ''' </summary>
        Public Property BrandID() As Integer
            Get
                Return iBrandID
            End Get
            Set(ByVal value As Integer)
                iBrandID = value
            End Set
        End Property

        Public ReadOnly Property BrandName() As String
            Get
                Return iBrandName
            End Get
        End Property

        Public ReadOnly Property ManufactID() As Integer
            Get
                Return iManufactID
            End Get
        End Property

        Public ReadOnly Property ModelID() As Integer
            Get
                Return iModelID
            End Get
        End Property

        Public ReadOnly Property MotorID() As Integer
            Get
                Return iMotorID
            End Get
        End Property

        Public Property ImageUrl() As String
            Get
                Return iImageUrl
            End Get
            Set(ByVal value As String)
                iImageUrl = value
            End Set
        End Property

        Public ReadOnly Property ThumbnailUrl() As String
            Get
                Return iThumbnailUrl
            End Get
        End Property

        Public Property OnStock() As Boolean
            Get
                Return iOnStock
            End Get
            Set(ByVal value As Boolean)
                iOnStock = value
            End Set
        End Property

        Public Property StockState() As Decimal
            Get
                Return iStockState
            End Get
            Set(ByVal value As Decimal)
                iStockState = value
            End Set
        End Property

        Public Property IDOem() As Integer
            Get
                Return iIDOem
            End Get
            Set(ByVal value As Integer)
                iIDOem = value
            End Set
        End Property

        Public Property Oem() As String
            Get
                Return iOem
            End Get
            Set(ByVal value As String)
                iOem = value
            End Set
        End Property

        Public Property OemZnacka() As String
            Get
                Return iOemZnacka
            End Get
            Set(ByVal value As String)
                iOemZnacka = value
            End Set
        End Property

        ''' <summary>
        ''' The setter swaps the list reference, so the list it replaces is no longer linked to this
        ''' item.
        ''' </summary>
        Public Property PartlistGroups() As List(Of PartlistGroup)
            Get
                Return iPartlistGroups
            End Get
            Set(ByVal value As List(Of PartlistGroup))
                iPartlistGroups = value
            End Set
        End Property
        Public Property TecDocHasPartList() As Boolean
            Get
                Return iTecDocHasPartList
            End Get
            Set(ByVal value As Boolean)
                iTecDocHasPartList = value
            End Set
        End Property
        Public Property TecDocHasCsGraphics() As Boolean
            Get
                Return iTecDocHasCsGraphics
            End Get
            Set(ByVal value As Boolean)
                iTecDocHasCsGraphics = value
            End Set
        End Property
        Public Property UsageNumber() As String
            Get
                Return iUsageNumber
            End Get
            Set(ByVal value As String)
                iUsageNumber = value
            End Set
        End Property

        ''' <summary>
        ''' Works the same way as PartlistGroups: the getter returns the live list and the setter
        ''' replaces the reference.
        ''' </summary>
        Public Property TechnicalItems() As List(Of TechnicalItem)
            Get
                Return iTechnicalItems
            End Get
            Set(ByVal value As List(Of TechnicalItem))
                iTechnicalItems = value
            End Set
        End Property
        Public Property HideWhenOutOfStock() As Boolean
            Get
                Return iHideWhenOutOfStock
            End Get
            Set(value As Boolean)
                iHideWhenOutOfStock = value
            End Set
        End Property

        ''' <summary>
        ''' The only way to change Valid after construction. For example, New TecDocItem() reports
        ''' Valid = False until SetValidity(True) is called.
        ''' </summary>
        Public Sub SetValidity(ByVal validity As Boolean)
            iValid = validity
        End Sub
    End Class
    ''' <summary>
    ''' The read-only auto-properties are assigned in the constructor through their implicit
    ''' underscore backing fields. Because this is the only constructor, the initializer values (""
    ''' and -1) are always overwritten.
    ''' </summary>
    <Serializable()>
    Public Class TecDocItemDocumentInfo
        Public ReadOnly Property DocID As String = ""
        Public ReadOnly Property DocName As String = ""
        Public ReadOnly Property DocTypeID As Long = -1
        Public ReadOnly Property DocTypeName As String = ""
        Public ReadOnly Property DocLinkID As Long = 0
        Public Sub New(DocID As String, DocName As String, DocTypeID As Long, DocTypeName As String, DocLinkID As Long)
            Me._DocID = DocID
            Me._DocName = DocName
            Me._DocTypeID = DocTypeID
            Me._DocTypeName = DocTypeName
            Me._DocLinkID = DocLinkID
        End Sub
    End Class
    ''' <summary>
    ''' Only IsSelected can change after construction. The one- and two-argument constructors leave
    ''' Name and Type as Nothing, and the one-argument constructor also leaves IsSelected False.
    ''' </summary>
    <Serializable()>
    Public Class TecDocCriteriaAttributeValue
        Public ReadOnly Property Name As String
        Public ReadOnly Property Value As String
        Public ReadOnly Property Type As String
        Public Property IsSelected As Boolean
        ''' <summary>
        ''' Sets only Value, so Name and Type stay Nothing and IsSelected stays False.
        ''' </summary>
        Public Sub New(value As String)
            Me._Value = value
        End Sub
        Public Sub New(value As String, isSelected As Boolean)
            Me._Value = value
            Me.IsSelected = isSelected
        End Sub
        ''' <summary>
        ''' The only constructor that fills Name and Type. Its arguments come in the order name,
        ''' value, type, and all three are strings, so a call with them swapped still compiles.
        ''' </summary>
        Public Sub New(name As String, value As String, type As String, isSelected As Boolean)
            Me._Value = value
            Me.IsSelected = isSelected
            Me._Name = name
            Me._Type = type
        End Sub
    End Class
#End Region


End Namespace
