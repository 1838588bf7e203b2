Namespace RALMETEC
''' <summary>
''' Serializable classes are written by their private fields, including the hidden backing fields of
''' auto-properties. Renaming a field breaks binary deserialization of data written before the
''' rename.
''' </summary>
<Serializable()> _
Public Class MDBodiesForVehicleItem
    ''' <summary>
    ''' Key is separate from the string key under which the item sits in MDBodiesForVehicle.Items.
    ''' Nothing here keeps the two in step.
    ''' </summary>
    Private iKey As Integer
    ''' <summary>
    ''' Text paired with Key. It is stored exactly as passed to the constructor, so Nothing or an
    ''' empty string is kept as is.
    ''' </summary>
    Private iValue As String

    ''' <summary>
    ''' No member writes iKey after the constructor, so Key keeps the value it was built with for
    ''' the life of the object.
    ''' </summary>
    Public ReadOnly Property Key() As Integer
        Get
            Return iKey
        End Get
    End Property

    Public ReadOnly Property Value() As String
        Get
            Return iValue
        End Get
    End Property

    ''' <summary>
    ''' Neither argument is checked. Two items may carry the same Key, and nothing stops an item
    ''' from being stored under a string key that differs from its Key.
    ''' </summary>
    Public Sub New(ByVal Key As Integer, ByVal Value As String)
        iKey = Key
        iValue = Value
    End Sub
End Class


''' <summary>
''' Keyed by String, so entries sort by string comparison, not by number: "10" comes before "9".
''' Adding a key that is already present throws ArgumentException.
''' </summary>
<Serializable()> _
Public Class MDBodiesForVehicle
    ''' <summary>
    ''' Reading Items(key) for a key that is not present throws KeyNotFoundException, so callers
    ''' that may miss should use TryGetValue or ContainsKey. Assigning Items(key) = item adds the
    ''' entry, or replaces an existing one without throwing, unlike Add.
    ''' </summary>
    Private iList As New SortedList(Of String, MDBodiesForVehicleItem)

    ''' <summary>
    ''' Replaces the list made by the field initializer. Either way a new object starts with an
    ''' empty list.
    ''' </summary>
    Public Sub New()
        iList = New SortedList(Of String, MDBodiesForVehicleItem)
    End Sub

    ''' <summary>
    ''' The getter hands out the live list, not a copy, so entries added or removed through it
    ''' change this object. The setter swaps the whole reference and accepts Nothing. After that,
    ''' Items returns Nothing, and callers that go on to use it get NullReferenceException.
    ''' </summary>
    Public Property Items() As SortedList(Of String, MDBodiesForVehicleItem)
        Get
            Return iList
        End Get
        Set(ByVal Value As SortedList(Of String, MDBodiesForVehicleItem))
            iList = Value
        End Set
    End Property

End Class

''' <summary>
''' Unlike the MD and LT body lists, this is a plain List: it keeps insertion order and allows
''' duplicate keys.
''' </summary>
<Serializable()> _
Public Class BGBodiesForVehicle
    ''' <summary>
    ''' Created by the field initializer and then again by New, so a new object always holds an
    ''' empty list.
    ''' </summary>
    Private iList As New List(Of BGBodiesForVehicleItem)

    Public Sub New()
        iList = New List(Of BGBodiesForVehicleItem)
    End Sub

    ''' <summary>
    ''' Because this is a List, finding an entry by Key means scanning every element. If two entries
    ''' share a Key, both are kept and both are found by a full scan.
    ''' </summary>
    Public Property Items() As List(Of BGBodiesForVehicleItem)
        Get
            Return iList
        End Get
        Set(ByVal Value As List(Of BGBodiesForVehicleItem))
            iList = Value
        End Set
    End Property

End Class

''' <summary>
''' Same shape as MDBodiesForVehicleItem but a separate type, so the two cannot be placed in each
''' other's collections. Key and Value are fixed once the constructor has run.
''' </summary>
<Serializable()> _
Public Class BGBodiesForVehicleItem
    Private iKey As Integer
    Private iValue As String

    Public ReadOnly Property Key() As Integer
        Get
            Return iKey
        End Get
    End Property

    Public ReadOnly Property Value() As String
        Get
            Return iValue
        End Get
    End Property

    Public Sub New(ByVal Key As Integer, ByVal Value As String)
        iKey = Key
        iValue = Value
    End Sub
End Class

''' <summary>
''' SubGroups starts as an empty BGSubGroups but is settable, so it can be replaced, including with
''' Nothing.
''' </summary>
<Serializable()> _
Public Class BGMainGroupItem
    ''' <summary>
    ''' The four private fields are written only by the constructor, so ID, Text, ImageText and
    ''' SortNr never change afterwards.
    ''' </summary>
    Private iID As Integer
    Private iText As String
    Private iImageText As String
    ''' <summary>
    ''' SortNr is only stored; BGMainGroups does not order its items by it.
    ''' </summary>
    Private iSortNr As Integer

    ''' <summary>
    ''' An auto-property, so it can be read and written from outside, unlike the other members. Its
    ''' hidden backing field is serialized along with the private fields.
    ''' </summary>
    Property SubGroups As BGSubGroups
    Public ReadOnly Property ID() As Integer
        Get
            Return iID
        End Get
    End Property

    Public ReadOnly Property Text() As String
        Get
            Return iText
        End Get
    End Property

    Public ReadOnly Property ImageText() As String
        Get
            Return iImageText
        End Get
    End Property

    Public ReadOnly Property SortNr() As Integer
        Get
            Return iSortNr
        End Get
    End Property

    ''' <summary>
    ''' The arguments are stored unchecked. SubGroups is given a fresh empty BGSubGroups, so it is
    ''' not Nothing straight after construction, and each main group owns its own sub group list.
    ''' </summary>
    Public Sub New(ByVal ID As Integer, ByVal Text As String, ByVal ImageText As String, ByVal SortNr As Integer)
        iID = ID
        iText = Text
        iImageText = ImageText
        iSortNr = SortNr
        SubGroups = New BGSubGroups
    End Sub
End Class

''' <summary>
''' Top of a chain of lists: BGMainGroups.Items holds BGMainGroupItem objects, each SubGroups.Items
''' holds BGSubGroupItem objects, and each of those holds BGMPItem objects in ItemsMP.Items.
''' </summary>
<Serializable()> _
Public Class BGMainGroups
    Private iList As New List(Of BGMainGroupItem)

    Public Sub New()
        iList = New List(Of BGMainGroupItem)
    End Sub

    ''' <summary>
    ''' Live list, settable to another list or to Nothing, as with the other Items properties here.
    ''' Order is whatever order the caller adds in.
    ''' </summary>
    Public Property Items() As List(Of BGMainGroupItem)
        Get
            Return iList
        End Get
        Set(ByVal Value As List(Of BGMainGroupItem))
            iList = Value
        End Set
    End Property

End Class

''' <summary>
''' Both properties start at 0 and Nothing until set.
''' </summary>
<Serializable()> _
Public Class BgQualCol
    ''' <summary>
    ''' No constructor is declared, so only the default one exists, and both values are set by
    ''' assigning the properties afterwards.
    ''' </summary>
    Property QualColId As Integer
    Property QualColText As String

End Class

<Serializable()> _
Public Class BGSubGroupItem
    ''' <summary>
    ''' Fixed at construction, like iText and iImageText.
    ''' </summary>
    Private iID As Integer
    'musí se poznamenat ID kvalifikátoru zaměření (karosářské, mechanické, kompletní, atd.), které chce uživatel vyhledat. Takže s každým ID chodí pro 1 ID 
    Private iQualID As Integer
    Private iText As String
    Private iImageText As String
    ''' <summary>
    ''' Settable auto-property with a serialized backing field. Assigning a list that another sub
    ''' group already uses makes the two share it.
    ''' </summary>
    Property ItemsMP As BGItemsMP

    Public ReadOnly Property ID() As Integer
        Get
            Return iID
        End Get
    End Property

    Public ReadOnly Property Text() As String
        Get
            Return iText
        End Get
    End Property

    Public ReadOnly Property ImageText() As String
        Get
            Return iImageText
        End Get
    End Property
    Public ReadOnly Property QualID() As Integer
        Get
            Return iQualID
        End Get
    End Property
    ''' <summary>
    ''' The three arguments are stored unchecked.
    ''' </summary>
    Public Sub New(ByVal ID As Integer, ByVal Text As String, ByVal ImageText As String)
        iID = ID
        iText = Text
        iImageText = ImageText
        ' Each sub group starts with its own empty BGItemsMP, so items are never shared between
        ' sub groups created here.
        ItemsMP = New BGItemsMP
    End Sub
End Class


<Serializable()> _
Public Class BGSubGroups
    ''' <summary>
    ''' Field initializer and constructor both leave a new object with an empty list.
    ''' </summary>
    Private iList As New List(Of BGSubGroupItem)

    Public Sub New()
        iList = New List(Of BGSubGroupItem)
    End Sub

    ''' <summary>
    ''' The live list of sub groups; changes through it go straight into the owning
    ''' BGMainGroupItem's SubGroups.
    ''' </summary>
    Public Property Items() As List(Of BGSubGroupItem)
        Get
            Return iList
        End Get
        Set(ByVal Value As List(Of BGSubGroupItem))
            iList = Value
        End Set
    End Property

End Class

''' <summary>
''' Leaf of the BG chain. It holds only an ID and a text, both fixed by the constructor.
''' </summary>
<Serializable()> _
Public Class BGMPItem
    Private iID As Integer
    Private iText As String

    Public ReadOnly Property ID() As Integer
        Get
            Return iID
        End Get
    End Property

    Public ReadOnly Property Text() As String
        Get
            Return iText
        End Get
    End Property

    Public Sub New(ByVal ID As Integer, ByVal Text As String)
        iID = ID
        iText = Text
    End Sub
End Class

<Serializable()> _
Public Class BGItemsMP
    ''' <summary>
    ''' Starts empty in every new object.
    ''' </summary>
    Private iList As New List(Of BGMPItem)

    Public Sub New()
        iList = New List(Of BGMPItem)
    End Sub

    ''' <summary>
    ''' Live list, not a copy, so adding here adds to the BGSubGroupItem that owns this BGItemsMP.
    ''' </summary>
    Public Property Items() As List(Of BGMPItem)
        Get
            Return iList
        End Get
        Set(ByVal Value As List(Of BGMPItem))
            iList = Value
        End Set
    End Property

End Class


''' <summary>
''' Same shape as the MD and BG body items but a separate type. Key and Value are fixed once the
''' constructor has run.
''' </summary>
<Serializable()> _
Public Class LTBodiesForVehicleItem
    Private iKey As Integer
    Private iValue As String

    Public ReadOnly Property Key() As Integer
        Get
            Return iKey
        End Get
    End Property

    Public ReadOnly Property Value() As String
        Get
            Return iValue
        End Get
    End Property

    Public Sub New(ByVal Key As Integer, ByVal Value As String)
        iKey = Key
        iValue = Value
    End Sub
End Class


''' <summary>
''' Same string-key ordering and duplicate-key rule as MDBodiesForVehicle.
''' </summary>
<Serializable()> _
Public Class LTBodiesForVehicle
    ''' <summary>
    ''' Reading a missing key through the indexer throws KeyNotFoundException, and assigning through
    ''' the indexer adds or replaces without throwing.
    ''' </summary>
    Private iList As New SortedList(Of String, LTBodiesForVehicleItem)

    Public Sub New()
        iList = New SortedList(Of String, LTBodiesForVehicleItem)
    End Sub

    ''' <summary>
    ''' Live list; the setter replaces the reference and accepts Nothing.
    ''' </summary>
    Public Property Items() As SortedList(Of String, LTBodiesForVehicleItem)
        Get
            Return iList
        End Get
        Set(ByVal Value As SortedList(Of String, LTBodiesForVehicleItem))
            iList = Value
        End Set
    End Property

End Class

''' <summary>
''' Middle link of the LT chain: LTMainGroup.Items holds these, SubGroups.Items holds LTSubGroupItem
''' objects, and each of those holds LTWorkItem objects in MpItems.Items.
''' </summary>
<Serializable()> _
Public Class LTMainGroupItem
    Private iID As Integer
    Private iText As String
    Private iImageText As String
    Private iSortNr As Integer

    ''' <summary>
    ''' Auto-property with a serialized backing field. Its value is a collection whose entries live
    ''' in Items.
    ''' </summary>
    Property SubGroups As LTSubGroup

    Public ReadOnly Property ID() As Integer
        Get
            Return iID
        End Get
    End Property

    Public ReadOnly Property Text() As String
        Get
            Return iText
        End Get
    End Property

    Public ReadOnly Property ImageText() As String
        Get
            Return iImageText
        End Get
    End Property

    Public ReadOnly Property SortNr() As Integer
        Get
            Return iSortNr
        End Get
    End Property

    ''' <summary>
    ''' The arguments are stored unchecked, and SortNr is only kept, not used for ordering.
    ''' </summary>
    Public Sub New(ByVal ID As Integer, ByVal Text As String, ByVal ImageText As String, ByVal SortNr As Integer)
        iID = ID
        iText = Text
        iImageText = ImageText
        iSortNr = SortNr
        ' SubGroups starts empty and is settable, as in BGMainGroupItem.
        SubGroups = New LTSubGroup()
    End Sub
End Class

<Serializable()> _
Public Class LTMainGroup
    ''' <summary>
    ''' New objects start with an empty list; entries keep insertion order and duplicates are
    ''' allowed.
    ''' </summary>
    Private iList As New List(Of LTMainGroupItem)

    Public Sub New()
        iList = New List(Of LTMainGroupItem)
    End Sub

    ''' <summary>
    ''' Live list of main groups; the setter replaces it outright and accepts Nothing.
    ''' </summary>
    Public Property Items() As List(Of LTMainGroupItem)
        Get
            Return iList
        End Get
        Set(ByVal Value As List(Of LTMainGroupItem))
            iList = Value
        End Set
    End Property

End Class

<Serializable()> _
Public Class LTSubGroupItem
    Private iID As Integer
    Private iText As String
    Private iImageText As String
    ''' <summary>
    ''' Settable like SubGroups. Assigning one list to two sub groups makes them share the same work
    ''' items.
    ''' </summary>
    Property MpItems As LTWorkItemsList
    Public ReadOnly Property ID() As Integer
        Get
            Return iID
        End Get
    End Property

    Public ReadOnly Property Text() As String
        Get
            Return iText
        End Get
    End Property

    Public ReadOnly Property ImageText() As String
        Get
            Return iImageText
        End Get
    End Property

    ''' <summary>
    ''' The three arguments are stored unchecked.
    ''' </summary>
    Public Sub New(ByVal ID As Integer, ByVal Text As String, ByVal ImageText As String)
        iID = ID
        iText = Text
        iImageText = ImageText
        ' Each sub group starts with its own empty LTWorkItemsList.
        MpItems = New LTWorkItemsList
    End Sub
End Class

<Serializable()> _
Public Class LTSubGroup

    ''' <summary>
    ''' New objects start with an empty list of sub group items.
    ''' </summary>
    Private iList As New List(Of LTSubGroupItem)

    Public Sub New()
        iList = New List(Of LTSubGroupItem)
    End Sub

    ''' <summary>
    ''' Live list, reached from LTMainGroupItem.SubGroups.Items.
    ''' </summary>
    Public Property Items() As List(Of LTSubGroupItem)
        Get
            Return iList
        End Get
        Set(ByVal Value As List(Of LTSubGroupItem))
            iList = Value
        End Set
    End Property

End Class

''' <summary>
''' Leaf of the LT chain. MPID, KorID and Text are fixed at construction, and nothing ties them to
''' the sub group that holds the item.
''' </summary>
<Serializable()> _
Public Class LTWorkItem
    Private iMPID As Integer
    Private iKorID As Integer
    Private iText As String

    Public ReadOnly Property MPID() As Integer
        Get
            Return iMPID
        End Get
    End Property

    Public ReadOnly Property KorID() As Integer
        Get
            Return iKorID
        End Get
    End Property
    Public ReadOnly Property Text() As String
        Get
            Return iText
        End Get
    End Property

    ''' <summary>
    ''' No argument is validated, so 0, negative IDs and Nothing text are all kept.
    ''' </summary>
    Public Sub New(ByVal MPID As Integer, ByVal KorID As Integer, ByVal Text As String)
        iMPID = MPID
        iKorID = KorID
        iText = Text
    End Sub
End Class

<Serializable()> _
Public Class LTWorkItemsList
    ''' <summary>
    ''' Starts empty. It is a plain List, so the same work item may be added twice.
    ''' </summary>
    Private iList As New List(Of LTWorkItem)

    Public Sub New()
        iList = New List(Of LTWorkItem)
    End Sub

    ''' <summary>
    ''' Live list; additions through it show up in the owning LTSubGroupItem.MpItems.
    ''' </summary>
    Public Property Items() As List(Of LTWorkItem)
        Get
            Return iList
        End Get
        Set(ByVal Value As List(Of LTWorkItem))
            iList = Value
        End Set
    End Property

End Class

''' <summary>
''' The two exclusion lists are read-only references created empty in the constructor. Callers
''' change their contents through Items rather than replacing the lists.
''' </summary>
<Serializable()> _
Public Class LTWorkStep
    Private iWorkID As Integer
    Private iWorkText As String
    Private iQualifierText As String
    ''' <summary>
    ''' Both lists are assigned once in the constructor. No member replaces them, so the references
    ''' stay the same, though their inner lists can still be swapped through Items.
    ''' </summary>
    Private iExclWorkStepsList As LTExclWorkStepsList
    Private iOptExclWorkStepsList As LTExclWorkStepsList

    Public ReadOnly Property WorkID() As Integer
        Get
            Return iWorkID
        End Get
    End Property
    Public ReadOnly Property WorkText() As String
        Get
            Return iWorkText
        End Get
    End Property
    Public ReadOnly Property QualifierText() As String
        Get
            Return iQualifierText
        End Get
    End Property
    ''' <summary>
    ''' Returns the same object every time, so two callers see each other's changes to Items.
    ''' </summary>
    Public ReadOnly Property ExclWorkStepsList() As LTExclWorkStepsList
        Get
            Return iExclWorkStepsList
        End Get
    End Property
    Public ReadOnly Property OptExclWorkStepsList() As LTExclWorkStepsList
        Get
            Return iOptExclWorkStepsList
        End Get
    End Property
    ''' <summary>
    ''' The arguments are stored unchecked. Both exclusion lists are created here, so neither
    ''' property returns Nothing on a freshly built step.
    ''' </summary>
    Public Sub New(ByVal WorkID As Integer, ByVal WorkText As String, ByVal QualifierText As String)
        iWorkID = WorkID
        iWorkText = WorkText
        iQualifierText = QualifierText

        iExclWorkStepsList = New LTExclWorkStepsList
        iOptExclWorkStepsList = New LTExclWorkStepsList
    End Sub
End Class

<Serializable()> _
Public Class LTWorkStepsList
    ''' <summary>
    ''' Starts empty and keeps insertion order; a step with the same WorkID can appear more than
    ''' once.
    ''' </summary>
    Private iList As New List(Of LTWorkStep)

    Public Sub New()
        iList = New List(Of LTWorkStep)
    End Sub

    ''' <summary>
    ''' Live list of steps; the setter replaces it and accepts Nothing.
    ''' </summary>
    Public Property Items() As List(Of LTWorkStep)
        Get
            Return iList
        End Get
        Set(ByVal Value As List(Of LTWorkStep))
            iList = Value
        End Set
    End Property

End Class

''' <summary>
''' Stores both IDs as given. Nothing checks that WorkID matches the LTWorkStep whose list holds
''' this entry.
''' </summary>
<Serializable()> _
Public Class LTExclWorkStep
    ''' <summary>
    ''' All three fields are written only by the constructor.
    ''' </summary>
    Private iWorkID As Integer
    Private iExclWorkID As Integer
    Private iExclWorkText As String

    Public ReadOnly Property WorkID() As Integer
        Get
            Return iWorkID
        End Get
    End Property
    Public ReadOnly Property ExclWorkID() As Integer
        Get
            Return iExclWorkID
        End Get
    End Property
    Public ReadOnly Property ExclWorkText() As String
        Get
            Return iExclWorkText
        End Get
    End Property

    ''' <summary>
    ''' Stored as given. A step may even name itself, with ExclWorkID equal to WorkID, since nothing
    ''' compares the two.
    ''' </summary>
    Public Sub New(ByVal WorkID As Integer, ByVal ExclWorkID As Integer, ByVal ExclWorkText As String)
        iWorkID = WorkID
        iExclWorkID = ExclWorkID
        iExclWorkText = ExclWorkText
    End Sub
End Class

<Serializable()> _
Public Class LTExclWorkStepsList
    ''' <summary>
    ''' Starts empty; entries keep insertion order and duplicates are allowed.
    ''' </summary>
    Private iList As New List(Of LTExclWorkStep)

    Public Sub New()
        iList = New List(Of LTExclWorkStep)
    End Sub

    ''' <summary>
    ''' Live list, the same one LTWorkStep hands out through ExclWorkStepsList or
    ''' OptExclWorkStepsList.
    ''' </summary>
    Public Property Items() As List(Of LTExclWorkStep)
        Get
            Return iList
        End Get
        Set(ByVal Value As List(Of LTExclWorkStep))
            iList = Value
        End Set
    End Property

End Class

''' <summary>
''' Key and Value are fixed by the constructor. The Key is separate from the string key the item
''' sits under in LTManualsForWork.Items.
''' </summary>
<Serializable()> _
Public Class LTManualsForWorkItem
    Private iKey As Integer
    Private iValue As String

    Public ReadOnly Property Key() As Integer
        Get
            Return iKey
        End Get
    End Property

    Public ReadOnly Property Value() As String
        Get
            Return iValue
        End Get
    End Property

    Public Sub New(ByVal Key As Integer, ByVal Value As String)
        iKey = Key
        iValue = Value
    End Sub
End Class

<Serializable()> _
Public Class LTManualsForWork
    ''' <summary>
    ''' Same string-key ordering and duplicate-key rule as MDBodiesForVehicle.
    ''' </summary>
    Private iList As New SortedList(Of String, LTManualsForWorkItem)

    ''' <summary>
    ''' A new object starts with an empty sorted list.
    ''' </summary>
    Public Sub New()
        iList = New SortedList(Of String, LTManualsForWorkItem)
    End Sub

    ''' <summary>
    ''' The getter returns the live list, so entries are added and removed through the list it
    ''' returns.
    ''' </summary>
    Public Property Items() As SortedList(Of String, LTManualsForWorkItem)
        Get
            Return iList
        End Get
        Set(ByVal Value As SortedList(Of String, LTManualsForWorkItem))
        End Set
    End Property
End Class

''' <summary>
''' A plain List, so entries keep insertion order and duplicates are allowed.
''' </summary>
<Serializable()> _
Public Class Basket_WorkCalcList
    ''' <summary>
    ''' Created by both the initializer and the constructor, so a new basket list is empty.
    ''' </summary>
    Private iList As New List(Of Basket_WorkCalc)

    Public Sub New()
        iList = New List(Of Basket_WorkCalc)
    End Sub

    ''' <summary>
    ''' Live list; the setter replaces the reference and accepts Nothing.
    ''' </summary>
    Public Property Items() As List(Of Basket_WorkCalc)
        Get
            Return iList
        End Get
        Set(ByVal Value As List(Of Basket_WorkCalc))
            iList = Value
        End Set
    End Property
End Class

''' <summary>
''' The two times are Decimal, so adding them up gives exact decimal sums without binary rounding.
''' </summary>
<Serializable()> _
Public Class Basket_WorkCalc
    ''' <summary>
    ''' All eight fields are written only by the constructors, so a Basket_WorkCalc does not change
    ''' after it is built.
    ''' </summary>
    Private iWorkText As String
    Private iWorkPos As String
    Private iBracketTime As Decimal
    Private iCalcTime As Decimal
    Private iKindOfWork As Integer
    Private iCalcID As Integer
    Private iWorkID As Integer
    Private iTopWorkID As Integer

    Public ReadOnly Property WorkText() As String
        Get
            Return iWorkText
        End Get
    End Property
    Public ReadOnly Property WorkPos() As String
        Get
            Return iWorkPos
        End Get
    End Property
    Public ReadOnly Property BracketTime() As Decimal
        Get
            Return iBracketTime
        End Get
    End Property
    Public ReadOnly Property CalcTime() As Decimal
        Get
            Return iCalcTime
        End Get
    End Property
    Public ReadOnly Property KindOfWork() As Integer
        Get
            Return iKindOfWork
        End Get
    End Property
    Public ReadOnly Property CalcID() As Integer
        Get
            Return iCalcID
        End Get
    End Property
    Public ReadOnly Property WorkID() As Integer
        Get
            Return iWorkID
        End Get
    End Property
    Public ReadOnly Property TopWorkID() As Integer
        Get
            Return iTopWorkID
        End Get
    End Property
    ''' <summary>
    ''' Every argument is stored unchecked, so negative or zero times and Nothing texts are kept as
    ''' passed.
    ''' </summary>
    Public Sub New(ByVal WorkText As String, ByVal WorkPos As String, ByVal BracketTime As Decimal, ByVal CalcTime As Decimal, ByVal KindOfWork As Integer, ByVal CalcID As Integer, ByVal WorkID As Integer, ByVal TopWorkID As Integer)
        iWorkText = WorkText
        iWorkPos = WorkPos
        iBracketTime = BracketTime
        iCalcTime = CalcTime
        iKindOfWork = KindOfWork
        iCalcID = CalcID
        iWorkID = WorkID
        iTopWorkID = TopWorkID
    End Sub
    ''' <summary>
    ''' This overload leaves TopWorkID at 0, so 0 is what callers see when no top work ID is passed.
    ''' </summary>
    Public Sub New(ByVal WorkText As String, ByVal WorkPos As String, ByVal BracketTime As Decimal, ByVal CalcTime As Decimal, ByVal KindOfWork As Integer, ByVal CalcID As Integer, ByVal WorkID As Integer)
        iWorkText = WorkText
        iWorkPos = WorkPos
        iBracketTime = BracketTime
        iCalcTime = CalcTime
        iKindOfWork = KindOfWork
        iCalcID = CalcID
        iWorkID = WorkID
    End Sub

End Class

''' <summary>
''' Keyed by Integer, so entries sort numerically. Adding a key that is already present throws
''' ArgumentException.
''' </summary>
<Serializable()> _
Public Class Basket_ProductInfoList
    ''' <summary>
    ''' With Integer keys, 9 sorts before 10, whereas the string-keyed body lists put "10" before
    ''' "9". Reading a missing key through the indexer throws KeyNotFoundException.
    ''' </summary>
    Private iList As New SortedList(Of Integer, Basket_ProductInfo)

    Public Sub New()
        iList = New SortedList(Of Integer, Basket_ProductInfo)
    End Sub

    ''' <summary>
    ''' Live list; the setter replaces it and accepts Nothing.
    ''' </summary>
    Public Property Items() As SortedList(Of Integer, Basket_ProductInfo)
        Get
            Return iList
        End Get
        Set(ByVal Value As SortedList(Of Integer, Basket_ProductInfo))
            iList = Value
        End Set
    End Property
End Class

<Serializable()> _
Public Class Basket_ProductInfo
    ''' <summary>
    ''' All four fields are written only by the constructor, so the object is fixed after it is
    ''' built.
    ''' </summary>
    Private iPartItemMpId As Integer
    Private iPartItemMpText As String
    Private iWorkId As Integer
    Private iWorkItemMpId As Integer

    Public ReadOnly Property PartItemMpId() As Integer
        Get
            Return iPartItemMpId
        End Get
    End Property
    Public ReadOnly Property PartItemMpText() As String
        Get
            Return iPartItemMpText
        End Get
    End Property
    Public ReadOnly Property WorkId() As Integer
        Get
            Return iWorkId
        End Get
    End Property
    Public ReadOnly Property WorkItemMpId() As Integer
        Get
            Return iWorkItemMpId
        End Get
    End Property

    ''' <summary>
    ''' Stored unchecked. The Integer key the caller uses in Basket_ProductInfoList is separate from
    ''' these IDs, and nothing keeps them in step.
    ''' </summary>
    Public Sub New(ByVal PartItemMpId As Integer, ByVal PartItemMpText As String, ByVal WorkId As Integer, ByVal WorkItemMpId As Integer)
        iPartItemMpId = PartItemMpId
        iPartItemMpText = PartItemMpText
        iWorkId = WorkId
        iWorkItemMpId = WorkItemMpId
    End Sub
End Class

''' <summary>
''' Same numeric ordering and duplicate-key rule as Basket_ProductInfoList.
''' </summary>
<Serializable()> _
Public Class Basket_ProductPriceInfoList
    ''' <summary>
    ''' A new object starts with an empty sorted list.
    ''' </summary>
    Private iList As New SortedList(Of Integer, Basket_ProductPriceInfo)

    Public Sub New()
        iList = New SortedList(Of Integer, Basket_ProductPriceInfo)
    End Sub

    ''' <summary>
    ''' Live list; changes through it alter this object directly.
    ''' </summary>
    Public Property Items() As SortedList(Of Integer, Basket_ProductPriceInfo)
        Get
            Return iList
        End Get
        Set(ByVal Value As SortedList(Of Integer, Basket_ProductPriceInfo))
            iList = Value
        End Set
    End Property
End Class

<Serializable()> _
Public Class Basket_ProductPriceInfo
    Private iPartItemMpId As Integer
    Private iPartItemMpText As String
    Private iPartID As Integer
    Private iPartNr As String
    ''' <summary>
    ''' Decimal, so sums of prices stay exact in base ten, for example 0.1 + 0.2 gives exactly 0.3.
    ''' </summary>
    Private iPartPrice As Decimal
    Private iPartQualColText As String

    Public ReadOnly Property PartItemMpId() As Integer
        Get
            Return iPartItemMpId
        End Get
    End Property
    Public ReadOnly Property PartItemMpText() As String
        Get
            Return iPartItemMpText
        End Get
    End Property
    Public ReadOnly Property PartID() As Integer
        Get
            Return iPartID
        End Get
    End Property
    Public ReadOnly Property PartNr() As String
        Get
            Return iPartNr
        End Get
    End Property
    Public ReadOnly Property PartPrice() As Decimal
        Get
            Return iPartPrice
        End Get
    End Property
    Public ReadOnly Property PartQualColText() As String
        Get
            Return iPartQualColText
        End Get
    End Property

    ''' <summary>
    ''' All six arguments are stored unchecked, so a negative price or a Nothing part number is
    ''' kept.
    ''' </summary>
    Public Sub New(ByVal PartItemMpId As Integer, ByVal PartItemMpText As String, ByVal PartID As Integer, ByVal PartNr As String, ByVal PartPrice As Decimal, ByVal PartQualColText As String)
        iPartItemMpId = PartItemMpId
        iPartItemMpText = PartItemMpText
        iPartID = PartID
        iPartNr = PartNr
        iPartPrice = PartPrice
        iPartQualColText = PartQualColText
    End Sub
End Class

<Serializable()> _
Public Class Basket_ProductAmountInfo
    Private iPartID As Integer
    Private iQuantityText As String
    ''' <summary>
    ''' Amount is stored as its whole part in iAmount and its remaining fraction in
    ''' iAmountFraction, and returned as their sum.
    ''' </summary>
    Private iAmount As Integer
    ''' <summary>
    ''' OptionalField lets data written before this field existed deserialize without error. The
    ''' field is then left at 0, so Amount returns just the whole part from iAmount.
    ''' </summary>
    <System.Runtime.Serialization.OptionalField()> _
    Private iAmountFraction As Decimal
    ''' <summary>
    ''' Set only by the constructor, like the other fields.
    ''' </summary>
    Private iAmountQualColID As Integer
    Private iAmountQualColText As String

    Public ReadOnly Property PartID() As Integer
        Get
            Return iPartID
        End Get
    End Property
    ''' <summary>
    ''' The whole part is widened to Decimal before the addition, so the sum is exact. For example,
    ''' 3 and 0.25 give 3.25.
    ''' </summary>
    Public ReadOnly Property Amount() As Decimal
        Get
            ' Whole part plus fraction, for example 1 and 0.5 give 1.5.
            Return CType(iAmount, Decimal) + iAmountFraction
        End Get
    End Property
    Public ReadOnly Property QuantityText() As String
        Get
            Return iQuantityText
        End Get
    End Property
    Public ReadOnly Property AmountQualColID() As Integer
        Get
            Return iAmountQualColID
        End Get
    End Property
    Public ReadOnly Property AmountQualColText() As String
        Get
            Return iAmountQualColText
        End Get
    End Property
    ''' <summary>
    ''' QuantityText and both AmountQualCol values are stored unchecked. Only Amount is split into
    ''' its two parts before it is stored.
    ''' </summary>
    Public Sub New(ByVal PartID As Integer, ByVal QuantityText As String, ByVal Amount As Decimal, ByVal AmountQualColID As Integer, ByVal AmountQualColText As String)
        iPartID = PartID
        iQuantityText = QuantityText
        ' The whole part is kept in iAmount and the rest in iAmountFraction. Values outside
        ' the Integer range throw OverflowException.
        iAmount = CInt(Decimal.Truncate(Amount))
        ' Decimal.Truncate rounds toward zero, so the fraction has the same sign as Amount. For
        ' example, 2.75 gives 2 and 0.75, and -1.5 gives -1 and -0.5, which add back to -1.5.
        iAmountFraction = Amount - iAmount
        iAmountQualColID = AmountQualColID
        iAmountQualColText = AmountQualColText
    End Sub
End Class

''' <summary>
''' Keyed by Integer, with the same numeric ordering and duplicate-key rule as
''' Basket_ProductInfoList.
''' </summary>
<Serializable()> _
Public Class Basket_ProductAmountInfoList
    ''' <summary>
    ''' A new object starts with an empty list sorted by numeric key.
    ''' </summary>
    Private iList As New SortedList(Of Integer, Basket_ProductAmountInfo)
    Public Sub New()
        iList = New SortedList(Of Integer, Basket_ProductAmountInfo)
    End Sub
    ''' <summary>
    ''' Live list; the setter replaces it and accepts Nothing, after which Items returns Nothing.
    ''' </summary>
    Public Property Items() As SortedList(Of Integer, Basket_ProductAmountInfo)
        Get
            Return iList
        End Get
        Set(ByVal Value As SortedList(Of Integer, Basket_ProductAmountInfo))
            iList = Value
        End Set
    End Property
End Class

End Namespace
