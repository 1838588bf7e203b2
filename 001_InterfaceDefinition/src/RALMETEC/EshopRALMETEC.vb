' Serializable data holders for catalog item details, technical parameters, images, tail groups,
' search history, shortcuts and vehicle descriptions. Most classes simply wrap private fields or
' auto-properties. The result classes add keyed collections that drop duplicates on Add, so the
' first item stored for a key wins. The Collection-backed classes and
' CatalogItemDetailResult_FullList are indexed from 1, while the List-derived classes and
' WebCatalogItemDetail index from 0. The main logic is CatalogItemDetailResult_FullList.SubList,
' which filters by group and stock rule into a new instance of the same class.
Namespace RALMETEC
<Serializable()>
Public Class WebCatalogItemTechnicalParameter

    Private iName As String = ""
    Private iValue As String = ""
    Private iUnit As String = ""
    ''' <summary>
    ''' The only constructor always overwrites this, so _NA is seen only when a caller passes it.
    ''' </summary>
    Private iSourceType As WebCatalogItem.WebCatalogItemSourceType = WebCatalogItem.WebCatalogItemSourceType._NA

    ''' <summary>
    ''' Stores the four arguments unchanged with no check, so the fields can hold Nothing despite
    ''' their "" initialisers.
    ''' </summary>
    Public Sub New(Name As String, Value As String, Unit As String, SourceType As WebCatalogItem.WebCatalogItemSourceType)
        iName = Name
        iValue = Value
        iUnit = Unit
        iSourceType = SourceType
    End Sub

    Public Property Name As String
        Get
            Return iName
        End Get
        Set(value As String)
            iName = value
        End Set
    End Property

    Public Property Value As String
        Get
            Return iValue
        End Get
        Set(value As String)
            iValue = value
        End Set
    End Property

    Public Property Unit As String
        Get
            Return iUnit
        End Get
        Set(value As String)
            iUnit = value
        End Set
    End Property

    Public Property SourceType As WebCatalogItem.WebCatalogItemSourceType
        Get
            Return iSourceType
        End Get
        Set(value As WebCatalogItem.WebCatalogItemSourceType)
            iSourceType = value
        End Set
    End Property

End Class

<Serializable()>
Public Class WebCatalogItemDetail

    ''' <summary>
    ''' The list is created here and again in the constructor; Add, Count, Item and Clear all act on
    ''' whichever list iParams currently points to.
    ''' </summary>
    Private iParams As New List(Of WebCatalogItemTechnicalParameter)
    Private iAdditionalInfo As String = ""
    ''' <summary>
    ''' Both document IDs and ArticleState start at -1 until assigned.
    ''' </summary>
    Private iTecDocImageDocumentID As Integer = -1
    Private iCatalogImageDocumentID As Integer = -1
    Private iTecDocHasPartList As Boolean = False
    Private iTecDocHasCsGraphics As Boolean = False

    Public Property ArticleState As Int32 = -1

    Public Sub New()
        iParams = New List(Of WebCatalogItemTechnicalParameter)
    End Sub

    ''' <summary>
    ''' The setter stores the caller's list itself, so later Add and Clear calls change that list;
    ''' assigning Nothing makes Count, Item, Add and Clear throw NullReferenceException.
    ''' </summary>
    Public Property Params As List(Of WebCatalogItemTechnicalParameter)
        Get
            Return iParams
        End Get
        Set(value As List(Of WebCatalogItemTechnicalParameter))
            iParams = value
        End Set
    End Property

    Public Sub Add(Name As String, Value As String, Unit As String, SourceType As WebCatalogItem.WebCatalogItemSourceType)
        Dim item As New WebCatalogItemTechnicalParameter(Name, Value, Unit, SourceType)
        iParams.Add(item)
    End Sub

    Public ReadOnly Property Count As Integer
        Get
            Return iParams.Count
        End Get
    End Property

    ''' <summary>
    ''' Zero-based, unlike the Collection-backed classes below; an index outside 0 to Count-1 throws
    ''' ArgumentOutOfRangeException.
    ''' </summary>
    Default Public ReadOnly Property Item(Index As Integer) As WebCatalogItemTechnicalParameter
        Get
            Return iParams(Index)
        End Get
    End Property

    Public Sub Clear()
        iParams.Clear()
    End Sub

    Public Property AdditionalInfo As String
        Get
            Return iAdditionalInfo
        End Get
        Set(value As String)
            iAdditionalInfo = value
        End Set
    End Property

    Public Property TecDocImageDocumentID As Integer
        Get
            Return iTecDocImageDocumentID
        End Get
        Set(value As Integer)
            iTecDocImageDocumentID = value
        End Set
    End Property

    Public Property CatalogImageDocumentID As Integer
        Get
            Return iCatalogImageDocumentID
        End Get
        Set(value As Integer)
            iCatalogImageDocumentID = value
        End Set
    End Property

    Public Property TecDocHasPartList As Boolean
        Get
            Return iTecDocHasPartList
        End Get
        Set(value As Boolean)
            iTecDocHasPartList = value
        End Set
    End Property

    Public Property TecDocHasCsGraphics As Boolean
        Get
            Return iTecDocHasCsGraphics
        End Get
        Set(value As Boolean)
            iTecDocHasCsGraphics = value
        End Set
    End Property

End Class

<Serializable()>
Public Class CatalogItemDetailResult_Priorized

    ''' <summary>
    ''' Keyed VB Collection; the key is the group ID plus "_KEY", e.g. group 12 is stored under
    ''' "12_KEY", so each group holds at most one item.
    ''' </summary>
    Private iList As New Collection

    Public Sub New()
    End Sub

    Public Sub Add(Item As CatalogItemDetail)
        ' The first item added for a group wins; a later item with the same IDSkupina is silently
        ' ignored rather than replacing it, so the call order decides which detail is kept.
        If iList.Contains(Item.IDSkupina.ToString & "_KEY") = False Then iList.Add(Item, Item.IDSkupina.ToString & "_KEY")
    End Sub

    Public ReadOnly Property Count As Integer
        Get
            Return iList.Count
        End Get
    End Property

    ''' <summary>
    ''' Collection indexing is 1-based: Item(1) is the first added item, and Item(0) or
    ''' Item(Count+1) throws.
    ''' </summary>
    Default Public ReadOnly Property Item(Index As Integer) As CatalogItemDetail
        Get
            Return iList(Index)
        End Get
    End Property

    ''' <summary>
    ''' A missing group returns a new, empty CatalogItemDetail instead of Nothing, so callers cannot
    ''' detect absence with a null check; the returned object is not added to the list.
    ''' </summary>
    Public ReadOnly Property ItemByIDSkupina(IDSkupina As Integer) As CatalogItemDetail
        Get
            If iList.Contains(IDSkupina.ToString & "_KEY") = True Then
                Return iList.Item(IDSkupina.ToString & "_KEY")
            Else
                Return New CatalogItemDetail()
            End If
        End Get
    End Property

End Class

<Serializable()>
Public Class CatalogItemDetailResult_FullList

    ''' <summary>
    ''' The key is group ID, "_KEY_", product ID, so one product can appear once per group. Entries
    ''' sort by key string, not by number: "10_KEY_5" comes before "2_KEY_5".
    ''' </summary>
    Private _items As New Generic.SortedList(Of String, CatalogItemDetail)

    Public Sub Add(Item As CatalogItemDetail)
        ' A repeated group-and-product pair is ignored, keeping the first item added.
        If _items.ContainsKey(Item.IDSkupina.ToString & "_KEY_" & Item.IDProdukt.ToString) = False Then
            _items.Add(Item.IDSkupina.ToString & "_KEY_" & Item.IDProdukt.ToString, Item)
        End If
    End Sub

    Default Public ReadOnly Property Item(Index As Integer) As CatalogItemDetail
        Get
            ' Subtracting 1 makes the index 1-based like the Collection classes: Item(1) returns
            ' Values(0), the entry with the smallest key, and Item(0) throws
            ' ArgumentOutOfRangeException.
            Return _items.Values(Index - 1)
        End Get
    End Property

    Public ReadOnly Property ItemByID(IDSkupina As Integer, IDProdukt As Integer) As CatalogItemDetail
        Get
            ' Unlike ItemByIDSkupina above, a missing key throws KeyNotFoundException instead of
            ' returning an empty item.
            Return _items.Item(IDSkupina.ToString & "_KEY_" & IDProdukt.ToString)
        End Get
    End Property

    ''' <summary>
    ''' Builds a new List on every read, in key order; changing it does not affect _items, though
    ''' the CatalogItemDetail objects themselves are shared.
    ''' </summary>
    Public ReadOnly Property Items As List(Of CatalogItemDetail)
        Get
            Dim result As New List(Of CatalogItemDetail)
            For Each i As CatalogItemDetail In _items.Values
                result.Add(i)
            Next
            Return result
        End Get
    End Property

    Public ReadOnly Property Count As Integer
        Get
            Return _items.Count
        End Get
    End Property

    ''' <summary>
    ''' Returns a new list holding only items of the given group that pass the stock rule; the items
    ''' are the same objects, not copies, and keep their key order.
    ''' </summary>
    Public ReadOnly Property SubList(IDSkupina As Integer) As CatalogItemDetailResult_FullList
        Get
            Dim r As New CatalogItemDetailResult_FullList()
            For Each item As CatalogItemDetail In _items.Values
                If item.SkrytPokudNeniSkladem = False Then 'pokud je produkt neskladem, pri nastaveni jej zobrazit je dostupny vzdy!
                    If item.IDSkupina = IDSkupina Then
                        r.Add(item)
                    End If
                Else
                    ' Flagged items are kept only when IsOnStock(True) is true. Example: group 5
                    ' holds one unflagged item and one flagged item whose IsOnStock is false, so
                    ' SubList(5).Count is 1. The stock check runs before the group comparison, so
                    ' it is also called for items of other groups.
                    If item.StavySkladu.IsOnStock(True) Then 'skryvat neskladem a je neco skladem
                        If item.IDSkupina = IDSkupina Then
                            r.Add(item)
                        End If
                    End If
                End If
            Next
            Return r
        End Get
    End Property

End Class

<Serializable()>
Public Class FullListProduct
    Private iIDSkupina As Integer = -1
    Private iZnacka As String = ""
    Private iDPHSazba As Double = 0
    Private iKodSkupiny As String = ""
    Private iKodProduktu As String = ""
    Private iZkratkaDodavatele As String = ""
    Private iSkrytPokudNeniSkladem As Boolean = False

    ''' <summary>
    ''' These three fields are public besides their read-only properties, so code can change
    ''' product, supplier and stock state directly, while the other values stay fixed after
    ''' construction.
    ''' </summary>
    Public iIDProdukt As Integer = -1
    Public iIDDodavatel As Integer = -1
    Public iStavSkladu As CatalogItemStockStates
    ''' <summary>
    ''' The price starts as a CatalogItemPrice built with -1 and is the only value with a public
    ''' setter.
    ''' </summary>
    Private iCena As CatalogItemPrice = New CatalogItemPrice(-1)

    Public ReadOnly Property IDSkupina As Integer
        Get
            Return iIDSkupina
        End Get
    End Property

    ''' <summary>
    ''' Arguments are stored unchecked; their order differs from the field declaration order, so
    ''' positional calls must follow this signature.
    ''' </summary>
    Public Sub New(ByVal IDSkupina As Integer, ByVal IDProdukt As Integer, ByVal IDDodavatel As Integer, ByVal StavSkladu As CatalogItemStockStates, ByVal ZkratkaDodavatele As String, ByVal SkrytPokudNeniSkladem As Boolean, ByVal DPHSazba As Double, ByVal KodSkupiny As String, ByVal KodProduktu As String, ByVal Znacka As String)
        iIDSkupina = IDSkupina
        iIDProdukt = IDProdukt
        iIDDodavatel = IDDodavatel
        iStavSkladu = StavSkladu
        iDPHSazba = DPHSazba
        iKodSkupiny = KodSkupiny
        iKodProduktu = KodProduktu
        iZkratkaDodavatele = ZkratkaDodavatele
        iSkrytPokudNeniSkladem = SkrytPokudNeniSkladem
        iZnacka = Znacka
    End Sub

    Public ReadOnly Property Znacka As String
        Get
            Return iZnacka
        End Get
    End Property

    Public ReadOnly Property DPHSazba As Double
        Get
            Return iDPHSazba
        End Get
    End Property

    Public ReadOnly Property KodSkupiny As String
        Get
            Return iKodSkupiny
        End Get
    End Property

    Public ReadOnly Property KodProduktu As String
        Get
            Return iKodProduktu
        End Get
    End Property

    Public ReadOnly Property ZkratkaDodavatele As String
        Get
            Return iZkratkaDodavatele
        End Get
    End Property

    Public ReadOnly Property SkrytPokudNeniSkladem As Boolean
        Get
            Return iSkrytPokudNeniSkladem
        End Get
    End Property

    Public ReadOnly Property IDProdukt As Integer
        Get
            Return iIDProdukt
        End Get
    End Property

    Public ReadOnly Property IDDodavatel As Integer
        Get
            Return iIDDodavatel
        End Get
    End Property

    Public ReadOnly Property StavSkladu As CatalogItemStockStates
        Get
            Return iStavSkladu
        End Get
    End Property

    Public Property Cena As CatalogItemPrice
        Get
            Return iCena
        End Get
        Set(value As CatalogItemPrice)
            iCena = value
        End Set
    End Property

End Class

<Serializable()>
Public Class CatalogItemImageList
    Private iIDSkupina As Integer = -1
    ''' <summary>
    ''' Keyed by the image ID as a string, e.g. 42 under "42", so each ID is stored once, in order
    ''' of first insertion.
    ''' </summary>
    Private iList As Collection

    Public Sub New(IDSkupina As Integer)
        iIDSkupina = IDSkupina
        iList = New Collection()
    End Sub

    Public Sub Add(ID As Integer)
        ' Adding an ID already present does nothing.
        If iList.Contains(CStr(ID)) = False Then iList.Add(ID, CStr(ID))
    End Sub


    Public ReadOnly Property Count As Integer
        Get
            Return iList.Count
        End Get
    End Property

    ''' <summary>
    ''' 1-based Collection index; the stored Object is converted back to Integer on return.
    ''' </summary>
    Default Public ReadOnly Property Item(Index As Integer) As Integer
        Get
            Return iList(Index)
        End Get
    End Property
End Class

<Serializable()>
Public Class CatalogItemImage

    Private iID As Integer = -1
    Private iAbsPath As String = ""
    Private iRelPath As String = ""
    Private iName As String = ""
    Private iIndex As Integer = 0
    Private iWidth As Integer = 0
    Private iHeight As Integer = 0
    Private iErrText As String = ""
    Private iFound As Boolean = False

    Public Sub New(ID As Integer)
        iID = ID
    End Sub

    Public ReadOnly Property ID As Integer
        Get
            Return iID
        End Get
    End Property

    Public Property AbsPath As String
        Get
            Return iAbsPath
        End Get
        Set(value As String)
            iAbsPath = value
        End Set
    End Property

    Public Property RelPath As String
        Get
            Return iRelPath
        End Get
        Set(value As String)
            iRelPath = value
        End Set
    End Property

    Public Property Name As String
        Get
            Return iName
        End Get
        Set(value As String)
            iName = value
        End Set
    End Property

    Public Property Index As Integer
        Get
            Return iIndex
        End Get
        Set(value As Integer)
            iIndex = value
        End Set
    End Property

    Public Property Width As Integer
        Get
            Return iWidth
        End Get
        Set(value As Integer)
            iWidth = value
        End Set
    End Property

    Public Property Height As Integer
        Get
            Return iHeight
        End Get
        Set(value As Integer)
            iHeight = value
        End Set
    End Property

    Public Property ErrText As String
        Get
            Return iErrText
        End Get
        Set(value As String)
            iErrText = value
        End Set
    End Property

    ''' <summary>
    ''' True only when both paths are non-empty; Found is set separately and is not part of this
    ''' test. Because And evaluates both sides, a path set to Nothing through its setter makes this
    ''' throw NullReferenceException.
    ''' </summary>
    Public ReadOnly Property Valid As Boolean
        Get
            If iRelPath.Length > 0 And AbsPath.Length > 0 Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Public Property Found As Boolean
        Get
            Return iFound
        End Get
        Set(value As Boolean)
            iFound = value
        End Set
    End Property

End Class

''' <summary>
''' A plain zero-based list with no duplicate check, unlike the keyed result classes above.
''' </summary>
<Serializable()>
Public Class CatalogItemTailGroupsResult
    Inherits List(Of CatalogItemTailGroup)
End Class


<Serializable()>
Public Class CatalogItemTailGroup

    Private iIDNazev As Integer = -1
    Private iIDSkupina As Integer = -1
    Private iIDOem As Integer = -1
    Private iNazev As String = ""
    Private iTailsCount As Integer = 0

    ''' <summary>
    ''' The argument order is IDNazev, Nazev, IDSkupina, IDOem, TailsCount; none of the values can
    ''' change afterwards.
    ''' </summary>
    Public Sub New(IDNazev As Integer, Nazev As String, IDSkupina As Integer, IDOem As Integer, TailsCount As Integer)
        iIDSkupina = IDSkupina
        iIDOem = IDOem
        iIDNazev = IDNazev
        iNazev = Nazev
        iTailsCount = TailsCount
    End Sub

    Public ReadOnly Property Nazev As String
        Get
            Return iNazev
        End Get
    End Property

    Public ReadOnly Property IDOem As Integer
        Get
            Return iIDOem
        End Get
    End Property

    Public ReadOnly Property IDSkupina As Integer
        Get
            Return iIDSkupina
        End Get
    End Property

    Public ReadOnly Property IDNazev As Integer
        Get
            Return iIDNazev
        End Get
    End Property

    Public ReadOnly Property TailsCount As Integer
        Get
            Return iTailsCount
        End Get
    End Property

End Class

<Serializable()>
Public Class CatalogItemTailGroups2
    Inherits List(Of CatalogItemTailGroup2)
End Class

<Serializable()>
Public Class CatalogItemTailGroup2
    Public Property IDNazev As Integer = -1
    Public Property IDSkupina As Integer = -1
    Public Property IDOem As Integer = -1
    Public Property Nazev As String = String.Empty
    Public Property TailsCount As Integer = 0
    Public Property ImgIDs As String = String.Empty

    ''' <summary>
    ''' This argument order starts with idOem and differs from CatalogItemTailGroup's constructor,
    ''' so positional calls must not be copied between the two; all properties stay writable.
    ''' </summary>
    Public Sub New(idOem As Integer, idSkupina As Integer, idNazev As Integer, nazev As String, tailsCount As Integer, imgIDs As String)
        Me.IDOem = idOem
        Me.IDSkupina = idSkupina
        Me.IDNazev = idNazev
        Me.Nazev = nazev
        Me.TailsCount = tailsCount
        Me.ImgIDs = imgIDs
    End Sub
End Class

<Serializable>
Public Class BearingItemSelection

    Public Sub New()
        ' Both sets are created here so callers can add at once; a SortedSet keeps each code or
        ' brand once, in sorted order, and its Add returns False for a duplicate.
        Codes = New SortedSet(Of String)
        Brands = New SortedSet(Of String)
    End Sub

    Public Property Codes As SortedSet(Of String)
    Public Property Brands As SortedSet(Of String)

End Class

''' <summary>
''' ContactCenter, EshopImage, ShortcutItem and VehicleDetails carry no Serializable attribute,
''' unlike the other classes here.
''' </summary>
Public Class ContactCenter

    Public Property Name As String = String.Empty
    Public Property Phone As String = String.Empty
    Public Property Email As String = String.Empty

    Public Sub New(name As String, phone As String, email As String)
        Me.Name = name
        Me.Phone = phone
        Me.Email = email
    End Sub

End Class

Public Class EshopImage
    ''' <summary>
    ''' Explicit values 1 to 8; no member has 0, so a default ImageTypes value matches none of the
    ''' named members.
    ''' </summary>
    Public Enum ImageTypes As Integer
        Slideshow = 1
        SelectedCategories = 2
        Product = 3
        ProductImageID = 4
        UniversalPartsCategory = 5
        TecDocConstructionGroup = 6
        TextAction = 7
        ArticleContent = 8
    End Enum

    Public Property ContentType As String
    Public Property Content As Byte()

    Public Sub New(contentType As String, content As Byte())
        Me.ContentType = contentType
        Me.Content = content
    End Sub

    ''' <summary>
    ''' Leaves ContentType and Content as Nothing until they are set.
    ''' </summary>
    Public Sub New()
    End Sub

End Class

<Serializable()>
Public Class ImageItem

    Private _FileName As String
    Private _Img As Byte()

    Public Sub New(ByVal fileName As String, ByVal img As Byte())
        _FileName = fileName
        _Img = img
    End Sub

    Public ReadOnly Property FileName() As String
        Get
            Return _FileName
        End Get
    End Property

    ''' <summary>
    ''' Returns the stored array itself, so changes a caller makes to its bytes show in this item.
    ''' </summary>
    Public ReadOnly Property Img() As Byte()
        Get
            Return _Img
        End Get
    End Property

End Class

<Serializable()>
Public Class ImageItems
    Inherits List(Of ImageItem)
End Class

''' <summary>
''' Same shape as ImageItems: a zero-based list of ImageItem with no duplicate check.
''' </summary>
<Serializable()>
Public Class ImageItemList
    Inherits List(Of ImageItem)
End Class

''' <summary>
''' A plain list: unlike SearchHistory, it accepts repeated IDs and is zero-based.
''' </summary>
<Serializable()>
Public Class SearchHistory2
    Inherits List(Of SearchHistoryItem)
End Class

<Serializable()>
Public Class SearchHistory

    ''' <summary>
    ''' Keyed by the item ID as a string; the first item per ID is kept, later ones are dropped, and
    ''' Item is 1-based.
    ''' </summary>
    Private iList As New Collection

    Public Sub New()
    End Sub

    Public ReadOnly Property Count As Integer
        Get
            Return iList.Count
        End Get
    End Property

    Public Sub Add(Item As SearchHistoryItem)
        If iList.Contains(CStr(Item.ID)) = False Then iList.Add(Item, CStr(Item.ID))
    End Sub

    Default Public ReadOnly Property Item(Index As Integer) As SearchHistoryItem
        Get
            Return iList(Index)
        End Get
    End Property

End Class

Public Class ShortcutItem

    ''' <summary>
    ''' Copies all seven arguments into auto-properties, which stay writable afterwards.
    ''' </summary>
    Public Sub New(id As Integer, name As String, imageName As String, imageHoverName As String, target As Integer, navigateURL As String, sortNumber As Integer)
        Me.ID = id
        Me.Name = name
        Me.ImageName = imageName
        Me.ImageHoverName = imageHoverName
        Me.Target = target
        Me.NavigateURL = navigateURL
        Me.SortNumber = sortNumber
    End Sub

    Public Property ID As Integer

    Public Property Name As String

    Public Property ImageName As String

    Public Property ImageHoverName As String

    Public Property Target As Integer

    Public Property NavigateURL As String

    Public Property SortNumber As Integer
End Class

Public Class VehicleDetails

    Public Sub New()
    End Sub
    ''' <summary>
    ''' EngineID, ManufacturerID, ModelID and Ccm start at -1 until assigned.
    ''' </summary>
    Public Property EngineID() As Integer = -1

    ''' <summary>
    ''' Manufacturer, Model, Engine and Breaks have no As clause, so they are typed Object and hold
    ''' String.Empty only as their initial value; the other properties are typed.
    ''' </summary>
    Public Property Manufacturer() = String.Empty

    Public Property Model() = String.Empty

    Public Property ManufacturerID() As Long = -1

    Public Property ModelID() As Long = -1

    Public Property Engine() = String.Empty

    Public Property Breaks() = String.Empty

    Public Property Fuel() As String = String.Empty

    Public Property FuelProcess() As String = String.Empty

    Public Property Power() As String = String.Empty

    Public Property Years() As String = String.Empty

    Public Property Construction() As String = String.Empty

    Public Property Ccm() As Integer = -1

End Class

End Namespace
