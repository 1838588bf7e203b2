' Holds the in-memory data that passes between the catalogue side and its callers: criteria
' definitions, article search results, sortiment group lists and brand and Td2Aci mapping
' settings, all marked Serializable. TecDocResult is the main container; each of its add methods
' stores a TecDocItem under a string key and also registers a summary entry in its
' TecDocArticleSelectorList, which removes duplicates by its own key. Several lists key their
' items with a "KEY_" prefix. Lookups by ID rebuild that key string or scan the items. Positional
' indexers differ in base: those backed by a VB Collection start at 1, while
' TecDocArticleSelectorList counts from 0 over its sorted keys.
Namespace RALMETEC

#Region "TecDoc Attributes"
    ''' <summary>
    ''' Describes one criteria attribute with its list of allowed values; all scalar properties are
    ''' fixed at construction, while values can still be appended afterwards.
    ''' </summary>
    <Serializable()> Public Class TecDocCriteriaAttribute

        Public ReadOnly Property AttributeId As Long = -1
        Public ReadOnly Property AttributeName As String = String.Empty
        Public ReadOnly Property AttributeShortName As String = String.Empty
        Public ReadOnly Property AttributeType As InterfaceDefinition.Enums.TecDocCriteriaType = Enums.TecDocCriteriaType.NA
        Public ReadOnly Property AttributeUnit As String = String.Empty
        Public ReadOnly Property DutyFlag As Boolean = False
        Public ReadOnly Property Interval As Boolean = False

        ''' <summary>
        ''' Starts with an empty value list, so AddAttributeValues can be called right away.
        ''' </summary>
        Public Sub New(attributeId As Long, attributeName As String, attributeShortName As String, attributeType As InterfaceDefinition.Enums.TecDocCriteriaType, attributeUnit As String, dutyFlag As Boolean, interval As Boolean)
            Me.AttributeId = attributeId
            Me.AttributeName = attributeName
            Me.AttributeShortName = attributeShortName
            Me.AttributeType = attributeType
            Me.AttributeUnit = attributeUnit
            Me.DutyFlag = dutyFlag
            Me.Interval = interval
            _attributeValues = New List(Of TecDocCriteriaAttributeValue)
        End Sub

        ''' <summary>
        ''' Stores the caller's list reference as is, so later changes made by either side are seen
        ''' by both; passing Nothing makes AddAttributeValues throw a NullReferenceException.
        ''' </summary>
        Public Sub New(attributeId As Long, attributeName As String, attributeShortName As String, attributeType As InterfaceDefinition.Enums.TecDocCriteriaType, attributeUnit As String, dutyFlag As Boolean, interval As Boolean, attributeValues As List(Of TecDocCriteriaAttributeValue))
            Me.AttributeId = attributeId
            Me.AttributeName = attributeName
            Me.AttributeShortName = attributeShortName
            Me.AttributeType = attributeType
            Me.AttributeUnit = attributeUnit
            Me.DutyFlag = dutyFlag
            Me.Interval = interval
            _attributeValues = attributeValues
        End Sub

        Private _attributeValues As List(Of TecDocCriteriaAttributeValue)
        ''' <summary>
        ''' Returns the live backing list typed as read-only, so values added later through
        ''' AddAttributeValues show up in references already handed out.
        ''' </summary>
        Public ReadOnly Property AttributeValues As IReadOnlyList(Of TecDocCriteriaAttributeValue)
            Get
                Return _attributeValues
            End Get
        End Property

        ''' <summary>
        ''' Appends without any duplicate check; the same value can appear more than once.
        ''' </summary>
        Public Sub AddAttributeValues(value As TecDocCriteriaAttributeValue)
            _attributeValues.Add(value)
        End Sub

    End Class

    ''' <summary>
    ''' Keyed collection of attributes; the key is supplied separately and is not compared with the
    ''' value's AttributeId.
    ''' </summary>
    <Serializable()> Public Class TecDocCriteriaAttributes
        Private _attributes As Dictionary(Of Long, TecDocCriteriaAttribute)

        Public Sub New()
            _attributes = New Dictionary(Of Long, TecDocCriteriaAttribute)
        End Sub

        ''' <summary>
        ''' Dictionary.Add throws an ArgumentException when the key already exists, so each key can
        ''' be added only once.
        ''' </summary>
        Public Sub Add(key As Long, value As TecDocCriteriaAttribute)
            _attributes.Add(key, value)
        End Sub

        Public ReadOnly Property Attributes As IReadOnlyDictionary(Of Long, TecDocCriteriaAttribute)
            Get
                Return _attributes
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Immutable pair of IDs; -1 is the initializer default, and the constructor always replaces
    ''' it.
    ''' </summary>
    <Serializable()> Public Class TecDocArticleIds

        Public ReadOnly Property ArticleId As Long = -1
        Public ReadOnly Property ArticleLinkId As Long = -1

        Public Sub New(articleId As Long, articleLinkId As Long)
            Me.ArticleId = articleId
            Me.ArticleLinkId = articleLinkId
        End Sub
    End Class

#End Region

    ''' <summary>
    ''' Wraps a VB Collection keyed by "KEY_" plus the criteria ID, keeping insertion order for
    ''' positional access.
    ''' </summary>
    <Serializable()> Public Class CriteriaList
        Private iList As New Collection

        ''' <summary>
        ''' Collection.Add throws when the key is already present, so two items with the same ID
        ''' cannot both be stored.
        ''' </summary>
        Sub Add(Item As CriteriaItem)
            iList.Add(Item, "KEY_" & Item.ID)
        End Sub
        Public ReadOnly Property Count() As Integer
            Get
                Return iList.Count
            End Get
        End Property
        ''' <summary>
        ''' Index is 1-based, as in the underlying VB Collection; an index of 0 or above Count
        ''' fails.
        ''' </summary>
        Default Public ReadOnly Property Item(Index As Integer) As CriteriaItem
            Get
                Return CType(iList(Index), CriteriaItem)
            End Get
        End Property
        ''' <summary>
        ''' Builds the same "KEY_" key used by Add, e.g. 57 gives "KEY_57", and returns Nothing
        ''' instead of throwing when the key is absent.
        ''' </summary>
        Public ReadOnly Property ItemByID(CritediaID As Integer) As CriteriaItem
            Get
                If iList.Contains("KEY_" & CritediaID) Then Return CType(iList.Item("KEY_" & CritediaID), CriteriaItem) Else Return Nothing
            End Get
        End Property

    End Class

    ''' <summary>
    ''' One criteria definition whose type code letter is mapped to the enum once, at construction.
    ''' </summary>
    <Serializable()> Public Class CriteriaItem
        Private iID As Integer = -1
        Private iName As String = ""
        Private iUnit As String = ""
        Private iType As Enums.TecDocCriteriaType = Enums.TecDocCriteriaType.NA
        Private iSuccessorID As Integer = -1
        Private iIsInterval As Boolean = False

        Sub New(ID As Integer, Name As String, Unit As String, criteriaType As String, SuccessorID As Integer, IsInterval As Boolean)
            iID = ID
            iName = Name
            iUnit = Unit

            ' Only "A", "D", "K", "N" and "V" are mapped; any other code leaves the type as NA.
            Select Case criteriaType
                Case "A"
                    iType = Enums.TecDocCriteriaType.Alphanumeric
                Case "D"
                    iType = Enums.TecDocCriteriaType.Date_
                Case "K"
                    iType = Enums.TecDocCriteriaType.Key
                Case "N"
                    iType = Enums.TecDocCriteriaType.Numeric
                Case "V"
                    iType = Enums.TecDocCriteriaType.WithoutValue
            End Select

            iSuccessorID = SuccessorID
            iIsInterval = IsInterval
        End Sub
        Public ReadOnly Property ID() As Integer
            Get
                Return iID
            End Get
        End Property
        Public ReadOnly Property Name() As String
            Get
                Return iName
            End Get
        End Property
        Public ReadOnly Property Unit() As String
            Get
                Return iUnit
            End Get
        End Property
        Public ReadOnly Property Type() As InterfaceDefinition.Enums.TecDocCriteriaType
            Get
                Return iType
            End Get
        End Property
        Public ReadOnly Property IsInterval() As Boolean
            Get
                Return iIsInterval
            End Get
        End Property
        Public ReadOnly Property SuccessorID() As Integer
            Get
                Return iSuccessorID
            End Get
        End Property


    End Class

    ''' <summary>
    ''' Search result holding TecDocItems in a SortedList with string keys, plus a deduplicated
    ''' selector summary, status, error text and timing.
    ''' </summary>
    <Serializable()> Public Class TecDocResult
        ''' <summary>
        ''' Keys sort as strings, so "KEY_100" comes before "KEY_20"; Items and the indexer both
        ''' expose this order.
        ''' </summary>
        Private iList As New SortedList(Of String, TecDocItem)
        ''' <summary>
        ''' Receives one entry per distinct generic-article/brand pair from every add method; -1, -1
        ''' mark no assembly group or linking target.
        ''' </summary>
        Private iArticleSelectorList As New TecDocArticleSelectorList(-1, -1)
        Private iGenericArticleID As Integer = -1
        Public Status As ResultStatus = ResultStatus.OK
        Public Exc As String = String.Empty
        Private iResultTime As Long = 0

        ''' <summary>
        ''' Re-creates both collections that the field initializers already built, so a new result
        ''' starts empty either way.
        ''' </summary>
        Sub New()
            iList = New SortedList(Of String, TecDocItem)
            iArticleSelectorList = New TecDocArticleSelectorList(-1, -1)
        End Sub

        ''' <summary>
        ''' Keyed only by ArticleID, so a second item with the same ArticleID is ignored entirely
        ''' and adds no selector entry either.
        ''' </summary>
        Sub Add(Item As TecDocItem)
            Dim Identifier As String = "KEY_" & CStr(Item.ArticleID)
            If Not iList.ContainsKey(Identifier) Then
                iList.Add(Identifier, Item)
                ' The selector entry's ArticleID slot receives the item's GenericArticleID, so the
                ' selector list groups by generic article and brand.
                iArticleSelectorList.Add(Item.GenericArticleID, Item.BrandID, Item.ArticleName, Item.BrandName)
            End If
        End Sub
        ''' <summary>
        ''' A fresh GUID in the key makes every call store the item, even for an ArticleID already
        ''' present; only the selector list still removes duplicates.
        ''' </summary>
        Sub Add2(Item As TecDocItem)
            Dim Identifier As String = "KEY_" & CStr(Item.ArticleID) & "_" & Guid.NewGuid.ToString
            If Not iList.ContainsKey(Identifier) Then
                iList.Add(Identifier, Item)
                iArticleSelectorList.Add(Item.GenericArticleID, Item.BrandID, Item.ArticleName, Item.BrandName)
            End If
        End Sub
        ''' <summary>
        ''' Items without an OEM ID (-1) are keyed by ArticleID plus the Oem text, others by
        ''' ArticleID plus IDOem, e.g. ArticleID 42 with IDOem 7 gives "KEY_42_7"; the same article
        ''' can thus appear once per OEM reference.
        ''' </summary>
        Sub AddOem(Item As TecDocItem)
            If Item.IDOem = -1 Then
                If Not iList.ContainsKey("KEY_" & CStr(Item.ArticleID) & "_" & Item.Oem) Then
                    iList.Add("KEY_" & CStr(Item.ArticleID) & "_" & Item.Oem, Item)
                    iArticleSelectorList.Add(Item.GenericArticleID, Item.BrandID, Item.ArticleName, Item.BrandName)
                End If
            Else
                If Not iList.ContainsKey("KEY_" & CStr(Item.ArticleID) & "_" & CStr(Item.IDOem)) Then
                    iList.Add("KEY_" & CStr(Item.ArticleID) & "_" & CStr(Item.IDOem), Item)
                    iArticleSelectorList.Add(Item.GenericArticleID, Item.BrandID, Item.ArticleName, Item.BrandName)
                End If
            End If

        End Sub

        Property GenericArticleID() As Integer
            Set(ByVal Value As Integer)
                iGenericArticleID = Value
            End Set
            Get
                Return iGenericArticleID
            End Get
        End Property
        ReadOnly Property Items() As SortedList(Of String, TecDocItem)
            Get
                Return iList
            End Get
        End Property

        ''' <summary>
        ''' Tries the plain key that Add produces first; entries stored by Add2 or AddOem carry
        ''' suffixed keys, so they are found only by the scan below.
        ''' </summary>
        Default ReadOnly Property ItemByArticleID(ArticleID As Integer) As TecDocItem
            Get
                If iList.ContainsKey("KEY_" & CStr(ArticleID)) Then
                    Return iList.Item("KEY_" & CStr(ArticleID))
                ElseIf iList.Count >= 1 Then
                    For Each Itm As TecDocItem In iList.Values
                        If Itm.ArticleID = ArticleID Then Return Itm
                    Next
                End If

                Return Nothing
            End Get
        End Property

        Public Property ResultTime As Long
            Get
                Return iResultTime
            End Get
            Set(value As Long)
                iResultTime = value
            End Set
        End Property

        ''' <summary>
        ''' Counts distinct ArticleName values using case-sensitive string equality; the list is
        ''' rebuilt on every call, so the cost grows with the square of the item count.
        ''' </summary>
        ReadOnly Property ArticleNamesCount() As Integer
            Get
                Dim iArticleNamesList As List(Of String) = New List(Of String)

                For Each Itm As TecDocItem In Items.Values
                    If Not iArticleNamesList.Contains(Itm.ArticleName) Then iArticleNamesList.Add(Itm.ArticleName)
                Next

                Return iArticleNamesList.Count
            End Get
        End Property

        ReadOnly Property ArticleList() As TecDocArticleSelectorList
            Get
                Return iArticleSelectorList
            End Get
        End Property

        ''' <summary>
        ''' Builds a new result through Add, so items sharing an ArticleID collapse to the first in
        ''' key order, and Status, Exc, ResultTime and GenericArticleID keep their defaults.
        ''' </summary>
        ReadOnly Property ResultByGenericArticleID(TecDocNameID As Integer) As TecDocResult
            Get
                Dim i As TecDocResult = New TecDocResult

                For Each Itm As TecDocItem In Items.Values
                    If Itm.GenericArticleID = TecDocNameID Then i.Add(Itm)
                Next

                Return i
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Selector entries in a SortedDictionary keyed by each entry's ID, which removes duplicate
    ''' article/brand pairs and fixes the order used by the positional indexer.
    ''' </summary>
    <Serializable()> Public Class TecDocArticleSelectorList
        Private iList As SortedDictionary(Of String, TecDocArticleSelectorListItem) = New SortedDictionary(Of String, TecDocArticleSelectorListItem)
        Private iAssemblyGroupID As Integer = -1
        Private iLinkingTargetID As Integer = -1

        Sub New(ByVal AssemblyGroupID As Integer, ByVal LinkingTargetID As Integer)
            iAssemblyGroupID = AssemblyGroupID
            iLinkingTargetID = LinkingTargetID
        End Sub
        ''' <summary>
        ''' Builds the entry first to get its key; an entry whose key already exists is dropped
        ''' silently.
        ''' </summary>
        Sub Add(ByVal ArticleID As Integer, ByVal BrandID As Integer, ByVal ArticleName As String, ByVal BrandName As String)
            Dim Itm As TecDocArticleSelectorListItem = New TecDocArticleSelectorListItem(ArticleID, BrandID, ArticleName, BrandName)
            If Not iList.ContainsKey(Itm.ID) Then iList.Add(Itm.ID, Itm)
        End Sub

        ReadOnly Property AssemblyGroupID() As Integer
            Get
                Return iAssemblyGroupID
            End Get
        End Property
        ReadOnly Property LinkingTargetID() As Integer
            Get
                Return iLinkingTargetID
            End Get
        End Property
        ReadOnly Property Count() As Integer
            Get
                Return iList.Count
            End Get
        End Property
        ''' <summary>
        ''' Index is 0-based over the sorted key order; each call walks from the start, and an index
        ''' out of range returns Nothing instead of throwing.
        ''' </summary>
        Default ReadOnly Property Item(ByVal Index As Integer) As TecDocArticleSelectorListItem
            Get
                Dim i As Integer = 0

                For Each Itm As TecDocArticleSelectorListItem In iList.Values
                    If i = Index Then Return Itm
                    i += 1
                Next

                Return Nothing
            End Get
        End Property
        ''' <summary>
        ''' Copies the entries with the given ArticleID into a new list that keeps this list's
        ''' assembly group and linking target; because each Item call walks from the start, the loop
        ''' costs the square of the count.
        ''' </summary>
        ReadOnly Property ListByArticleID(ArticleID As Integer) As TecDocArticleSelectorList
            Get
                Dim i As Integer
                ' This local shadows the field of the same name, so the loop bound uses Me.iList
                ' to read the field.
                Dim iList As TecDocArticleSelectorList = New TecDocArticleSelectorList(AssemblyGroupID, LinkingTargetID)

                For i = 0 To Me.iList.Count - 1
                    If Item(i).ArticleID = ArticleID Then
                        iList.Add(Item(i).ArticleID, Item(i).BrandID, Item(i).ArticleName, Item(i).BrandName)
                    End If
                Next

                Return iList
            End Get
        End Property
        ''' <summary>
        ''' Number of distinct ArticleID values; entries share an ArticleID when they differ only by
        ''' brand.
        ''' </summary>
        ReadOnly Property ArticlesCount As Integer
            Get
                Dim iArticlesList As List(Of Integer) = New List(Of Integer)

                For Each Itm As TecDocArticleSelectorListItem In iList.Values
                    If Not iArticlesList.Contains(Itm.ArticleID) Then
                        iArticlesList.Add(Itm.ArticleID)
                    End If
                Next

                Return iArticlesList.Count
            End Get
        End Property
    End Class

    <Serializable()> Public Class TecDocArticleSelectorListItem
        Private iArticleID As Integer = -1
        Private iBrandID As Integer = -1
        Private iArticleName As String = ""
        Private iBrandName As String = ""

        Public Sub New(ByVal ArticleID As Integer, ByVal BrandID As Integer, ByVal ArticleName As String, ByVal BrandName As String)
            iArticleID = ArticleID
            iBrandID = BrandID
            iBrandName = BrandName
            iArticleName = ArticleName
        End Sub

        Public ReadOnly Property ArticleID() As Integer
            Get
                Return iArticleID
            End Get
        End Property
        Public ReadOnly Property BrandID() As Integer
            Get
                Return iBrandID
            End Get
        End Property
        Public ReadOnly Property ArticleName() As String
            Get
                Return iArticleName
            End Get
        End Property
        Public ReadOnly Property BrandName() As String
            Get
                Return iBrandName
            End Get
        End Property
        ''' <summary>
        ''' Combines both IDs into the dedup key, e.g. article 12 and brand 5 give "KEY_12_5".
        ''' </summary>
        Public ReadOnly Property ID() As String
            Get
                Return "KEY_" & iArticleID & "_" & iBrandID
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Collection of sortiment groups keyed by their ID string, in insertion order with 1-based
    ''' positions, plus a second collection of group names.
    ''' </summary>
    <Serializable()> Public Class SortimentGroupSelectorList
        Implements System.Collections.IEnumerable, System.Collections.IEnumerator
        Private iList As New Collection
        Private iListGroups As New Collection
        Private position As Integer = 0
        ''' <summary>
        ''' Both overloads ignore an item whose ID key is already present and register only the
        ''' group name "Sortiment", so GroupCount is 0 while empty and 1 after the first add.
        ''' </summary>
        Sub Add(ByVal Item As SortimentGroupSelectorListItem)
            If Not iList.Contains(Item.ID) Then iList.Add(Item, Item.ID)
            If Not iListGroups.Contains("Sortiment") Then iListGroups.Add("Sortiment", "Sortiment")
        End Sub
        Sub Add(ByVal SortimentGroupID As Integer, ByVal SortimentGroupName As String, ByVal ImageUrl As String, ByVal ThumbnailUrl As String, ByVal ChildrenCount As Integer, ByVal ItemsCount As Integer)
            Dim Itm As SortimentGroupSelectorListItem = New SortimentGroupSelectorListItem(SortimentGroupID, SortimentGroupName, ImageUrl, ThumbnailUrl, ChildrenCount, ItemsCount)
            If Not iList.Contains(Itm.ID) Then iList.Add(Itm, Itm.ID)
            If Not iListGroups.Contains("Sortiment") Then iListGroups.Add("Sortiment", "Sortiment")
        End Sub
        ReadOnly Property Count() As Integer
            Get
                Return iList.Count
            End Get
        End Property
        ''' <summary>
        ''' 1-based index into insertion order, as in the underlying VB Collection.
        ''' </summary>
        Default ReadOnly Property Item(ByVal Index As Integer) As SortimentGroupSelectorListItem
            Get
                Return CType(iList.Item(Index), SortimentGroupSelectorListItem)
            End Get
        End Property
        ''' <summary>
        ''' Linear search by numeric ID.
        ''' </summary>
        ReadOnly Property ItemByID(ByVal ID As Integer) As SortimentGroupSelectorListItem
            Get
                For Each Itm As SortimentGroupSelectorListItem In iList
                    If Itm.SortimentGroupID = ID Then Return Itm
                Next
                ' When nothing matches, returns a new placeholder item with ID -1 and empty texts
                ' rather than Nothing, so callers check SortimentGroupID instead of testing for
                ' Nothing.
                Return New SortimentGroupSelectorListItem(-1, "", "", "", 0, 0)
            End Get
        End Property

        'Gruppen-Unterstützung
        ReadOnly Property GroupCount() As Integer
            Get
                Return iListGroups.Count
            End Get
        End Property
        ''' <summary>
        ''' Returns a new list holding the items whose Group, the first word of the name, equals the
        ''' group name at the given 1-based index, e.g. "Sortiment Brakes" falls in group
        ''' "Sortiment".
        ''' </summary>
        ReadOnly Property Group(ByVal Index As Integer) As SortimentGroupSelectorList
            Get
                Dim iGroupName As String = CType(iListGroups.Item(Index), String)
                Dim iListSortiment As SortimentGroupSelectorList = New SortimentGroupSelectorList

                ' Runs from 1 to Count because the indexer is 1-based.
                For i As Integer = 1 To Count
                    If Item(i).Group = iGroupName Then iListSortiment.Add(Item(i))
                Next

                Return iListSortiment
            End Get
        End Property
        ReadOnly Property GroupName(ByVal Index As Integer) As String
            Get
                Return CType(iListGroups.Item(Index), String)
            End Get
        End Property

        'Enumerator-Methoden
        Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
            ' Position starts at 0, so the first MoveNext moves to 1, the first valid Collection
            ' index, and returns False once position passes Count.
            position += 1
            Return (position <= iList.Count)
        End Function
        Public Sub Reset() Implements System.Collections.IEnumerator.Reset
            position = 0
        End Sub
        ''' <summary>
        ''' Reading Current before the first MoveNext or after the end indexes the Collection out of
        ''' range and fails.
        ''' </summary>
        ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
            Get
                Return iList.Item(position)
            End Get
        End Property
        ''' <summary>
        ''' For Each uses the Collection's own enumerator, which does not read or change the
        ''' position used by MoveNext, Reset and Current.
        ''' </summary>
        Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return iList.GetEnumerator
        End Function
    End Class

    <Serializable()> Public Class SortimentGroupSelectorListItem
        Private iSortimentGroupID As Integer = -1
        Private sSortimentGroupName As String = ""
        Private sImageUrl As String = ""
        Private sThumbnailUrl As String = ""
        Private iChildrenCount As Integer = 0
        Private iItemsCount As Integer = 0

        Public Sub New(ByVal SortimentGroupID As Integer, ByVal SortimentGroupName As String, ByVal ImageUrl As String, ByVal ThumbnailUrl As String, ByVal ChildrenCount As Integer, ByVal ItemsCount As Integer)
            iSortimentGroupID = SortimentGroupID
            sSortimentGroupName = SortimentGroupName
            sImageUrl = ImageUrl
            sThumbnailUrl = ThumbnailUrl
            iChildrenCount = ChildrenCount
            iItemsCount = ItemsCount
        End Sub

        Public ReadOnly Property SortimentGroupID() As Integer
            Get
                Return iSortimentGroupID
            End Get
        End Property
        ''' <summary>
        ''' The three text getters trim leading and trailing spaces on every read; the stored values
        ''' stay untrimmed.
        ''' </summary>
        Public ReadOnly Property SortimentGroupName() As String
            Get
                Return sSortimentGroupName.Trim
            End Get
        End Property
        Public ReadOnly Property ImageUrl() As String
            Get
                Return sImageUrl.Trim
            End Get
        End Property
        Public ReadOnly Property ThumbnailUrl() As String
            Get
                Return sThumbnailUrl.Trim
            End Get
        End Property
        ''' <summary>
        ''' Both counts are stored as integers but returned as strings, e.g. 3 is returned as "3".
        ''' </summary>
        Public ReadOnly Property ChildrenCount() As String
            Get
                Return CStr(iChildrenCount)
            End Get
        End Property
        Public ReadOnly Property ItemsCount() As String
            Get
                Return CStr(iItemsCount)
            End Get
        End Property
        Public ReadOnly Property ID() As String
            Get
                Return "KEY_" & iSortimentGroupID
            End Get
        End Property

        ''' <summary>
        ''' First space-separated word of the trimmed name, e.g. "Engine Parts" gives "Engine";
        ''' Group in the list compares against this value.
        ''' </summary>
        Public ReadOnly Property Group() As String
            Get
                Dim i As Array = Split(SortimentGroupName, " ")

                If i.Length > 0 Then
                    Return i(0)
                Else
                    Return SortimentGroupName
                End If

            End Get
        End Property

    End Class

    ''' <summary>
    ''' Brand display preferences in a SortedList whose string keys are chosen by the caller; the
    ''' constructor ensures the list is never Nothing for a new instance.
    ''' </summary>
    <Serializable()> Public Class BrandPreferenceConfiguration

        Public Sub New()
            BrandsList = New SortedList(Of String, BrandConfiguration)
        End Sub

        Public Property BrandsList As SortedList(Of String, BrandConfiguration)

        <Serializable()> Public Class BrandConfiguration

            ''' <summary>
            ''' A new entry starts with brand -1, an empty name and View, the enum's zero value.
            ''' </summary>
            Public Sub New()
                IDBrand = -1
                BrandName = String.Empty
                Configuration = BrandPreferences.View
            End Sub

            Public Property IDBrand As Integer
            Public Property BrandName As String
            Public Property Configuration As BrandPreferences

            Public Enum BrandPreferences
                View = 0
                Preffered = 1
                Hide = 2
            End Enum

        End Class

    End Class

    ''' <summary>
    ''' Td2Aci mappings in one list, with read-only views filtered by mapping type.
    ''' </summary>
    <Serializable()> Public Class Td2AciConfiguration


        Public Sub New()
            Td2AciList = New List(Of Td2Aci)
        End Sub

        Public Property Td2AciList As List(Of Td2Aci)

        ''' <summary>
        ''' Both filtered views build a new list on each call, keeping the source order; changing
        ''' that list leaves Td2AciList untouched, but the Td2Aci objects in it are the same
        ''' instances.
        ''' </summary>
        Public ReadOnly Property Td2AciShortcuts As List(Of Td2Aci)
            Get
                Dim ReturnList As New List(Of Td2Aci)

                For Each i In Me.Td2AciList
                    If i.Typ = Td2AciTyp.Shortcut Then ReturnList.Add(i)
                Next

                Return ReturnList
            End Get
        End Property

        Public ReadOnly Property Td2AciNodes As List(Of Td2Aci)
            Get
                Dim ReturnList As List(Of Td2Aci) = New List(Of Td2Aci)

                For Each i In Me.Td2AciList
                    If i.Typ = Td2AciTyp.Node Then ReturnList.Add(i)
                Next

                Return ReturnList
            End Get
        End Property


        ''' <summary>
        ''' One mapping between a Td ID and an Aci ID, tagged with its type.
        ''' </summary>
        <Serializable()> Public Class Td2Aci
            Public Property Typ As Td2AciTyp
            Public Property TdId As Integer
            Public Property AciId As Integer

            ''' <summary>
            ''' The final three assignments set the values, so every property ends up equal to its
            ''' argument.
            ''' </summary>
            Public Sub New(typ As Td2AciTyp, tdid As Integer, aciid As Integer)
                Me.Typ = Td2AciTyp.Shortcut
                Me.TdId = -1
                Me.AciId = -1

                Me.Typ = typ
                Me.TdId = tdid
                Me.AciId = aciid
            End Sub

        End Class

        ''' <summary>
        ''' The values start at 1; a Typ of 0 or any other value outside 1 and 2 is left out of both
        ''' filtered views.
        ''' </summary>
        Public Enum Td2AciTyp
            Shortcut = 1
            Node = 2
        End Enum

    End Class

End Namespace
