' Serializable data holders for discount entries and customers. DiscountItem and
' DiscountItemInclValue pair an ID and a UrovenSkladu level with text, and each exposes a copy of
' that text with "<" escaped for HTML output. The two List subclasses only collect them.
' CustomerList wraps a Visual Basic Collection of CustomerListItem keyed by customer ID, so adding
' is ignored for an ID already present, and reading goes by position. CustomerListItem takes all
' its values in the constructor and offers only read-only properties, so it cannot change after it
' is built.
Imports InterfaceDefinition.RALMETECAdministrator
Imports InterfaceDefinition.Produkty.Enums

Namespace RALMETECAdministrator
    ''' <summary>
    ''' The defaults (-1, _unknown, empty name) apply only until the constructor runs, and the
    ''' constructor always overwrites all four.
    ''' </summary>
    <Serializable()> Public Class DiscountItem
        Property ID As Integer = -1
        Property Type As InterfaceDefinition.Produkty.Enums.UrovenSkladu = InterfaceDefinition.Produkty.Enums.UrovenSkladu._unknown
        Property Name As String = String.Empty
        ''' <summary>
        ''' Escapes only "&lt;", which is enough to stop the name being read as markup. For example
        ''' "A&lt;B &amp; C&gt;" becomes "A&amp;lt;B &amp; C&gt;", while "&amp;" and "&gt;" pass
        ''' through unchanged. A Nothing name yields an empty string instead of throwing.
        ''' </summary>
        Public ReadOnly Property NameHtml As String
            Get
                Return If(Me.Name Is Nothing, String.Empty, Me.Name.Replace("<", "&lt;"))
            End Get
        End Property

        Property Children As Integer = 0
        Sub New(ByVal id As Integer, ByVal type As InterfaceDefinition.Produkty.Enums.UrovenSkladu, ByVal name As String, ByVal children As Integer)
            Me.ID = id
            Me.Type = type
            Me.Name = name
            Me.Children = children
        End Sub
    End Class

    <Serializable()> Public Class DiscountItemsList
        Inherits Generic.List(Of DiscountItem)
    End Class

    ''' <summary>
    ''' Carries a discount and a minimum margin for one level entry. Path takes the place of
    ''' DiscountItem's Name.
    ''' </summary>
    <Serializable()> Public Class DiscountItemInclValue
        ''' <summary>
        ''' Assigned only by the four-argument constructor, where it gets the same value as Type.
        ''' With the five-argument constructor it keeps the enum's default value.
        ''' </summary>
        Dim _level As UrovenSkladu
        Property ID As Integer = -1
        Property Type As InterfaceDefinition.Produkty.Enums.UrovenSkladu = InterfaceDefinition.Produkty.Enums.UrovenSkladu._unknown
        Property Path As String = String.Empty
        ''' <summary>
        ''' Same escaping as DiscountItem.NameHtml: only "&lt;" is replaced, and Nothing gives an
        ''' empty string.
        ''' </summary>
        Public ReadOnly Property PathHtml As String
            Get
                Return If(Me.Path Is Nothing, String.Empty, Me.Path.Replace("<", "&lt;"))
            End Get
        End Property
        Property Discount As Double = 0.0
        Property MinMargin As Double = 0.0
        ''' <summary>
        ''' This overload stores level in _level and in Type; MinMargin
        ''' stays 0.0. Assigning _ID, _Type, _Path and _Discount writes the property backing fields
        ''' directly.
        ''' </summary>
        Sub New(ByVal id As Integer, ByVal level As UrovenSkladu, ByVal path As String, ByVal discount As Double)
            Me._ID = id
            Me._level = level
            Me._Type = level
            Me._Path = path
            Me._Discount = discount
        End Sub

        ''' <summary>
        ''' Unlike the four-argument overload, this one sets MinMargin as well.
        ''' </summary>
        Sub New(ByVal id As Integer, ByVal type As InterfaceDefinition.Produkty.Enums.UrovenSkladu, ByVal path As String, ByVal discount As Double, minMargin As Double)
            Me.ID = id
            Me.Type = type
            Me.Path = path
            Me.Discount = discount
            Me.MinMargin = minMargin
        End Sub
    End Class

    <Serializable()> Public Class DiscountItemsInclValuesList
        Inherits Generic.List(Of DiscountItemInclValue)
    End Class

    <Serializable>
    Public Class CustomerList
        ''' <summary>
        ''' Uses keyed storage so that Add can detect an ID it already holds. The Integer ID is
        ''' turned into a string when it serves as the key.
        ''' </summary>
        Private iList As Collection
        Public Sub New()
            iList = New Collection
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return iList.Count
            End Get
        End Property
        Public Sub Add(ByVal Item As CustomerListItem)
            ' A second item with an ID already present is dropped silently, so the first one added
            ' wins. A Nothing item throws when Item.ID is read.
            If Not iList.Contains(Item.ID) Then
                iList.Add(Item, Item.ID)
            End If
        End Sub
        ''' <summary>
        ''' An Integer passed to Collection.Item is a 1-based position, not a key. Item(1) is the
        ''' first customer added, not the customer whose ID is 1, and Item(0) or an index above
        ''' Count throws.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal Index As Integer) As CustomerListItem
            Get
                Return iList.Item(Index)
            End Get
        End Property
    End Class

    <Serializable>
    Public Class CustomerListItem
        ''' <summary>
        ''' Every argument is stored as given, with no checks. Nothing strings stay Nothing and do
        ''' not fall back to the empty defaults.
        ''' </summary>
        Public Sub New(
                     ByVal ID As Integer,
                     ByVal IDShow As String,
                     ByVal idParent As Integer,
                     ByVal name As String,
                     ByVal addr1 As String,
                     ByVal addr2 As String,
                     ByVal addr3 As String,
                     ByVal addr4 As String,
                     ByVal country As String,
                     ByVal regNum As String,
                     ByVal blocked As Boolean)
            iID = ID
            iIDShow = IDShow
            _idParent = idParent
            iName = name
            iAddr1 = addr1
            iAddr2 = addr2
            iAddr3 = addr3
            iAddr4 = addr4
            iCountry = country
            iRegNum = regNum
            iBlocked = blocked
        End Sub
        ''' <summary>
        ''' These initial values are always replaced, because the only constructor assigns every
        ''' field.
        ''' </summary>
        Private iIDShow As String = ""
        Private iID As Integer = -1
        Private _idParent As Integer = -1
        Private iName As String = ""
        Private iAddr1 As String = ""
        Private iAddr2 As String = ""
        Private iAddr3 As String = ""
        Private iAddr4 As String = ""
        Private iCountry As String = ""
        Private iRegNum As String = ""
        Private iBlocked As Boolean = False
        ReadOnly Property ID() As Integer
            Get
                Return iID
            End Get
        End Property
        ReadOnly Property IDShow() As String
            Get
                Return iIDShow
            End Get
        End Property
        ReadOnly Property IDParent As Integer
            Get
                Return _idParent
            End Get
        End Property
        ReadOnly Property Name() As String
            Get
                Return iName
            End Get
        End Property
        ReadOnly Property Addr1() As String
            Get
                Return iAddr1
            End Get
        End Property
        ReadOnly Property Addr2() As String
            Get
                Return iAddr2
            End Get
        End Property
        ReadOnly Property Addr3() As String
            Get
                Return iAddr3
            End Get
        End Property
        ReadOnly Property Addr4() As String
            Get
                Return iAddr4
            End Get
        End Property
        ReadOnly Property Country() As String
            Get
                Return iCountry
            End Get
        End Property
        ReadOnly Property RegNum() As String
            Get
                Return iRegNum
            End Get
        End Property
        ReadOnly Property Blocked() As Boolean
            Get
                Return iBlocked
            End Get
        End Property
    End Class

End Namespace
