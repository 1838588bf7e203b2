' Holds serializable data records and keyed lists for wiring diagrams, maintenance service works,
' work details, and vehicle selectors for car types, manufacturers, models and engines. Each list
' wraps a Visual Basic Collection and keys its items as "KEY_" plus the item's numeric id; most
' lists ignore a repeated key, so the first item with an id wins. The model list instead uses a
' key that changes on every read, so it keeps every item it is given, and one manufacturer
' overload merges names on a repeated id. The model and engine lists also record groups from the
' first space-separated word of each name and can build a new sub-list for one group. Positional
' access is 1-based. Lookup by id either throws on a missing Collection key or scans and returns a
' placeholder item with id -1.
Option Explicit On


Namespace RALMETEC
    ''' <summary>
    ''' Record for one wiring diagram. The constructor is its only writer, so the -1 and ""
    ''' initializers are always replaced by the arguments.
    ''' </summary>
    <Serializable()> _
    Public Class PRIDALIN_WiringDiagram_DiagramItem
        Dim iWiringDiagramID As Integer = -1
        Dim iWiringDiagramName As String = ""
        Dim iWiringDiagramDescription As String = ""
        Public Sub New(ByVal WirinDiagramID As Integer, ByVal WiringDiagramName As String, ByVal WiringDiagramlDescription As String)
            iWiringDiagramID = WirinDiagramID
            iWiringDiagramName = WiringDiagramName
            iWiringDiagramDescription = WiringDiagramlDescription
        End Sub
        Public ReadOnly Property WiringDiagramID() As Integer
            Get
                Return iWiringDiagramID
            End Get
        End Property
        Public ReadOnly Property WiringDiagramName() As String
            Get
                Return iWiringDiagramName
            End Get
        End Property
        Public ReadOnly Property WiringDiagramDescription() As String
            Get
                Return iWiringDiagramDescription
            End Get
        End Property

    End Class
    ''' <summary>
    ''' Holds two independent keyed collections, one for standard works and one for additional
    ''' works. Keys are per collection, so the same ItemMpID can appear once in each.
    ''' </summary>
    <Serializable()> _
    Public Class PRIDALIN_MaintananceData_ServiceWorksGroupList
        ''' <summary>
        ''' Standard works keyed "KEY_" &amp; ItemMpID, kept in insertion order; iListAdd below uses
        ''' the same key scheme for additional works.
        ''' </summary>
        Dim iList As Collection = New Collection
        Dim iListAdd As Collection = New Collection
        ''' <summary>
        ''' The first item added for a given ItemMpID is kept and a later one with the same id is
        ''' dropped without error. For example, adding two items with ItemMpID 5 leaves
        ''' StandardWorkCount at 1, and the first description is the one that remains.
        ''' </summary>
        Public Sub AddStandardWork(ByVal item As PRIDALIN_MaintananceData_ServiceWorkItem)
            If iList.Contains("KEY_" & item.ItemMpID) = False Then
                iList.Add(item, "KEY_" & item.ItemMpID)
            End If
        End Sub
        ''' <summary>
        ''' Uses the same first-wins rule as AddStandardWork, but only against the additional-work
        ''' collection.
        ''' </summary>
        Public Sub AddAdditionalWork(ByVal item As PRIDALIN_MaintananceData_ServiceAdditionalWorkItem)
            If iListAdd.Contains("KEY_" & item.ItemMpID) = False Then
                iListAdd.Add(item, "KEY_" & item.ItemMpID)
            End If
        End Sub
        Public ReadOnly Property StandardWorkCount As Integer
            Get
                Return iList.Count
            End Get
        End Property
        Public ReadOnly Property AdditionaldWorkCount As Integer
            Get
                Return iListAdd.Count
            End Get
        End Property
        ''' <summary>
        ''' Default property over standard works only. Index is 1-based in insertion order, so Index
        ''' 1 is the first item added; 0 or a value above StandardWorkCount makes the Collection
        ''' throw.
        ''' </summary>
        Default Public ReadOnly Property StandardWorkItem(ByVal Index As Integer) As PRIDALIN_MaintananceData_ServiceWorkItem
            Get
                Return CType(iList.Item(Index), PRIDALIN_MaintananceData_ServiceWorkItem)
            End Get
        End Property
        ''' <summary>
        ''' Looks up by key rather than by scanning, so an ID that was never added makes the
        ''' Collection throw instead of returning Nothing.
        ''' </summary>
        Public ReadOnly Property StandardWorkItemByID(ByVal ID As Integer) As PRIDALIN_MaintananceData_ServiceWorkItem
            Get
                Return CType(iList.Item("KEY_" & ID), PRIDALIN_MaintananceData_ServiceWorkItem)
            End Get
        End Property
        ''' <summary>
        ''' 1-based positional access into the additional-work collection, independent of the
        ''' standard-work indexes.
        ''' </summary>
        Public ReadOnly Property AdditionalWorkItem(ByVal Index As Integer) As PRIDALIN_MaintananceData_ServiceAdditionalWorkItem
            Get
                Return CType(iListAdd.Item(Index), PRIDALIN_MaintananceData_ServiceAdditionalWorkItem)
            End Get
        End Property
        ''' <summary>
        ''' Key lookup into the additional-work collection; a missing ID throws, just as in
        ''' StandardWorkItemByID.
        ''' </summary>
        Public ReadOnly Property AdditionalWorkItemByID(ByVal ID As Integer) As PRIDALIN_MaintananceData_ServiceAdditionalWorkItem
            Get
                Return CType(iListAdd.Item("KEY_" & ID), PRIDALIN_MaintananceData_ServiceAdditionalWorkItem)
            End Get
        End Property


    End Class
    ''' <summary>
    ''' Standard work record. ItemMpID is the value the group list turns into its key, so two works
    ''' sharing it cannot both be stored there.
    ''' </summary>
    <Serializable()> _
    Public Class PRIDALIN_MaintananceData_ServiceWorkItem
        Dim iDescription As String = ""
        Dim iItemMpID As Integer = -1
        Dim iKorID As Integer = -1
        Public Sub New(ByVal Description As String, ByVal ItemMpID As Integer, ByVal KorID As Integer)
            iDescription = Description
            iItemMpID = ItemMpID
            iKorID = KorID
        End Sub
        Public ReadOnly Property Description() As String
            Get
                Return iDescription
            End Get
        End Property
        Public ReadOnly Property ItemMpID() As Integer
            Get
                Return iItemMpID
            End Get
        End Property
        Public ReadOnly Property KorID() As Integer
            Get
                Return iKorID
            End Get
        End Property
    End Class
    ''' <summary>
    ''' Same fields as the standard work item but a separate type, so the compiler keeps additional
    ''' works out of AddStandardWork and the reverse.
    ''' </summary>
    <Serializable()> _
    Public Class PRIDALIN_MaintananceData_ServiceAdditionalWorkItem
        Dim iDescription As String = ""
        Dim iItemMpID As Integer = -1
        Dim iKorID As Integer = -1
        Public Sub New(ByVal Description As String, ByVal ItemMpID As Integer, ByVal KorID As Integer)
            iDescription = Description
            iItemMpID = ItemMpID
            iKorID = KorID
        End Sub
        Public ReadOnly Property Description() As String
            Get
                Return iDescription
            End Get
        End Property
        Public ReadOnly Property ItemMpID() As Integer
            Get
                Return iItemMpID
            End Get
        End Property
        Public ReadOnly Property KorID() As Integer
            Get
                Return iKorID
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Keyed list of work details, with the same first-wins key rule as the service works lists but
    ''' keyed on WorkID.
    ''' </summary>
    <Serializable()> _
    Public Class PRIDALIN_MaintananceData_WorkDetailList
        Dim iList As Collection = New Collection
        ''' <summary>
        ''' A repeated WorkID is ignored, so Count only rises for new ids.
        ''' </summary>
        Public Sub Add(ByVal item As PRIDALIN_MaintananceData_WorkDetailItem)
            If iList.Contains("KEY_" & item.WorkID) = False Then
                iList.Add(item, "KEY_" & item.WorkID)
            End If
        End Sub
        ''' <summary>
        ''' 1-based positional access in insertion order.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As PRIDALIN_MaintananceData_WorkDetailItem
            Get
                Return CType(iList.Item(index), PRIDALIN_MaintananceData_WorkDetailItem)
            End Get
        End Property
        ''' <summary>
        ''' A missing ID makes the Collection key lookup throw.
        ''' </summary>
        Public ReadOnly Property ItemByID(ByVal ID As Integer) As PRIDALIN_MaintananceData_WorkDetailItem
            Get
                Return CType(iList.Item("KEY_" & ID), PRIDALIN_MaintananceData_WorkDetailItem)
            End Get
        End Property
        Public ReadOnly Property Count() As Integer
            Get
                Return iList.Count
            End Get
        End Property
    End Class
    ''' <summary>
    ''' Record for one work detail; WorkID supplies the list key.
    ''' </summary>
    <Serializable()> _
    Public Class PRIDALIN_MaintananceData_WorkDetailItem
        Dim iWorkID As Integer = -1
        Dim iWorkDescription As String = ""
        Public Sub New(ByVal WorkID As Integer, ByVal WorkDescription As String)
            iWorkID = WorkID
            iWorkDescription = WorkDescription
        End Sub
        Public ReadOnly Property WorkID() As Integer
            Get
                Return iWorkID
            End Get
        End Property
        Public ReadOnly Property WorkDescription() As String
            Get
                Return iWorkDescription
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Manufacturer list for one car type. It is keyed by the item's ID string ("KEY_" &amp;
    ''' ManuID) and stamps its own car type onto every item it creates.
    ''' </summary>
    <Serializable()>
    Public Class TecDocManufactSelectorList
        Dim iList As New Collection
        ''' <summary>
        ''' Set by the constructor and copied into each item built by Add. Clear leaves it
        ''' unchanged.
        ''' </summary>
        Dim iCarTypeID As Integer = 1
        Public Sub New(ByVal CarTypeID As Integer)
            iCarTypeID = CarTypeID
        End Sub
        ''' <summary>
        ''' First-wins overload: if the ManuID is already present, the new name and Favored flag are
        ''' discarded and the existing item stays where it is.
        ''' </summary>
        Public Sub Add(ByVal ManuID As Integer,
                       ByVal ManuName As String,
                       ByVal Favored As Boolean)
            Dim Item = New TecDocManufactSelectorListItem(ManuID, ManuName, Favored, iCarTypeID)
            If iList.Contains(Item.ID) = False Then
                iList.Add(Item, Item.ID)
            End If
        End Sub
        ''' <summary>
        ''' Overload with images: on a repeated ManuID it replaces the stored item with the new one
        ''' and may merge the two names, unlike the first-wins overload above.
        ''' </summary>
        Public Sub Add(ByVal ManuID As Integer,
                       ByVal ManuName As String,
                       ByVal Favored As Boolean,
                       ByVal ImageUrl As String,
                       ByVal ThumbnailUrl As String)
            Dim Item = New TecDocManufactSelectorListItem(ManuID, ManuName, Favored, CarTypeID, ImageUrl, ThumbnailUrl)
            If iList.Contains(Item.ID) = False Then
                iList.Add(Item, Item.ID)
            Else
                ' The stored item is read by its string key so its name can be compared with the
                ' incoming one.
                Dim TmpItem As TecDocManufactSelectorListItem = iList(Item.ID)
                ' Names are joined only when neither contains the other, and the comparison is
                ' case-sensitive. For example, stored "VW" and new "Volkswagen" give "Volkswagen -
                ' VW", while stored "Volkswagen" and new "VW" keep "VW" because "Volkswagen"
                ' contains "VW" only if case is ignored. Both reads go through the trimming
                ' ManuName getter.
                If Item.ManuName.Contains(TmpItem.ManuName) = False And TmpItem.ManuName.Contains(Item.ManuName) = False Then
                    Item.ManuName &= " - " & TmpItem.ManuName
                End If
                ' Removing and re-adding moves the item to the end of the order, so later items
                ' shift down one position. For example, A, B, C becomes B, C, A when A is added
                ' again.
                iList.Remove(Item.ID)
                iList.Add(Item, Item.ID)
            End If

        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return iList.Count
            End Get
        End Property
        ''' <summary>
        ''' 1-based positional access; an index outside 1..Count makes the Collection throw.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal Index As Integer) As TecDocManufactSelectorListItem
            Get
                Return CType(iList.Item(Index), TecDocManufactSelectorListItem)
            End Get
        End Property
        ''' <summary>
        ''' Scans linearly by ManuID. When nothing matches it returns a new unstored placeholder
        ''' with ManuID -1, an empty name and CarTypeID 1, whatever this list's car type is, so
        ''' callers can test ManuID = -1 instead of catching an error.
        ''' </summary>
        Public ReadOnly Property ItemByID(ByVal ID As Integer) As TecDocManufactSelectorListItem
            Get
                For Each Item As TecDocManufactSelectorListItem In iList
                    If Item.ManuID = ID Then Return Item
                Next
                Return New TecDocManufactSelectorListItem(-1, "", False, 1)
            End Get
        End Property
        ''' <summary>
        ''' Uses the same linear scan as ItemByID, giving True at the first matching ManuID.
        ''' </summary>
        Public ReadOnly Property ManuExists(ByVal ManuID As Integer) As Boolean
            Get
                For Each Item As TecDocManufactSelectorListItem In iList
                    If Item.ManuID = ManuID Then Return True
                Next
                Return False
            End Get
        End Property
        Public ReadOnly Property CarTypeID As Integer
            Get
                Return iCarTypeID
            End Get
        End Property
        ''' <summary>
        ''' Returns the backing Collection itself rather than a copy, so changes made through it
        ''' alter this list and do not go through Add's duplicate handling.
        ''' </summary>
        Public ReadOnly Property List As Collection
            Get
                Return iList
            End Get
        End Property
        ''' <summary>
        ''' Removes every item but keeps CarTypeID, so later Adds still stamp the same car type.
        ''' </summary>
        Public Sub Clear()
            iList.Clear()
        End Sub
    End Class

    ''' <summary>
    ''' Car type record whose ID string ("KEY_" &amp; id) serves as its key in
    ''' TecDocCarTypeSelectorList.
    ''' </summary>
    <Serializable()>
    Public Class TecDocCarTypeSelectorListItem
        Dim iCarTypeID As Integer = -1
        Dim iCarTypeName As String = ""
        Public Sub New(ByVal CarTypeID As Integer,
                       ByVal CarTypeName As String)
            iCarTypeID = CarTypeID
            iCarTypeName = CarTypeName
        End Sub
        Public ReadOnly Property CarTypeID As Integer
            Get
                Return iCarTypeID
            End Get
        End Property
        ''' <summary>
        ''' The name is stored as given and trimmed only when read.
        ''' </summary>
        Public ReadOnly Property CarTypeName As String
            Get
                Return iCarTypeName.Trim
            End Get
        End Property
        Public ReadOnly Property ID As String
            Get
                Return "KEY_" & iCarTypeID
            End Get
        End Property

    End Class
    ''' <summary>
    ''' Keyed car type list. A repeated CarTypeID is ignored, so the first name added for an id is
    ''' kept.
    ''' </summary>
    <Serializable()>
    Public Class TecDocCarTypeSelectorList

        Dim iList As Collection = New Collection
        Public Sub New()

        End Sub
        Public Sub Add(ByVal CarTypeID As Integer,
                       ByVal CarTypeName As String)

            Dim Item = New TecDocCarTypeSelectorListItem(CarTypeID, CarTypeName)
            If iList.Contains(Item.ID) = False Then
                iList.Add(Item, Item.ID)
            End If

        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return iList.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(ByVal Index As Integer) As TecDocCarTypeSelectorListItem
            Get
                Return CType(iList.Item(Index), TecDocCarTypeSelectorListItem)
            End Get
        End Property
        ''' <summary>
        ''' Linear scan by CarTypeID. When nothing matches it returns an unstored placeholder with
        ''' id -1 and an empty name instead of throwing.
        ''' </summary>
        Public ReadOnly Property ItemByID(ByVal ID As Integer) As TecDocCarTypeSelectorListItem
            Get
                For Each Item As TecDocCarTypeSelectorListItem In iList
                    If Item.CarTypeID = ID Then Return Item
                Next
                Return New TecDocCarTypeSelectorListItem(-1, "")
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Manufacturer record. Only ManuName and Favored can change after construction, which is what
    ''' lets the list's image overload rewrite the name before storing.
    ''' </summary>
    <Serializable()>
    Public Class TecDocManufactSelectorListItem
        Dim iManuID As Integer = -1
        Dim iManuName As String = ""
        Dim iFavored As Boolean = False
        Dim iCarTypeID As Integer = 1
        Dim iImageUrl As String = ""
        Dim iThumbnailUrl As String = ""
        ''' <summary>
        ''' The four-argument form leaves both image URLs as empty strings.
        ''' </summary>
        Public Sub New(ByVal ManuID As Integer,
                       ByVal ManuName As String,
                       ByVal Favored As Boolean,
                       ByVal CarTypeID As Integer)
            iManuID = ManuID
            iManuName = ManuName
            iFavored = Favored
            iCarTypeID = CarTypeID
            iImageUrl = ""
            iThumbnailUrl = ""
        End Sub
        Public Sub New(ByVal ManuID As Integer,
                       ByVal ManuName As String,
                       ByVal Favored As Boolean,
                       ByVal CarTypeID As Integer,
                       ByVal ImageUrl As String,
                       ByVal ThumbnailUrl As String)
            iManuID = ManuID
            iManuName = ManuName
            iFavored = Favored
            iCarTypeID = CarTypeID
            iImageUrl = ImageUrl
            iThumbnailUrl = ThumbnailUrl
        End Sub
        Public ReadOnly Property ManuID As Integer
            Get
                Return iManuID
            End Get
        End Property
        ''' <summary>
        ''' The setter stores the value as given and the getter trims it, so a value set as " BMW "
        ''' reads back as "BMW".
        ''' </summary>
        Public Property ManuName As String
            Get
                Return iManuName.Trim
            End Get
            Set(value As String)
                iManuName = value
            End Set
        End Property
        ''' <summary>
        ''' This key string is what the manufacturer list uses both to check for and to store the
        ''' item.
        ''' </summary>
        Public ReadOnly Property ID As String
            Get
                Return "KEY_" & iManuID
            End Get
        End Property
        Public Property Favored As Boolean
            Get
                Return iFavored
            End Get
            Set(value As Boolean)
                iFavored = value
            End Set
        End Property
        Public ReadOnly Property CarTypeID As Integer
            Get
                Return iCarTypeID
            End Get
        End Property
        Public ReadOnly Property ImageUrl As String
            Get
                Return iImageUrl
            End Get
        End Property
        Public ReadOnly Property ThumbnailUrl As String
            Get
                Return iThumbnailUrl
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Model list that, unlike the other lists, stores every model added, even with a repeated
    ''' ModelID. It also keeps a distinct, first-seen-order list of group names taken from the first
    ''' word of each model name.
    ''' </summary>
    <Serializable()>
    Public Class TecDocModelSelectorList
        Implements System.Collections.IEnumerator
        Implements System.Collections.IEnumerable

        ''' <summary>
        ''' Models keyed by IDLong; iListGroups holds group-name strings, each used as both the
        ''' value and its own key.
        ''' </summary>
        Dim iList As Collection = New Collection
        Dim iListGroups As New Collection

        ''' <summary>
        ''' _pos 0 places the enumerator before the first item, as Current needs MoveNext before it
        ''' can read one.
        ''' </summary>
        Public Sub New()
            _pos = 0
        End Sub
        ''' <summary>
        ''' Item.IDLong is read twice here, once for Contains and once for Add, and each read
        ''' produces a new GUID. Contains therefore never finds a match, and every call stores the
        ''' item under a new key.
        ''' </summary>
        Public Sub Add(ByVal Item As TecDocModelSelectorListItem)
            If iList.Contains(Item.IDLong) = False Then
                iList.Add(Item, Item.IDLong)
            End If

            ' Split with no delimiter argument splits on spaces; the first token becomes the group
            ' name, and a name already recorded is not added again. For example, "Golf IV"
            ' registers "Golf".
            Dim TMP As Array = Split(Item.ModelName)

            If TMP.Length > 0 Then
                If iListGroups.Contains(TMP(0).ToString) = False Then
                    iListGroups.Add(Item:=TMP(0).ToString, Key:=TMP(0).ToString)
                End If
            End If

        End Sub
        ''' <summary>
        ''' Builds the item from its parts and then follows the same store-and-group steps as the
        ''' first overload, but the group is taken from the ModelName argument as passed.
        ''' </summary>
        Public Sub Add(ByVal ModelID As Integer,
                       ByVal ModelName As String,
                       ByVal YearFrom As String,
                       ByVal YearTo As String)

            Dim Item = New TecDocModelSelectorListItem(ModelID, ModelName, YearFrom, YearTo)
            If iList.Contains(Item.IDLong) = False Then
                iList.Add(Item, Item.IDLong)
            End If

            Dim TMP As Array = Split(ModelName)

            If TMP.Length > 0 Then
                If iListGroups.Contains(TMP(0).ToString) = False Then
                    iListGroups.Add(Item:=TMP(0).ToString, Key:=TMP(0).ToString)
                End If
            End If
        End Sub
        ''' <summary>
        ''' Same as the previous overload, but the item also keeps logo and thumbnail URLs.
        ''' </summary>
        Public Sub Add(ByVal ModelID As Integer,
                       ByVal ModelName As String,
                       ByVal YearFrom As String,
                       ByVal YearTo As String,
                       ByVal LogoUrl As String,
                       ByVal ThumbnailUrl As String)

            Dim Item = New TecDocModelSelectorListItem(ModelID, ModelName, YearFrom, YearTo, LogoUrl, ThumbnailUrl)
            If iList.Contains(Item.IDLong) = False Then
                iList.Add(Item, Item.IDLong)
            End If

            Dim TMP As Array = Split(ModelName)

            If TMP.Length > 0 Then
                If iListGroups.Contains(TMP(0).ToString) = False Then
                    iListGroups.Add(Item:=TMP(0).ToString, Key:=TMP(0).ToString)
                End If
            End If

        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return iList.Count
            End Get
        End Property
        ''' <summary>
        ''' 1-based positional access in insertion order.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal Index As Integer) As TecDocModelSelectorListItem
            Get
                Return CType(iList.Item(Index), TecDocModelSelectorListItem)
            End Get
        End Property
        ''' <summary>
        ''' Because repeated ModelIDs are stored, this returns the earliest one added. When none
        ''' matches it returns an unstored placeholder with ModelID -1.
        ''' </summary>
        Public ReadOnly Property ItemByID(ByVal ID As Integer) As TecDocModelSelectorListItem
            Get
                For Each Item As TecDocModelSelectorListItem In iList
                    If Item.ModelID = ID Then Return Item
                Next
                Return New TecDocModelSelectorListItem(-1, "", "", "")
            End Get
        End Property
        Public ReadOnly Property GroupCount As Integer
            Get
                Return iListGroups.Count
            End Get
        End Property
        ''' <summary>
        ''' Builds a new list by comparing every item's Group with the group name at Index, so each
        ''' call costs a full pass over the items. For example, with "Golf IV", "Golf V" and "Polo",
        ''' Group(1) holds both Golf models. Adding to the result does not change this list.
        ''' </summary>
        Public ReadOnly Property Group(ByVal Index As Integer) As TecDocModelSelectorList
            Get
                Dim GroupName As String = CType(iListGroups.Item(Index), String)
                Dim ResList As New TecDocModelSelectorList
                For I As Integer = 1 To Count
                    If Item(I).Group = GroupName Then ResList.Add(Item(I))
                Next
                Return ResList
            End Get
        End Property
        Public ReadOnly Property GroupName(ByVal Index As Integer) As String
            Get
                Return CType(iListGroups.Item(Index), String)
            End Get
        End Property
        ''' <summary>
        ''' Reads the Collection at _pos. At 0, before the first MoveNext or after Reset, the
        ''' 1-based Collection has no item there and throws.
        ''' </summary>
        Public ReadOnly Property Current As Object Implements IEnumerator.Current
            Get
                Return iList.Item(_pos)
            End Get
        End Property

        Private _pos As Integer = 0 ' Zeiger zu Beginn auf vor die erste Zeile
        ''' <summary>
        ''' Advances only while items remain. With 3 items it returns True as _pos becomes 1, 2 and
        ''' 3; the fourth call returns False and _pos stays at 3.
        ''' </summary>
        Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
            If _pos < iList.Count Then
                _pos += 1
                Return True
            Else
                Return False
            End If
        End Function
        Public Sub Reset() Implements IEnumerator.Reset
            _pos = 0
        End Sub
        ''' <summary>
        ''' Returns the Collection's own enumerator, so For Each over this list never touches _pos,
        ''' MoveNext or Current.
        ''' </summary>
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return iList.GetEnumerator()
        End Function
    End Class
    ''' <summary>
    ''' Model record. Text fields are stored as given and trimmed on read, while the image URLs are
    ''' returned untouched.
    ''' </summary>
    <Serializable()> _
    Public Class TecDocModelSelectorListItem
        Dim iModelID As Integer = -1
        Dim iModelName As String = ""
        Dim iYearFrom As String = ""
        Dim iYearTo As String = ""
        Dim iImageUrl As String = ""
        Dim iThumbnailUrl As String = ""
        Public Sub New(ByVal ModelID As Integer,
                       ByVal ModelName As String,
                       ByVal YearFrom As String,
                       ByVal YearTo As String)
            iModelID = ModelID
            iModelName = ModelName
            iYearFrom = YearFrom
            iYearTo = YearTo
            iImageUrl = ""
            iThumbnailUrl = ""
        End Sub
        Public Sub New(ByVal ModelID As Integer,
                       ByVal ModelName As String,
                       ByVal YearFrom As String,
                       ByVal YearTo As String,
                       ByVal ImageUrl As String,
                       ByVal ThumbnailUrl As String)
            iModelID = ModelID
            iModelName = ModelName
            iYearFrom = YearFrom
            iYearTo = YearTo
            iImageUrl = ImageUrl
            iThumbnailUrl = ThumbnailUrl
        End Sub
        Public ReadOnly Property ModelID As Integer
            Get
                Return iModelID
            End Get
        End Property
        Public ReadOnly Property ModelName As String
            Get
                Return iModelName.Trim
            End Get
        End Property
        Public ReadOnly Property YearFrom As String
            Get
                Return iYearFrom.Trim
            End Get
        End Property
        Public ReadOnly Property YearTo As String
            Get
                Return iYearTo.Trim
            End Get
        End Property
        Public ReadOnly Property ImageUrl As String
            Get
                Return iImageUrl
            End Get
        End Property
        Public ReadOnly Property ThumbnailUrl As String
            Get
                Return iThumbnailUrl
            End Get
        End Property
        ''' <summary>
        ''' Builds a new key on every read. For example, ModelID 12 gives "KEY_12_" followed by a
        ''' GUID that differs each time, which is why the model list never sees a repeated key.
        ''' </summary>
        Public ReadOnly Property IDLong As String
            Get
                Return "KEY_" & iModelID & "_" & Guid.NewGuid.ToString
            End Get
        End Property
        ''' <summary>
        ''' Stable key from the ModelID alone, unlike IDLong.
        ''' </summary>
        Public ReadOnly Property ID As String
            Get
                Return "KEY_" & iModelID
            End Get
        End Property
        ''' <summary>
        ''' First space-separated word of the trimmed name. For example, "Golf IV" gives "Golf", the
        ''' same string the list records as a group when the added name has no leading spaces.
        ''' </summary>
        Public ReadOnly Property Group As String
            Get
                Dim TMP As Array = Split(ModelName)
                If TMP.Length > 0 Then
                    Return TMP(0)
                Else
                    Return ModelName

                End If
            End Get
        End Property
    End Class
    ''' <summary>
    ''' Engine list keyed by the stable ID ("KEY_" &amp; EngineID), so unlike the model list it
    ''' drops a repeated EngineID. It also records first-word groups in first-seen order.
    ''' </summary>
    <Serializable()>
    Public Class TecDocEngineSelectorList
        Implements System.Collections.IEnumerable
        Implements System.Collections.IEnumerator

        Dim iList As Collection = New Collection
        Dim iListGroups As New Collection
        Public Sub New()

        End Sub
        ''' <summary>
        ''' Keeps the first item for an EngineID, but its group is still recorded from the name of
        ''' each item passed in.
        ''' </summary>
        Public Sub Add(ByVal Item As TecDocEngineSelectorListItem)

            If iList.Contains(Item.ID) = False Then
                iList.Add(Item, Item.ID)
            End If

            ' Split on spaces, as in the model list: the first token of the name is added to
            ' iListGroups if new.
            Dim TMP As Array = Split(Item.EngineName)

            If TMP.Length > 0 Then
                If iListGroups.Contains(TMP(0).ToString) = False Then
                    iListGroups.Add(Item:=TMP(0).ToString, Key:=TMP(0).ToString)
                End If
            End If

        End Sub
        ''' <summary>
        ''' Arguments are horsepower, then kilowatts, then engine code; the item constructor takes
        ''' the same order.
        ''' </summary>
        Public Sub Add(ByVal EngineID As Integer,
                       ByVal EngineName As String,
                       ByVal PowerHP As Integer,
                       ByVal PowerKw As Integer,
                       ByVal EngineCode As String,
                       ByVal YearFrom As String,
                       ByVal YearTo As String)

            Dim Item = New TecDocEngineSelectorListItem(EngineID, EngineName, PowerHP, PowerKw, EngineCode, YearFrom, YearTo)

            If iList.Contains(Item.ID) = False Then
                iList.Add(Item, Item.ID)
            End If

            Dim TMP As Array = Split(EngineName)

            If TMP.Length > 0 Then
                If iListGroups.Contains(TMP(0).ToString) = False Then
                    iListGroups.Add(Item:=TMP(0).ToString, Key:=TMP(0).ToString)
                End If
            End If

        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return iList.Count
            End Get
        End Property
        ''' <summary>
        ''' 1-based positional access in insertion order.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal Index As Integer) As TecDocEngineSelectorListItem
            Get
                Return CType(iList.Item(Index), TecDocEngineSelectorListItem)
            End Get
        End Property
        ''' <summary>
        ''' Linear scan by EngineID. When nothing matches it returns an unstored placeholder with
        ''' EngineID -1, zero power and empty strings.
        ''' </summary>
        Public ReadOnly Property ItemByID(ByVal ID As Integer) As TecDocEngineSelectorListItem
            Get
                For Each Item As TecDocEngineSelectorListItem In iList
                    If Item.EngineID = ID Then Return Item
                Next
                Return New TecDocEngineSelectorListItem(-1, "", 0, 0, "", "", "")
            End Get
        End Property
        Public ReadOnly Property GroupCount As Integer
            Get
                Return iListGroups.Count
            End Get
        End Property
        ''' <summary>
        ''' Builds a new engine list from the items whose Group equals the group name at Index,
        ''' scanning every item each call.
        ''' </summary>
        Public ReadOnly Property Group(ByVal Index As Integer) As TecDocEngineSelectorList
            Get
                Dim GroupName As String = CType(iListGroups.Item(Index), String)
                Dim ResList As New TecDocEngineSelectorList
                For I As Integer = 1 To Count
                    If Item(I).Group = GroupName Then ResList.Add(Item(I))
                Next
                Return ResList
            End Get
        End Property
        Public ReadOnly Property GroupName(ByVal Index As Integer) As String
            Get
                Return CType(iListGroups.Item(Index), String)
            End Get
        End Property

        ''' <summary>
        ''' Enumerator position. At 0 it is before the first item, matching the Collection's 1-based
        ''' indexes.
        ''' </summary>
        Dim position As Integer = 0
        ''' <summary>
        ''' Always increments and then reports whether the new position is still within range. With
        ''' 2 items, calls return True, True, False, False, and the position keeps growing past the
        ''' end until Reset.
        ''' </summary>
        Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
            position += 1
            Return (position <= iList.Count)
        End Function

        Public Sub Reset() Implements System.Collections.IEnumerator.Reset
            position = 0
        End Sub

        ''' <summary>
        ''' Reads the Collection at position, so it throws at 0 and after MoveNext has returned
        ''' False.
        ''' </summary>
        Public ReadOnly Property Current As Object Implements System.Collections.IEnumerator.Current
            Get
                Return iList.Item(position)
            End Get
        End Property

        ''' <summary>
        ''' For Each uses the Collection's enumerator, not position, MoveNext or Current above.
        ''' </summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return iList.GetEnumerator
        End Function

    End Class

    ''' <summary>
    ''' Engine record. Name, code and years are stored as given and trimmed on read; power values
    ''' are plain integers defaulting to 0.
    ''' </summary>
    <Serializable()> _
    Public Class TecDocEngineSelectorListItem
        Dim iEngineID As Integer = -1
        Dim iEngineName As String = ""
        Dim iEngineCode As String = ""
        Dim iPowerHP As Integer = 0
        Dim iPowerKw As Integer = 0
        Dim iYearFrom As String = ""
        Dim iYearTo As String = ""
        ''' <summary>
        ''' Parameter order is power before the engine code, which differs from the order the fields
        ''' are declared in, so positional calls must follow this signature.
        ''' </summary>
        Public Sub New(ByVal EngineID As Integer,
                       ByVal EngineName As String,
                       ByVal PowerHP As Integer,
                       ByVal PowerKw As Integer,
                       ByVal EngineCode As String,
                       ByVal YearFrom As String,
                       ByVal YearTo As String)
            iEngineID = EngineID
            iEngineName = EngineName
            iEngineCode = EngineCode
            iPowerHP = PowerHP
            iPowerKw = PowerKw
            iYearFrom = YearFrom
            iYearTo = YearTo
        End Sub
        Public ReadOnly Property EngineID As Integer
            Get
                Return iEngineID
            End Get
        End Property
        Public ReadOnly Property EngineName As String
            Get
                Return iEngineName.Trim
            End Get
        End Property
        Public ReadOnly Property EngineCode As String
            Get
                Return iEngineCode.Trim
            End Get
        End Property
        Public ReadOnly Property YearFrom As String
            Get
                Return iYearFrom.Trim
            End Get
        End Property
        Public ReadOnly Property YearTo As String
            Get
                Return iYearTo.Trim
            End Get
        End Property
        Public ReadOnly Property PowerHP As Integer
            Get
                Return iPowerHP
            End Get
        End Property
        Public ReadOnly Property PowerKw As Integer
            Get
                Return iPowerKw
            End Get
        End Property
        Public ReadOnly Property ID As String
            Get
                Return "KEY_" & iEngineID
            End Get
        End Property
        ''' <summary>
        ''' First space-separated word of the trimmed engine name, compared by the list's Group
        ''' property with the recorded group names.
        ''' </summary>
        Public ReadOnly Property Group As String
            Get
                Dim TMP As Array = Split(EngineName)
                If TMP.Length > 0 Then
                    Return TMP(0)
                Else
                    Return EngineName

                End If
            End Get
        End Property
    End Class

End Namespace
