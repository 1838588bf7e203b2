' Holds catalog search results in two dictionaries of WebCatalogItem objects. iListUnfiltered
' keeps everything that was added, and iList is the working view that counts, lookups, paging and
' the XML export read. The Add methods put each item into both dictionaries under keys built from
' article, group and OEM IDs. Every FilterApply path calls FilterReset to rebuild iList from
' iListUnfiltered, sets the FilteredIn flag on the item objects, keeps the flagged items and then
' re-sorts with the stored order and mode. Sort and the electro sorts build one text key per item,
' let a SortedList order the keys, and rebuild iList in that order, keyed by item ID or IDElectro
' rather than by the keys the Add methods return.
Imports System.Xml

Namespace RALMETEC

  ''' <summary>
  ''' Wrapper pro generickou kolekci polozek katalogu. Resi filtrovani a razeni.
  ''' </summary>
  <Serializable()> _
  Public Class WebCatalogResult

#Region "Declarations"

    ''' <summary>
    ''' Working view that counts, lookups, paging and ToB2CXml read. Filters and sorts end by
    ''' assigning a new dictionary here, so its keys change from the Add keys to each item's ID (or
    ''' IDElectro after the electro sorts).
    ''' </summary>
    Private iList As New Dictionary(Of String, WebCatalogItem)
    ''' <summary>
    ''' Master copy of everything the Add methods accepted. FilterReset rebuilds iList from it, so
    ''' items dropped by a filter, FilterAllstar or a sort come back on the next reset. The Items
    ''' setter and the sorts leave it unchanged; only the Add methods, AddElectro's placeholder
    ''' removal and ReplaceItem change it.
    ''' </summary>
    Private iListUnfiltered As New Dictionary(Of String, WebCatalogItem)
    'hotfix kvuli SearchMode WebServices 101110 000 
    Private iUseTecDocOtherAlternateFullView As Boolean = False
    Public WebCatalogType As WebCatalogType = WebCatalogType.System

#End Region

#Region "Construction"
    ''' <summary>
    ''' Sets the page size that PageCount and Page use; the parameterless constructor keeps the
    ''' field default of 20.
    ''' </summary>
    Public Sub New(ByVal PageSize As Integer)
      MyBase.New()
      iList = New Dictionary(Of String, WebCatalogItem)
      iListUnfiltered = New Dictionary(Of String, WebCatalogItem)
      iPageSize = PageSize
    End Sub

    Public Sub New()
      MyBase.New()
      iList = New Dictionary(Of String, WebCatalogItem)
      iListUnfiltered = New Dictionary(Of String, WebCatalogItem)
    End Sub

#End Region

#Region "IO Properties"
    ''' <summary>
    ''' Counts only the current view, so after a filter it can be smaller than the number of items
    ''' added.
    ''' </summary>
    Public ReadOnly Property Count() As Integer
      Get
        Count = iList.Count
      End Get
    End Property

    ''' <summary>
    ''' Counts current-view items whose TecDocItem reports Valid; this count and CountCatalogItems
    ''' are independent, so one item can add to both.
    ''' </summary>
    Public ReadOnly Property CountTecDocItems() As Integer
      Get
        Dim tecCount As Integer = 0
        For Each itm In iList.Values
          If itm.TecDocItem.Valid Then tecCount += 1
        Next
        CountTecDocItems = tecCount
      End Get
    End Property

    ''' <summary>
    ''' Builds a fresh TecDocResult from the valid TecDoc parts of the current view.
    ''' GenericArticleID is overwritten for each valid item, so it ends up holding the value of the
    ''' last one enumerated; with no valid items it keeps whatever a new TecDocResult holds.
    ''' </summary>
    Public ReadOnly Property TecDocResult() As TecDocResult
      Get
        Dim tdResult As New TecDocResult
        For Each itm In iList.Values
          If itm.TecDocItem.Valid Then
            tdResult.GenericArticleID = itm.TecDocItem.GenericArticleID
            tdResult.Add(itm.TecDocItem)
          End If
        Next
        Return tdResult
      End Get
    End Property

    ''' <summary>
    ''' Searches the values of the current view only, using the default equality comparer for
    ''' WebCatalogItem, so an item hidden by a filter is reported as absent.
    ''' </summary>
    Public Function GetContainsValues(ByVal item As WebCatalogItem) As Boolean
      Return iList.ContainsValue(item)
    End Function

    ''' <summary>
    ''' Same as TecDocResult but taken from every added item, including those the current filter
    ''' hides.
    ''' </summary>
    Public ReadOnly Property TecDocResultUnfiltered() As TecDocResult
      Get
        Dim tdResult As New TecDocResult
        For Each itm In iListUnfiltered.Values
          If itm.TecDocItem.Valid Then
            tdResult.GenericArticleID = itm.TecDocItem.GenericArticleID
            tdResult.Add(itm.TecDocItem)
          End If
        Next
        Return tdResult
      End Get
    End Property

    ''' <summary>
    ''' Counts current-view items with a valid CatalogItem; Add and AddOem use the same Valid flag
    ''' when they look for a repeated IDSkupina.
    ''' </summary>
    Public ReadOnly Property CountCatalogItems() As Integer
      Get
        Dim catCount As Integer = 0
        For Each itm In iList.Values
          If itm.CatalogItem.Valid Then catCount += 1
        Next
        CountCatalogItems = catCount
      End Get
    End Property

    'hotfix kvuli SearchMode WebServices 101110 000 
    Public Property UseTecDocOtherAlternateFullView() As Boolean
      Get
        Return iUseTecDocOtherAlternateFullView
      End Get
      Set(value As Boolean)
        iUseTecDocOtherAlternateFullView = value
      End Set
    End Property
#End Region

#Region "Indexer"
    ''' <summary>
    ''' Builds the same key text Add uses. For example, ArticleID 123, IDSkupina 45 and IDOem -1
    ''' give "ID_123_45_-1". Any exception while reading the parts, such as a missing sub-object,
    ''' returns an empty string instead.
    ''' </summary>
    Public Function GetItemKey(ByVal item As WebCatalogItem) As String
      Try
        Return "ID_" & item.TecDocItem.ArticleID & "_" & item.CatalogItem.IDSkupina & "_" & item.CrossItem.IDOem
      Catch ex As Exception
        Return ""
      End Try
    End Function

    ''' <summary>
    ''' Adds nothing and returns String.Empty when an item already in the current view has the same
    ''' IDSkupina and both CatalogItems are valid. Items without a valid catalog part are never
    ''' rejected this way. Only iList is searched, so an item that a filter hides does not block a
    ''' new one with the same group.
    ''' </summary>
    Public Function Add(ByVal Item As WebCatalogItem) As String
      Dim key As String = String.Empty
      For Each itm In iList.Values
        If itm.CatalogItem.Valid And Item.CatalogItem.Valid Then
          If itm.CatalogItem.IDSkupina = Item.CatalogItem.IDSkupina Then
            Return key
          End If
        End If
      Next
      ' The returned key is the same whether the entry is new or already present. An existing
      ' entry is kept, not replaced: two items with ArticleID 10, IDSkupina -1 and IDOem 3 leave
      ' only the first under "ID_10_-1_3".
      key = "ID_" & Item.TecDocItem.ArticleID & "_" & Item.CatalogItem.IDSkupina & "_" & Item.CrossItem.IDOem
      If Not iList.ContainsKey(key) Then iList.Add(key, Item)
      If Not iListUnfiltered.ContainsKey(key) Then iListUnfiltered.Add(key, Item)
      Return key
    End Function

    Public Sub AddWithDuplicity(ByVal Item As WebCatalogItem)
      For Each itm In iList.Values
        If itm.CatalogItem.Valid And Item.CatalogItem.Valid Then
          If itm.CatalogItem.IDSkupina = Item.CatalogItem.IDSkupina Then
          End If
        End If
      Next
      ' The ImportGUID is appended to the usual key, so items that share article, group and OEM
      ' IDs can sit side by side, for example "ID_123_45_-1_" followed by the GUID text.
      ' Dictionary.Add throws ArgumentException if the full key is already present, and nothing
      ' here catches it.
      iList.Add("ID_" & Item.TecDocItem.ArticleID & "_" & Item.CatalogItem.IDSkupina & "_" & Item.CrossItem.IDOem & "_" & Item.CatalogItem.ImportGUID, Item)
      iListUnfiltered.Add("ID_" & Item.TecDocItem.ArticleID & "_" & Item.CatalogItem.IDSkupina & "_" & Item.CrossItem.IDOem & "_" & Item.CatalogItem.ImportGUID, Item)
    End Sub

    ''' <summary>
    ''' Like Add, this returns without adding when a current-view item with a valid CatalogItem has
    ''' the same IDSkupina. Here the key's last part comes from the TecDocItem rather than
    ''' CrossItem.IDOem, and no key is returned.
    ''' </summary>
    Public Sub AddOem(ByVal Item As WebCatalogItem)
      For Each itm In iList.Values
        If itm.CatalogItem.Valid And Item.CatalogItem.Valid Then
          If itm.CatalogItem.IDSkupina = Item.CatalogItem.IDSkupina Then Exit Sub
        End If
      Next
      ' When TecDocItem.IDOem is -1, the Oem value fills the last part of the key; otherwise the
      ' IDOem number does, so ArticleID 7, IDSkupina 12 and IDOem 88 give "ID_7_12_88". Each
      ' dictionary is checked on its own, so an entry already in one is still added to the other.
      If Item.TecDocItem.IDOem = -1 Then
        If Not iList.ContainsKey("ID_" & Item.TecDocItem.ArticleID & "_" & Item.CatalogItem.IDSkupina & "_" & Item.TecDocItem.Oem) Then
          iList.Add("ID_" & Item.TecDocItem.ArticleID & "_" & Item.CatalogItem.IDSkupina & "_" & Item.TecDocItem.Oem, Item)
        End If

        If Not iListUnfiltered.ContainsKey("ID_" & Item.TecDocItem.ArticleID & "_" & Item.CatalogItem.IDSkupina & "_" & Item.TecDocItem.Oem) Then
          iListUnfiltered.Add("ID_" & Item.TecDocItem.ArticleID & "_" & Item.CatalogItem.IDSkupina & "_" & Item.TecDocItem.Oem, Item)
        End If
      Else
        If Not iList.ContainsKey("ID_" & Item.TecDocItem.ArticleID & "_" & Item.CatalogItem.IDSkupina & "_" & Item.TecDocItem.IDOem) Then
          iList.Add("ID_" & Item.TecDocItem.ArticleID & "_" & Item.CatalogItem.IDSkupina & "_" & Item.TecDocItem.IDOem, Item)
        End If

        If Not iListUnfiltered.ContainsKey("ID_" & Item.TecDocItem.ArticleID & "_" & Item.CatalogItem.IDSkupina & "_" & Item.TecDocItem.IDOem) Then
          iListUnfiltered.Add("ID_" & Item.TecDocItem.ArticleID & "_" & Item.CatalogItem.IDSkupina & "_" & Item.TecDocItem.IDOem, Item)
        End If
      End If
    End Sub

    ''' <summary>
    ''' Keys by CatalogItemDetail.IDProdukt, IDSkupina and CrossItem.IDOem, with no IDSkupina check.
    ''' Each dictionary is handled separately: when the entry is new there and IDProdukt or
    ''' IDSkupina is not -1, the placeholder "ID_-1_-1_" plus the same IDOem is removed from that
    ''' dictionary.
    ''' </summary>
    Public Sub AddElectro(ByVal Item As WebCatalogItem)
      If Not iList.ContainsKey("ID_" & Item.CatalogItemDetail.IDProdukt & "_" & Item.CatalogItem.IDSkupina & "_" & Item.CrossItem.IDOem) Then
        iList.Add("ID_" & Item.CatalogItemDetail.IDProdukt & "_" & Item.CatalogItem.IDSkupina & "_" & Item.CrossItem.IDOem, Item)
        ' With "ID_-1_-1_7" present, adding IDProdukt 10, IDSkupina -1 and IDOem 7 stores
        ' "ID_10_-1_7" and removes the placeholder. Adding a -1/-1 item removes nothing. Order
        ' matters: a placeholder added after a real item for the same OEM is stored and stays.
        If ((Item.CatalogItemDetail.IDProdukt <> -1) Or (Item.CatalogItem.IDSkupina <> -1)) And (iList.ContainsKey("ID_-1_-1_" & Item.CrossItem.IDOem)) Then
          Try
            iList.Remove("ID_-1_-1_" & Item.CrossItem.IDOem)
          Catch ex As Exception
            Dim i As Integer = 1
          End Try
        End If
      End If
      If Not iListUnfiltered.ContainsKey("ID_" & Item.CatalogItemDetail.IDProdukt & "_" & Item.CatalogItem.IDSkupina & "_" & Item.CrossItem.IDOem) Then
        iListUnfiltered.Add("ID_" & Item.CatalogItemDetail.IDProdukt & "_" & Item.CatalogItem.IDSkupina & "_" & Item.CrossItem.IDOem, Item)
        If ((Item.CatalogItemDetail.IDProdukt <> -1) Or (Item.CatalogItem.IDSkupina <> -1)) And (iListUnfiltered.ContainsKey("ID_-1_-1_" & Item.CrossItem.IDOem)) Then
          Try
            iListUnfiltered.Remove("ID_-1_-1_" & Item.CrossItem.IDOem)
          Catch ex As Exception
            Dim i As Integer = 1
          End Try
        End If
      End If
    End Sub

    ''' <summary>
    ''' Hands out the working dictionary itself, so a caller's changes go straight into the view.
    ''' The setter replaces only iList, and iListUnfiltered keeps its old content, so the next
    ''' FilterReset or filter brings the old items back.
    ''' </summary>
    Public Property Items() As Dictionary(Of String, WebCatalogItem)
      Get
        Return iList
      End Get
      Set(ByVal value As Dictionary(Of String, WebCatalogItem))
        iList = value
      End Set
    End Property

    ''' <summary>
    ''' Index is 1-based and counts along iList's enumeration, so after a sort Item(1) is the first
    ''' sorted item. An index of 0, a negative index or one above Count returns Nothing, and each
    ''' call walks from the start.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal Index As Integer) As WebCatalogItem
      Get
        Dim i As Integer = 1
        For Each itm In iList.Values
          If i = Index Then Return itm
          i += 1
        Next
        Return Nothing
      End Get
    End Property

    ''' <summary>
    ''' Matches entries whose OEM part is -1, as Add produces when CrossItem.IDOem is -1; arguments
    ''' 123 and 45 look up "ID_123_45_-1". Once a filter or sort has rekeyed iList by item ID, this
    ''' finds an item only when its ID has the same form.
    ''' </summary>
    Public ReadOnly Property ItemByID_TecDocMode(ByVal TecDocArticleID As Integer, ByVal IDSkupina As Integer) As WebCatalogItem
      Get
        If iList.ContainsKey("ID_" & TecDocArticleID & "_" & IDSkupina & "_-1") Then
          Return iList("ID_" & TecDocArticleID & "_" & IDSkupina & "_-1")
        Else
          Return Nothing
        End If
      End Get
    End Property

    ''' <summary>
    ''' Matches entries whose ArticleID part is -1: arguments 88 and 45 look up "ID_-1_45_88". As
    ''' with the TecDoc lookup, this depends on how iList is keyed at the time of the call.
    ''' </summary>
    Public ReadOnly Property ItemByID_CrossMode(ByVal IDOem As Integer, ByVal IDSkupina As Integer) As WebCatalogItem
      Get
        If iList.ContainsKey("ID_-1_" & IDSkupina & "_" & IDOem) Then
          Return iList("ID_-1_" & IDSkupina & "_" & IDOem)
        Else
          Return Nothing
        End If
      End Get
    End Property

    ''' <summary>
    ''' Exact key lookup on the current view that returns Nothing for an unknown ID. Sort uses it to
    ''' turn the sorted IDs back into items while iList still holds the dictionary from before the
    ''' sort.
    ''' </summary>
    Public ReadOnly Property ItemByID(ByVal ID As String) As WebCatalogItem
      Get
        If iList.ContainsKey(ID) Then
          Return iList(ID)
        Else
          Return Nothing
        End If
      End Get
    End Property

    ''' <summary>
    ''' Linear scan that returns the first current-view item with that IDElectro, or Nothing. The
    ''' electro sorts use it to map sorted values back to items, so two items sharing an IDElectro
    ''' both resolve to the first one.
    ''' </summary>
    Public ReadOnly Property ItemByIDElectro(ByVal IDelectro As String) As WebCatalogItem
      Get
        For Each itm In iList.Values
          If itm.IDElectro = IDelectro Then Return itm
        Next
        Return Nothing
      End Get
    End Property

    ''' <summary>
    ''' Removes and then re-adds the key in both dictionaries, so a key missing from either one is
    ''' simply inserted there. A Nothing key makes the first Remove throw before anything changes;
    ''' the exception is caught and the method returns quietly.
    ''' </summary>
    Public Sub ReplaceItem(ByVal key As String, ByVal item As WebCatalogItem)
      Try
        iList.Remove(key)
        iList.Add(key, item)

        iListUnfiltered.Remove(key)
        iListUnfiltered.Add(key, item)
      Catch ex As Exception

      End Try
    End Sub

#End Region

#Region "Paging Properties/Methods"
    ''' <summary>
    ''' Once the list holds items, PageCount needs a positive page size, because Mod by zero throws
    ''' DivideByZeroException. The page index is 1-based.
    ''' </summary>
    Private iPageSize As Integer = 20
    Private iPageIndex As Integer = 1

    ''' <summary>
    ''' No validation is done; a new size changes PageCount and Page at once but leaves PageIndex
    ''' where it was.
    ''' </summary>
    Public Property PageSize() As Integer
      Get
        Return iPageSize
      End Get
      Set(ByVal Value As Integer)
        iPageSize = Value
      End Set
    End Property

    ''' <summary>
    ''' Each FilterApply sets this back to 1, and Page(Index) overwrites it with the requested
    ''' index.
    ''' </summary>
    Public Property PageIndex() As Integer
      Get
        PageIndex = iPageIndex
      End Get
      Set(ByVal Value As Integer)
        iPageIndex = Value
      End Set
    End Property

    ''' <summary>
    ''' Rounds up: 45 items at page size 20 give 45 \ 20 = 2, plus 1 for the remainder of 5, so 3
    ''' pages, while exactly 40 items give 2. An empty list, or any list no longer than one page,
    ''' gives 1, never 0.
    ''' </summary>
    Public ReadOnly Property PageCount() As Integer
      Get
        If iList.Count <= iPageSize Then
          PageCount = 1
        Else
          If iList.Count Mod iPageSize = 0 Then
            PageCount = iList.Count \ iPageSize
          Else
            PageCount = (iList.Count \ iPageSize) + 1
          End If

        End If
      End Get
    End Property

    ''' <summary>
    ''' Returns a new WebCatalogResult for the stored PageIndex; reading it stores the same index
    ''' again.
    ''' </summary>
    Public ReadOnly Property Page() As WebCatalogResult
      Get
        Return Page(iPageIndex)
      End Get
    End Property

    ''' <summary>
    ''' This also stores Index as the current PageIndex. It takes items (Index-1)*PageSize+1 through
    ''' Index*PageSize; PageSize 20 and Index 3 give items 41 to 60. Each item keeps its key, so
    ''' items added with duplicity or sharing an IDSkupina all stay. The new result has the default
    ''' PageSize of 20.
    ''' </summary>
    Public ReadOnly Property Page(ByVal Index As Integer) As WebCatalogResult
      Get
        ' An Index of 0 or less, or one past PageCount, matches no position and gives an empty
        ' result without an error.
        iPageIndex = Index
        ' The page result's iListUnfiltered holds only that page's items, so FilterReset on the
        ' page restores that page alone, not the whole result.
        Dim tmp = New WebCatalogResult
        For i = 1 To iList.Count
          If i >= (Index * iPageSize) - iPageSize + 1 And i <= (Index * iPageSize) Then
            Dim key As String = iList.Keys.ElementAt(i - 1)
            tmp.iList.Add(key, iList(key))
            tmp.iListUnfiltered.Add(key, iList(key))
          End If
        Next
        Return tmp
      End Get
    End Property

#End Region

#Region "Filtering Properties/Methods"
    ''' <summary>
    ''' Compares counts only. It reports True whenever the view is shorter than the master list,
    ''' including after FilterAllstar, SortElectroDiscount or a Vychozi sort drops items, and False
    ''' when a filter removed nothing.
    ''' </summary>
    Public ReadOnly Property FiltersEnabled() As Boolean
      Get
        Return IIf(iListUnfiltered.Count <> iList.Count, True, False)
      End Get
    End Property

    ''' <summary>
    ''' Collects the distinct non-empty names in the current view for the given source priority;
    ''' SortedSet keeps them in the order of its string comparer, ready to fill a filter list.
    ''' </summary>
    Public Function FilterList_Names(ByVal InfoSrcPriority As Enums.PriorizedInformationSources) As SortedSet(Of String)
      Dim tmp As New SortedSet(Of String)
      For Each itm In iList.Values
        If Not tmp.Contains(itm.Name(InfoSrcPriority)) And itm.Name(InfoSrcPriority).Length > 0 Then tmp.Add(itm.Name(InfoSrcPriority))
      Next
      Return tmp
    End Function

    ''' <summary>
    ''' Brands are collected as they are, so brands that differ only in case become separate
    ''' entries, whereas the list-based FilterApply compares brands after ToUpper.
    ''' </summary>
    Public Function FilterList_Brands(ByVal InfoSrcPriority As Enums.PriorizedInformationSources) As SortedSet(Of String)
      Dim tmp As New SortedSet(Of String)
      For Each itm In iList.Values
        If Not tmp.Contains(itm.Brand(InfoSrcPriority)) And itm.Brand(InfoSrcPriority).Length > 0 Then tmp.Add(itm.Brand(InfoSrcPriority))
      Next
      Return tmp
    End Function

    ''' <summary>
    ''' Same collection for TechnicalInformations.AdditionalInfo, which does not depend on a source
    ''' priority.
    ''' </summary>
    Public Function FilterList_AdditionalInfo() As SortedSet(Of String)
      Dim tmp As New SortedSet(Of String)
      For Each itm In iList.Values
        If Not tmp.Contains(itm.TechnicalInformations.AdditionalInfo) And itm.TechnicalInformations.AdditionalInfo.Length > 0 Then tmp.Add(itm.TechnicalInformations.AdditionalInfo)
      Next
      Return tmp
    End Function

    ''' <summary>
    ''' Wrapper that uses StockViewSetting(True) and user stock -1.
    ''' </summary>
    Public Sub FilterApply(ByVal tdResult As TecDocResult, ByVal cf As WEB2Configuration, ByVal favoredAsPrioritized As Boolean, ByVal selectedBrands As List(Of Integer))
      FilterApply(tdResult, cf, New StockViewSetting(True), -1, favoredAsPrioritized, selectedBrands)
    End Sub

    ''' <summary>
    ''' Keeps only items with a valid TecDocItem whose ArticleNo equals the ArticleNo of some entry
    ''' in tdResult. Every other item drops out, including any item without valid TecDoc data.
    ''' </summary>
    Public Sub FilterApply(ByVal tdResult As TecDocResult, ByVal cf As WEB2Configuration, ByVal stocks As StockViewSetting, ByVal userStockID As Integer, ByVal favoredAsPrioritized As Boolean, ByVal selectedBrands As List(Of Integer))
      PageIndex = 1

      FilterReset(cf, stocks, userStockID)

      ' FilterReset has set every flag to True, so the flags are cleared here and only a match
      ' turns one back on.
      For Each itm In iList.Values
        itm.FilteredIn = False
      Next

      For Each itm In iList.Values
        If Not itm.TecDocItem.Valid Then
        Else
          ' Each item is compared with every tdResult entry, and a match does not end the inner
          ' loop.
          For Each tdItm In tdResult.Items.Values
            If itm.TecDocItem.ArticleNo = tdItm.ArticleNo Then
              itm.FilteredIn = True
            Else
            End If
          Next
        End If
      Next

      ' The kept items are keyed by itm.ID, which has to be unique among them because
      ' Dictionary.Add throws on a repeated key.
      Dim newlist As New Dictionary(Of String, WebCatalogItem)
      For Each itm In iList.Values
        If itm.FilteredIn Then newlist.Add(itm.ID, itm)
      Next
      iList = newlist

      ' Re-sorts with the last order and mode given to Sort or SetSortModeCombo; this chain of
      ' overloads passes moc False and hub -1.
      Sort(iSortOrder, iSortMode, cf, stocks, userStockID, favoredAsPrioritized, selectedBrands)
    End Sub

    ''' <summary>
    ''' Wrapper that uses StockViewSetting(True) and user stock -1.
    ''' </summary>
    Public Sub FilterApply(ByVal FilterBrands As List(Of String), ByVal FilterNames As List(Of String), ByVal FilterInSystemOnly As Boolean, ByVal FilterOnStockOnly As Boolean, ByVal cf As WEB2Configuration, ByVal favoredAsPrioritized As Boolean, ByVal selectedBrands As List(Of Integer))
      FilterApply(FilterBrands, FilterNames, FilterInSystemOnly, FilterOnStockOnly, cf, New StockViewSetting(True), -1, favoredAsPrioritized, selectedBrands)
    End Sub

    ''' <summary>
    ''' Each item starts in, and each active criterion can only remove it. Names and brands are Like
    ''' patterns, so "*", "?", "#" and bracket lists act as wildcards, and an item passes when any
    ''' pattern matches. An empty list switches that criterion off. Brands are compared after
    ''' ToUpper on both sides, so "bosch*" keeps "Bosch Ltd".
    ''' </summary>
    Public Sub FilterApply(ByVal FilterBrands As List(Of String), ByVal FilterNames As List(Of String), ByVal FilterInSystemOnly As Boolean, ByVal FilterOnStockOnly As Boolean, ByVal cf As WEB2Configuration, ByVal stocks As StockViewSetting, ByVal userStockID As Integer, ByVal favoredAsPrioritized As Boolean, ByVal selectedBrands As List(Of Integer))
      PageIndex = 1
      FilterReset(cf, stocks, userStockID)

      For Each itm In iList.Values
        itm.FilteredIn = True
      Next
      For Each itm In iList.Values
        If FilterNames.Count > 0 Then
          Dim nameIn = False
          For Each flt In FilterNames
            If itm.Name(cf.InformationSourcePriorityNames) Like flt Then
              nameIn = True
              Exit For
            End If
          Next
          itm.FilteredIn = itm.FilteredIn And nameIn
        End If
        If FilterBrands.Count > 0 Then
          Dim brandIn = False
          For Each flt In FilterBrands
            If itm.Brand(cf.InformationSourcePriorityBrands).ToUpper Like flt.ToUpper Then
              brandIn = True
              Exit For
            End If
          Next
          itm.FilteredIn = itm.FilteredIn And brandIn
        End If
        ' FilterInSystemOnly drops items without a valid CatalogItem; FilterOnStockOnly also
        ' requires the StavySkladu(True) answer to be true.
        If FilterInSystemOnly Then
          If Not itm.CatalogItem.Valid Then itm.FilteredIn = False
        End If
        If FilterOnStockOnly Then itm.FilteredIn = itm.FilteredIn And itm.CatalogItem.StavySkladu(True)
      Next

      Dim newlist As New Dictionary(Of String, WebCatalogItem)
      For Each itm In iList.Values
        If itm.FilteredIn Then newlist.Add(itm.ID, itm)
      Next
      iList = newlist

      Sort(iSortOrder, iSortMode, cf, stocks, userStockID, favoredAsPrioritized, selectedBrands)
    End Sub

    ''' <summary>
    ''' Each enabled flag adds one Like test to FilteredIn. Unlike the list-based overload, the
    ''' brand pattern is matched without ToUpper, so its case handling follows Option Compare, as
    ''' the name test does.
    ''' </summary>
    Public Sub FilterApply(ByVal FilterName As Boolean, ByVal Name As String, ByVal FilterBrand As Boolean, ByVal Brand As String, ByVal FilterAdditionalInfo As Boolean, ByVal AdditionalInfo As String, ByVal FilterOnStockOnly As Boolean, ByVal cf As WEB2Configuration, ByVal stocks As StockViewSetting, ByVal userStockID As Integer, ByVal favoredAsPrioritized As Boolean, ByVal selectedBrands As List(Of Integer))
      PageIndex = 1

      FilterReset(cf, stocks, userStockID)

      Dim newlist As Dictionary(Of String, WebCatalogItem)

      For Each itm In iList.Values
        itm.FilteredIn = True
      Next
      For Each itm In iList.Values
        If FilterName Then itm.FilteredIn = itm.FilteredIn And itm.Name(cf.InformationSourcePriorityNames) Like Name
        If FilterBrand Then itm.FilteredIn = itm.FilteredIn And itm.Brand(cf.InformationSourcePriorityBrands) Like Brand
        If FilterAdditionalInfo Then itm.FilteredIn = itm.FilteredIn And itm.TechnicalInformations.AdditionalInfo Like AdditionalInfo
        If FilterOnStockOnly Then itm.FilteredIn = itm.FilteredIn And itm.CatalogItem.StavySkladu(True)
      Next

      newlist = New Dictionary(Of String, WebCatalogItem)
      For Each itm In iList.Values
        If itm.FilteredIn Then newlist.Add(itm.ID, itm)
      Next
      iList = newlist
      Sort(iSortOrder, iSortMode, cf, stocks, userStockID, favoredAsPrioritized, selectedBrands)
    End Sub

    ''' <summary>
    ''' Filters by brand alone: actionOnly, onStockOnly and favoredAsPrioritized are False, code and
    ''' preferredMark are empty, and hub is -1.
    ''' </summary>
    Public Sub FilterApply(ByVal BrandFilter As SortedSet(Of String), ByVal cf As WEB2Configuration, ByVal stocks As StockViewSetting, ByVal userStockID As Integer, ByVal selectedBrands As List(Of Integer))
      ' toto je podprogram, ktery se nestare o razeni
      ' a bohužel to bude musí být opraveno !!!
      FilterApply(BrandFilter, cf, stocks, userStockID, False, False, String.Empty, String.Empty, False, selectedBrands, -1)
    End Sub

    ''' <summary>
    ''' Mode used by the re-sort at the end of every FilterApply; Sort and SetSortModeCombo change
    ''' it.
    ''' </summary>
    Private iSortMode As WebCatalogItemSortMode = WebCatalogItemSortMode.VazbaSystemu_StavSkladu_KodTecDoc

    ''' <summary>
    ''' Stores the mode without sorting, so it takes effect on the next FilterApply.
    ''' </summary>
    Public Sub SetSortModeCombo(ByVal sortMode As WebCatalogItemSortMode)
      iSortMode = sortMode
    End Sub

    ''' <summary>
    ''' Starts from the full list through FilterReset, which leaves every FilteredIn True, then
    ''' applies the requested checks. An empty BrandFilter means no brand check. Otherwise the
    ''' item's brand, taken from the configured brand source, has to be in the set as the set's own
    ''' comparer judges it.
    ''' </summary>
    Public Sub FilterApply(ByVal BrandFilter As SortedSet(Of String), ByVal cf As WEB2Configuration, ByVal stocks As StockViewSetting, ByVal userStockID As Integer, ByVal actionOnly As Boolean, ByVal onStockOnly As Boolean, ByVal code As String, ByVal preferredMark As String, ByVal favoredAsPrioritized As Boolean, ByVal selectedBrands As List(Of Integer), ByVal hub As Integer)
      PageIndex = 1
      Dim st As Date = Date.Now
      ' microtime
      FilterReset(cf, stocks, userStockID)
      Dim tt As TimeSpan = Date.Now - st
      st = Date.Now
      ' toto je podprogram, ktery se nestare o razeni
      ' a bohužel to bude muset být opraveno !!!
      Dim f As Boolean = False
      If BrandFilter.Count = 0 Then
        f = True
      End If
      For Each itm In iList.Values
        If f Then
          itm.FilteredIn = itm.FilteredIn
        Else
          itm.FilteredIn = itm.FilteredIn And BrandFilter.Contains(itm.Brand(cf.InformationSourcePriorityBrands))
        End If
        ' If reading the action-price flag throws, the exception is caught and FilteredIn keeps
        ' its value, so such an item stays in.
        If actionOnly Then
          Try
            itm.FilteredIn = itm.FilteredIn And itm.CatalogItemDetail.Cena.CenaAkcniNastavena
          Catch ex As Exception

          End Try

        End If
        ' This stock check passes the stocks setting, unlike the list-based overloads, which call
        ' StavySkladu(True).
        If onStockOnly Then
          itm.FilteredIn = itm.FilteredIn And itm.CatalogItem.StavySkladu(stocks, True)
        End If

      Next
      tt = Date.Now - st
      st = Date.Now

      Dim newlist As New Dictionary(Of String, WebCatalogItem)
      For Each itm In iList.Values
        If itm.FilteredIn Then newlist.Add(itm.ID, itm)
      Next
      iList = newlist
      tt = Date.Now - st
      st = Date.Now

      ' searchMode is fixed at StartsWith and moc at False, and the caller's code goes through to
      ' Sort, where an exact KodSkupiny or ArticleNo match ranks first.
      Sort(Enums.SearchModeTextPosition.StartsWith, iSortOrder, iSortMode, cf, False, stocks, userStockID, code, preferredMark, favoredAsPrioritized, selectedBrands, hub)
      tt = Date.Now - st
      Dim i As Integer = 12
    End Sub

    ''' <summary>
    ''' Same as the hub overload plus a GetNew check when isNew is set.
    ''' </summary>
    Public Sub FilterApply(ByVal BrandFilter As SortedSet(Of String), ByVal cf As WEB2Configuration, ByVal stocks As StockViewSetting, ByVal userStockID As Integer, ByVal actionOnly As Boolean, ByVal onStockOnly As Boolean, ByVal isNew As Boolean, ByVal code As String, ByVal PreferredMark As String, ByVal favoredAsPrioritized As Boolean, ByVal selectedBrands As List(Of Integer))
      PageIndex = 1
      Dim st As Date = Date.Now
      ' microtime
      FilterReset(cf, stocks, userStockID)
      Dim tt As TimeSpan = Date.Now - st
      st = Date.Now
      ' toto je podprogram, ktery se nestare o razeni
      ' a bohužel to bude muset být opraveno !!!
      Dim f As Boolean = False
      If BrandFilter.Count = 0 Then
        f = True
      End If
      For Each itm In iList.Values
        If f Then
          itm.FilteredIn = itm.FilteredIn
        Else
          itm.FilteredIn = itm.FilteredIn And BrandFilter.Contains(itm.Brand(cf.InformationSourcePriorityBrands))
        End If
        If actionOnly Then
          Try
            itm.FilteredIn = itm.FilteredIn And itm.CatalogItemDetail.Cena.CenaAkcniNastavena
          Catch ex As Exception

          End Try

        End If
        If onStockOnly Then
          itm.FilteredIn = itm.FilteredIn And itm.CatalogItem.StavySkladu(stocks, True)
        End If

        If isNew Then
          itm.FilteredIn = itm.FilteredIn And itm.GetNew()
        End If
      Next
      tt = Date.Now - st
      st = Date.Now

      Dim newlist As New Dictionary(Of String, WebCatalogItem)
      For Each itm In iList.Values
        If itm.FilteredIn Then newlist.Add(itm.ID, itm)
      Next
      iList = newlist
      tt = Date.Now - st
      st = Date.Now

      ' Hub is -1 here, so the IxlezaLiteAPPL hub flag is "1" unless Sklady has the key -1.
      Sort(Enums.SearchModeTextPosition.StartsWith, iSortOrder, iSortMode, cf, False, stocks, userStockID, code, PreferredMark, favoredAsPrioritized, selectedBrands, -1)
      tt = Date.Now - st
      Dim i As Integer = 12
    End Sub

    ''' <summary>
    ''' Rebuilds the view from the full list and drops only items whose TecDocItem asks to be hidden
    ''' when out of stock and that have neither stock nor partlist groups. Stock counts when
    ''' StavySkladu(True) is true or TecDocItem.StockState is above 0. The survivors keep their
    ''' FilterReset order, no sort follows, and FilteredIn stays True on every item.
    ''' </summary>
    Public Sub FilterAllstar(ByVal cf As WEB2Configuration, ByVal stocks As StockViewSetting, ByVal userStockID As Integer)
      PageIndex = 1
      'reset filters
      FilterReset(cf, stocks, userStockID)

      'Vyhleda vsechny polozky
      Dim newColl As New Dictionary(Of String, WebCatalogItem)
      For Each itm In iList.Values
        If Not itm.TecDocItem.HideWhenOutOfStock Then
          newColl.Add(itm.ID, itm)
        Else
          Dim был_на_складе As Boolean = itm.CatalogItem.StavySkladu(True) Or itm.TecDocItem.StockState > 0
          ' The item is kept unless it is both out of stock and without PartlistGroups; for
          ' example, StockState 0 with two partlist groups still keeps it.
          If Not ((Not был_на_складе) And itm.TecDocItem.PartlistGroups.Count = 0) Then newColl.Add(itm.ID, itm)

        End If
      Next

      'set filter
      iList = newColl

    End Sub

    ''' <summary>
    ''' Overload that uses StockViewSetting(True) and user stock -1.
    ''' </summary>
    Public Sub FilterReset(ByVal cf As WEB2Configuration)
      FilterReset(cf, New StockViewSetting(True), -1)
    End Sub


    ''' <summary>
    ''' Clears iList in place and refills it from iListUnfiltered, keyed by each item's ID, setting
    ''' FilteredIn True on every item. Every filter starts here, so filters never stack: each
    ''' FilterApply works from the full list. Two items with the same ID make Dictionary.Add throw.
    ''' </summary>
    Public Sub FilterReset(ByVal cf As WEB2Configuration, ByVal stocks As StockViewSetting, ByVal userStockID As Integer)
      iList.Clear()
      For Each itm In iListUnfiltered.Values
        itm.FilteredIn = True
        iList.Add(itm.ID, itm)
      Next
    End Sub

#End Region

#Region "Sorting Properties/Methods"
    ''' <summary>
    ''' Callers pass these numeric values. Sort has a Select Case branch for each of the sixteen
    ''' members; any other value adds no key, so the list comes back empty from the sort.
    ''' </summary>
    Public Enum WebCatalogItemSortMode
      Vychozi = 99
      VazbaSystemu_StavSkladu_KodPolozky = 1
      VazbaSystemu_KodPolozky = 2
      VazbaSystemu_StavSkladu_KodTecDoc = 3
      VazbaSystemu_KodTecDoc = 4
      Znacka = 5
      Znacka_KodPolozky = 6
      KodTecDoc = 8
      StavSkladu_KodTecDoc = 31
      StavSkladu_KodPolozky = 33
      CenaVzestupne = 90
      CenaSestupne = 91
      Nazev = 92
      Znacka_Sklad = 93
      VazbaSystemu_StavSkladu_Cena = 94
      VazbaSystemu_StavSkladu = 95
    End Enum

    ''' <summary>
    ''' Stored by Sort and handed back to Sort by each FilterApply.
    ''' </summary>
    Private iSortOrder As WebCatalogItemSortOrder = WebCatalogItemSortOrder.Ascending
    Public Enum WebCatalogItemSortOrder
      _none = -1
      Ascending = 1
      Descending = 2
    End Enum

    ''' <summary>
    ''' Default stock setting, user stock -1, moc False and hub -1; code and preferredMark end up
    ''' empty further down the chain.
    ''' </summary>
    Public Sub Sort(ByVal Order As WebCatalogItemSortOrder, ByVal Mode As WebCatalogItemSortMode, ByVal cf As WEB2Configuration, ByVal favoredAsPrioritized As Boolean, ByVal selectedBrands As List(Of Integer))
      Sort(Order, Mode, cf, False, New StockViewSetting(True), -1, favoredAsPrioritized, selectedBrands, -1)
    End Sub

    ''' <summary>
    ''' Keeps the caller's stock setting and user stock, with moc False and hub -1.
    ''' </summary>
    Public Sub Sort(ByVal Order As WebCatalogItemSortOrder, ByVal Mode As WebCatalogItemSortMode, ByVal cf As WEB2Configuration, ByVal stockSetting As StockViewSetting, ByVal userStockID As Integer, ByVal favoredAsPrioritized As Boolean, ByVal selectedBrands As List(Of Integer))
      Sort(Order, Mode, cf, False, stockSetting, userStockID, favoredAsPrioritized, selectedBrands, -1)
    End Sub

    ''' <summary>
    ''' Adds searchMode StartsWith and an empty code and preferredMark.
    ''' </summary>
    Public Sub Sort(ByVal Order As WebCatalogItemSortOrder, ByVal Mode As WebCatalogItemSortMode, ByVal cf As WEB2Configuration, ByVal moc As Boolean, ByVal stockSetting As StockViewSetting, ByVal userStockID As Integer, ByVal favoredAsPrioritized As Boolean, ByVal selectedBrands As List(Of Integer), ByVal Hub As Integer)
      Sort(Enums.SearchModeTextPosition.StartsWith, Order, Mode, cf, moc, stockSetting, userStockID, String.Empty, String.Empty, favoredAsPrioritized, selectedBrands, Hub)
    End Sub

    ''' <summary>
    ''' Adds an empty preferredMark.
    ''' </summary>
    Public Sub Sort(ByVal searchMode As Enums.SearchModeTextPosition, ByVal Order As WebCatalogItemSortOrder, ByVal Mode As WebCatalogItemSortMode, ByVal cf As WEB2Configuration, ByVal moc As Boolean, ByVal stockSetting As StockViewSetting, ByVal userStockID As Integer, ByVal code As String, ByVal favoredAsPrioritized As Boolean, ByVal selectedBrands As List(Of Integer), ByVal Hub As Integer)
      Sort(searchMode, Order, Mode, cf, moc, stockSetting, userStockID, code, String.Empty, favoredAsPrioritized, selectedBrands, Hub)
    End Sub

    ''' <summary>
    ''' Builds one text key per item from segments of "0"/"1" flags and padded numbers, arranged so
    ''' that plain string order gives the wanted ranking. A SortedList then orders the keys and
    ''' iList is rebuilt in that order. Keys end with itm.ID to keep them unique. A repeated key, or
    ''' any other exception, is caught and leaves iList as it was, because iList is replaced only at
    ''' the very end.
    ''' </summary>
    Public Sub Sort(ByVal searchMode As Enums.SearchModeTextPosition, ByVal Order As WebCatalogItemSortOrder, ByVal Mode As WebCatalogItemSortMode, ByVal cf As WEB2Configuration, ByVal moc As Boolean, ByVal stockSetting As StockViewSetting, ByVal userStockID As Integer, ByVal code As String, ByVal preferredMark As String, ByVal favoredAsPrioritized As Boolean, ByVal selectedBrands As List(Of Integer), ByVal Hub As Integer)
      Try
        iSortOrder = Order
        iSortMode = Mode
        Dim SL As New SortedList(Of String, String)
        For Each itm In iList.Values
          ' Nothing entries get no key and are therefore missing from the sorted list.
          If Not IsNothing(itm) Then
            ' Sorter collects the code-match prefix plus the preferred-brand and selectedBrands
            ' segments for the modes that use it directly. SorterForStoreMain gets only the
            ' code-match prefix and serves the stock-aware branches, which take brand preference
            ' from SorterPhysical instead.
            Dim Sorter As String = "1_" 'default - axaxaxa not 0.... !
            Dim SorterForStoreMain As String = "1_" 'default - axaxaxa not 0.... !

            ' An exact match with the search code, ignoring case and spaces, turns the prefix into
            ' "0_" so the item leads; code "ab 12" matches KodSkupiny "AB12". An empty code
            ' matches nothing.
            If itm.CatalogItem.Valid Then
              'pokud skupina v systemu npotom na indexu 0
              If Not String.IsNullOrEmpty(code) And itm.CatalogItem.KodSkupiny.ToLower.Replace(" ", "") = code.ToLower.Replace(" ", "") Then
                Sorter = "0_"
                SorterForStoreMain = "0_"
              End If
            End If
            ' The same test runs against the TecDoc ArticleNo for items whose source type is
            ' TecDoc.
            If itm.ItemSourceType = WebCatalogItem.WebCatalogItemSourceType.TecDoc Then
              'pokud katalogové èíslo vyhledávané drive sortdescending (5 values)
              If Not String.IsNullOrEmpty(code) And itm.TecDocItem.ArticleNo.ToLower.Replace(" ", "") = code.ToLower.Replace(" ", "") Then
                Sorter = "0_"
                SorterForStoreMain = "0_"
              End If
            End If
            'pokud ma nejaky preferred mark
            preferredMark = cf.PreferredMark
            Dim SorterPhysical As String = String.Empty
            If Not String.IsNullOrEmpty(preferredMark) Then
              ' For brands listed as "A;B;C", the loop appends "1_" for each brand that does not
              ' match, until a match appends "0_". Brand A gives "0_", B gives "1_0_", C gives
              ' "1_1_0_" and an unlisted brand gives "1_1_1_". These sort in that order, so brands
              ' listed earlier come first. An item with both a valid CatalogItem and TecDoc source
              ' gets two such segments.
              Dim PreferencedBrands() = preferredMark.Split(";")
              If itm.CatalogItem.Valid Then
                For Each s As String In PreferencedBrands
                  If itm.CatalogItem.Znacka.ToLower = s.ToLower Then
                    Sorter = Sorter & "0_"
                    SorterPhysical = SorterPhysical & "0_"
                    Exit For
                  Else
                    Sorter = Sorter & "1_"
                    SorterPhysical = SorterPhysical & "1_"
                  End If
                Next
              End If
              If itm.ItemSourceType = WebCatalogItem.WebCatalogItemSourceType.TecDoc Then
                For Each s As String In PreferencedBrands
                  If itm.TecDocItem.BrandName.ToLower = s.ToLower Then
                    Sorter = Sorter & "0_"
                    SorterPhysical = SorterPhysical & "0_"
                    Exit For
                  Else
                    Sorter = Sorter & "1_"
                    SorterPhysical = SorterPhysical & "1_"
                  End If
                Next
              End If
            End If

            ' pokud je navic selectedBrands filtr
            ' tak jeho hodnoty jsou nejnizsi - vychozi
            If favoredAsPrioritized And Not IsNothing(selectedBrands) Then
              For Each itmID As Integer In selectedBrands
                If itmID = itm.TecDocItem.BrandID Then
                  Sorter = Sorter & "0_"
                Else
                  Sorter = Sorter & "1_"
                End If
              Next
            End If

            ' Total of all Sklady values; only the Vychozi mode uses it, to leave items out.
            Dim stock As Integer = 0
            For Each st As Integer In itm.CatalogItem.StavySkladu.Sklady.Values
              stock += st
            Next

            ' start sorting
            ' tady se muze zmenit cokoli, co je v Sort metode
            Dim isSub As String = String.Empty
            ' Alrerex items add their IDOem zero-padded to ten digits, e.g. 42 becomes
            ' "0000000042", so that text order follows numeric order.
            If itm.ItemSourceType = WebCatalogItem.WebCatalogItemSourceType.Alrerex Then
              isSub = "_" & itm.TecDocItem.IDOem.ToString.PadLeft(10, "0")
            End If
            ' addition builds the IxlezaLiteAPPL keys piece by piece, and SortSL does the same job
            ' for VazbaSystemu_StavSkladu_KodTecDoc.
            Dim addition As String = ""

            Dim SortSL As New Text.StringBuilder


            Select Case Mode
              Case WebCatalogItemSortMode.Vychozi
                'pokud skupina v systemu, na indexu je 0
                If Not (itm.CatalogItem.Priority = -1 And stock = 0) Then

                  If cf.ConnectorType = ConnectorTypes.APSi Then
                    ' Key order is the code-match prefix, "0" for a positive IDSkupina, the
                    ' Alrerex part, the APSi stock sort value, the preferred-brand segments, 5
                    ' minus Priority, and then KodSkupiny and ID. For Priority 0 to 5 the
                    ' difference is one digit, so Priority 5 ("0") sorts before Priority 3 ("2").
                    SL.Add(SorterForStoreMain & IIf(itm.CatalogItem.IDSkupina > 0, 0, 1) & isSub & "_" & itm.CatalogItem.StavySkladu.APSIOnStockSortValue(stockSetting, userStockID) & "_" & SorterPhysical & "_" & (5 - itm.CatalogItem.Priority) & "_" & itm.CatalogItem.KodSkupiny & itm.ID, itm.ID)
                  ElseIf cf.ConnectorType = ConnectorTypes.IxlezaLiteAPPL Then
                    addition += SorterForStoreMain

                    addition += If(itm.CatalogItem.IDSkupina > 0, "0", "1")

                    addition += isSub & "_"

                    ' IxlezaLiteAPPL adds three availability flags in turn: supplier stock, the
                    ' Hub warehouse and the main warehouse. A missing Hub key or an empty Sklady
                    ' gives "1".
                    addition += If(itm.CatalogItem.StavySkladu.Sklad_Dodavatel_Dispozice > 0, "0", "1") & "_"
                    If itm.CatalogItem.StavySkladu.Sklady.Count > 0 Then
                      If itm.CatalogItem.StavySkladu.Sklady.ContainsKey(Hub) Then
                        If itm.CatalogItem.StavySkladu.Sklady.Item(Hub) > 0 Then 'dispozice brnena
                          addition += "0"
                        Else
                          addition += "1"
                        End If
                      Else
                        addition += "1"
                      End If
                    Else
                      addition += "1"
                    End If
                    addition += "_"
                    If itm.CatalogItem.StavySkladu.Sklady.Count > 0 Then
                      ' The main-warehouse flag is read only when Sklady has entries; an empty
                      ' Sklady gives "1" whatever Sklad_Hlavni_Dispozice holds.
                      If itm.CatalogItem.StavySkladu.Sklad_Hlavni_Dispozice > 0 Then 'dispozice hlavniho (ostatniho) skladu
                        addition += "0"
                      Else
                        addition += "1"
                      End If
                    Else
                      addition += "1"
                    End If
                    addition += "_"

                    addition += SorterPhysical & "_"
                    addition += (5 - itm.CatalogItem.Priority) & "_"
                    addition += itm.CatalogItem.KodSkupiny & itm.ID
                    SL.Add(addition, itm.ID)
                  ElseIf cf.ConnectorType = ConnectorTypes.IxlezaLiteMiveVex Then
                    ' Here the key starts with a search flag that is "0" when KodSkupiny matches
                    ' the code in the given searchMode. String.Contains, StartsWith and EndsWith
                    ' return True for an empty code, so without a code every item gets "0" except
                    ' under Equals. A Nothing code throws, and the catch leaves iList unsorted.
                    Dim SorterSearch As String = "1"
                    Select Case searchMode
                      Case Enums.SearchModeTextPosition.Contains
                        If itm.CatalogItem.KodSkupiny.Contains(code) Then SorterSearch = "0"
                      Case Enums.SearchModeTextPosition.EndsWith
                        If itm.CatalogItem.KodSkupiny.EndsWith(code) Then SorterSearch = "0"
                      Case Enums.SearchModeTextPosition.Equals
                        If itm.CatalogItem.KodSkupiny = code Then SorterSearch = "0"
                      Case Enums.SearchModeTextPosition.StartsWith
                        If itm.CatalogItem.KodSkupiny.StartsWith(code) Then SorterSearch = "0"
                    End Select
                    SL.Add(SorterSearch & "_" & SorterForStoreMain & IIf(itm.CatalogItem.IDSkupina > 0, 0, 1) & isSub & "_" & itm.CatalogItem.StavySkladu.OnStockSortValue(stockSetting, userStockID) & "_" & SorterPhysical & "_" & (5 - itm.CatalogItem.Priority) & "_" & itm.CatalogItem.KodSkupiny & itm.ID, itm.ID)
                  Else
                    SL.Add(SorterForStoreMain & IIf(itm.CatalogItem.IDSkupina > 0, 0, 1) & isSub & "_" & itm.CatalogItem.StavySkladu.OnStockSortValue(stockSetting, userStockID) & "_" & SorterPhysical & "_" & (5 - itm.CatalogItem.Priority) & "_" & itm.CatalogItem.KodSkupiny & itm.ID, itm.ID)
                  End If
                End If
              Case WebCatalogItemSortMode.VazbaSystemu_StavSkladu
                ' price follows moc: CenaPultova when moc is True, otherwise CenaProdejni. IIf
                ' evaluates both arguments either way.
                Dim price As Double = IIf(moc, itm.CatalogItemDetail.Cena.CenaPultova, itm.CatalogItemDetail.Cena.CenaProdejni)
                If cf.ConnectorType = ConnectorTypes.APSi Then
                  ' A zero price puts "1" before KodSkupiny, so unpriced items follow priced items
                  ' that share the earlier segments.
                  SL.Add(SorterForStoreMain & IIf(itm.CatalogItem.IDSkupina > 0, 0, 1) & isSub & "_" & itm.CatalogItem.StavySkladu.APSIOnStockSortValue(stockSetting, userStockID) & "_" & SorterPhysical & "_" & IIf(price = 0, "1", "0") & itm.CatalogItem.KodSkupiny & itm.ID, itm.ID)
                ElseIf cf.ConnectorType = ConnectorTypes.IxlezaLiteAPPL Then
                  addition += SorterForStoreMain

                  addition += If(itm.CatalogItem.IDSkupina > 0, "0", "1")

                  addition += isSub & "_"

                  addition += If(itm.CatalogItem.StavySkladu.Sklad_Dodavatel_Dispozice > 0, "0", "1") & "_"
                  If itm.CatalogItem.StavySkladu.Sklady.Count > 0 Then
                    If itm.CatalogItem.StavySkladu.Sklady.ContainsKey(Hub) Then
                      If itm.CatalogItem.StavySkladu.Sklady.Item(Hub) > 0 Then 'dispozice brnena
                        addition += "0"
                      Else
                        addition += "1"
                      End If
                    Else
                      addition += "1"
                    End If
                  Else
                    addition += "1"
                  End If
                  addition += "_"
                  If itm.CatalogItem.StavySkladu.Sklady.Count > 0 Then
                    If itm.CatalogItem.StavySkladu.Sklad_Hlavni_Dispozice > 0 Then 'dispozice hlavniho (ostatniho) skladu
                      addition += "0"
                    Else
                      addition += "1"
                    End If
                  Else
                    addition += "1"
                  End If
                  addition += "_"

                  addition += SorterPhysical & "_"
                  addition += If(price = 0, "1", "0") & _
                                    itm.CatalogItem.KodSkupiny & itm.ID

                  SL.Add(addition, itm.ID)
                Else
                  SL.Add(SorterForStoreMain & IIf(itm.CatalogItem.IDSkupina > 0, 0, 1) & isSub & "_" & itm.CatalogItem.StavySkladu.OnStockSortValue(stockSetting, userStockID) & "_" & SorterPhysical & "_" & IIf(price = 0, "1", "0") & itm.CatalogItem.KodSkupiny & itm.ID, itm.ID)
                End If

              Case WebCatalogItemSortMode.VazbaSystemu_StavSkladu_Cena
                Dim price As Double = IIf(moc, itm.CatalogItemDetail.Cena.CenaPultova, itm.CatalogItemDetail.Cena.CenaProdejni)
                If cf.ConnectorType = ConnectorTypes.IxlezaLiteAPPL Then
                  addition += SorterForStoreMain

                  addition += If(itm.CatalogItem.IDSkupina > 0, "0", "1")

                  addition += isSub & "_"

                  addition += If(itm.CatalogItem.StavySkladu.Sklad_Dodavatel_Dispozice > 0, "0", "1") & "_"
                  If itm.CatalogItem.StavySkladu.Sklady.Count > 0 Then
                    If itm.CatalogItem.StavySkladu.Sklady.ContainsKey(Hub) Then
                      If itm.CatalogItem.StavySkladu.Sklady.Item(Hub) > 0 Then 'dispozice brnena
                        addition += "0"
                      Else
                        addition += "1"
                      End If
                    Else
                      addition += "1"
                    End If
                  Else
                    addition += "1"
                  End If
                  addition += "_"
                  If itm.CatalogItem.StavySkladu.Sklady.Count > 0 Then
                    If itm.CatalogItem.StavySkladu.Sklad_Hlavni_Dispozice > 0 Then 'dispozice hlavniho (ostatniho) skladu
                      addition += "0"
                    Else
                      addition += "1"
                    End If
                  Else
                    addition += "1"
                  End If
                  addition += "_"

                  addition += SorterPhysical & "_"
                  ' The price becomes fixed-width text: 12.5 turns into "12.50" padded with zeros
                  ' to 20 characters, so for non-negative prices text order matches numeric order,
                  ' cheapest first. The decimal separator follows the current culture.
                  addition += price.ToString("#0.00").PadLeft(20, "0") & "_" & itm.ID
                  SL.Add(addition, itm.ID)
                Else
                  SL.Add(SorterForStoreMain & IIf(itm.CatalogItem.IDSkupina > 0, 0, 1) & isSub & "_" & itm.CatalogItem.StavySkladu.OnStockSortValue(stockSetting, userStockID) & "_" & SorterPhysical & "_" & price.ToString("#0.00").PadLeft(20, "0") & "_" & itm.ID, itm.ID)
                End If
              ' Same stock-aware ranking as the modes above, ending with KodSkupiny, three
              ' underscores and the ID.
              Case WebCatalogItemSortMode.VazbaSystemu_StavSkladu_KodPolozky
                If cf.ConnectorType = ConnectorTypes.IxlezaLiteAPPL Then
                  addition += SorterForStoreMain

                  addition += If(itm.CatalogItem.IDSkupina > 0, "0", "1")

                  addition += isSub & "_"

                  addition += If(itm.CatalogItem.StavySkladu.Sklad_Dodavatel_Dispozice > 0, "0", "1") & "_"
                  If itm.CatalogItem.StavySkladu.Sklady.Count > 0 Then
                    If itm.CatalogItem.StavySkladu.Sklady.ContainsKey(Hub) Then
                      If itm.CatalogItem.StavySkladu.Sklady.Item(Hub) > 0 Then 'dispozice brnena
                        addition += "0"
                      Else
                        addition += "1"
                      End If
                    Else
                      addition += "1"
                    End If
                  Else
                    addition += "1"
                  End If
                  addition += "_"
                  If itm.CatalogItem.StavySkladu.Sklady.Count > 0 Then
                    If itm.CatalogItem.StavySkladu.Sklad_Hlavni_Dispozice > 0 Then 'dispozice hlavniho (ostatniho) skladu
                      addition += "0"
                    Else
                      addition += "1"
                    End If
                  Else
                    addition += "1"
                  End If
                  addition += "_"

                  addition += SorterPhysical & "_"
                  addition += itm.CatalogItem.KodSkupiny & "_" & "_" & "_" & itm.ID
                  SL.Add(addition, itm.ID)
                Else
                  SL.Add(SorterForStoreMain & IIf(itm.CatalogItem.IDSkupina > 0, 0, 1) & isSub & "_" & itm.CatalogItem.StavySkladu.OnStockSortValue(stockSetting, userStockID) & "_" & SorterPhysical & "_" & itm.CatalogItem.KodSkupiny & "_" & "_" & "_" & itm.ID, itm.ID)
                End If
              ' Builds exactly the same key as VazbaSystemu_StavSkladu_KodPolozky, so the two
              ' modes give the same order.
              Case WebCatalogItemSortMode.StavSkladu_KodPolozky
                If cf.ConnectorType = ConnectorTypes.IxlezaLiteAPPL Then
                  addition += SorterForStoreMain

                  addition += If(itm.CatalogItem.IDSkupina > 0, "0", "1")

                  addition += isSub & "_"

                  addition += If(itm.CatalogItem.StavySkladu.Sklad_Dodavatel_Dispozice > 0, "0", "1") & "_"
                  If itm.CatalogItem.StavySkladu.Sklady.Count > 0 Then
                    If itm.CatalogItem.StavySkladu.Sklady.ContainsKey(Hub) Then
                      If itm.CatalogItem.StavySkladu.Sklady.Item(Hub) > 0 Then 'dispozice brnena
                        addition += "0"
                      Else
                        addition += "1"
                      End If
                    Else
                      addition += "1"
                    End If
                  Else
                    addition += "1"
                  End If
                  addition += "_"
                  If itm.CatalogItem.StavySkladu.Sklady.Count > 0 Then
                    If itm.CatalogItem.StavySkladu.Sklad_Hlavni_Dispozice > 0 Then 'dispozice hlavniho (ostatniho) skladu
                      addition += "0"
                    Else
                      addition += "1"
                    End If
                  Else
                    addition += "1"
                  End If
                  addition += "_"

                  addition += SorterPhysical & "_"
                  addition += itm.CatalogItem.KodSkupiny & "_" & "_" & "_" & itm.ID
                  SL.Add(addition, itm.ID)
                Else
                  SL.Add(SorterForStoreMain & IIf(itm.CatalogItem.IDSkupina > 0, 0, 1) & isSub & "_" & itm.CatalogItem.StavySkladu.OnStockSortValue(stockSetting, userStockID) & "_" & SorterPhysical & "_" & itm.CatalogItem.KodSkupiny & "_" & "_" & "_" & itm.ID, itm.ID)
                End If

              Case WebCatalogItemSortMode.VazbaSystemu_KodPolozky
                ' No stock segment: the code match and brand preferences come first, then a
                ' positive IDSkupina, then KodSkupiny.
                SL.Add(Sorter & IIf(itm.CatalogItem.IDSkupina > 0, 0, 1) & isSub & "_" & itm.CatalogItem.KodSkupiny & "_" & "__" & itm.ID, itm.ID)
              Case WebCatalogItemSortMode.VazbaSystemu_StavSkladu_KodTecDoc
                SortSL.Append(Sorter)
                SortSL.Append(If(itm.CatalogItem.IDSkupina > 0, 0, 1))
                SortSL.Append(isSub)
                SortSL.Append("_")

                If cf.ConnectorType = ConnectorTypes.IxlezaLiteAPPL Then
                  SortSL.Append(If(itm.CatalogItem.StavySkladu.Sklad_Hlavni_Dispozice > 0, "0", "1"))
                Else
                  SortSL.Append(itm.CatalogItem.StavySkladu.OnStockSortValue(stockSetting, userStockID))
                End If

                SortSL.Append("_")
                SortSL.Append(itm.TecDocItem.ArticleNo)
                SortSL.Append("_")
                SortSL.Append(itm.ID)

                ' In this mode IxlezaLiteAPPL uses only the main-warehouse flag as the stock part;
                ' other connectors use OnStockSortValue.
                SL.Add(SortSL.ToString, itm.ID)
              Case WebCatalogItemSortMode.StavSkladu_KodTecDoc
                If cf.ConnectorType = ConnectorTypes.IxlezaLiteAPPL Then
                  SL.Add(Sorter & IIf(itm.CatalogItem.IDSkupina > 0, 0, 1) & isSub & "_" & IIf(itm.CatalogItem.StavySkladu.Sklad_Hlavni_Dispozice > 0, "0", "1") & "_" & itm.TecDocItem.ArticleNo & "_" & "__" & itm.ID, itm.ID)
                Else
                  SL.Add(Sorter & IIf(itm.CatalogItem.IDSkupina > 0, 0, 1) & isSub & "_" & itm.CatalogItem.StavySkladu.OnStockSortValue(stockSetting, userStockID) & "_" & itm.TecDocItem.ArticleNo & "_" & "__" & itm.ID, itm.ID)
                End If
              ' A positive IDSkupina first, then ArticleNo, with no stock part.
              Case WebCatalogItemSortMode.VazbaSystemu_KodTecDoc
                SL.Add(Sorter & IIf(itm.CatalogItem.IDSkupina > 0, 0, 1) & isSub & "_" & itm.TecDocItem.ArticleNo & "_" & "__" & itm.ID, itm.ID)
              ' Pure ArticleNo order after the Sorter prefix; group membership plays no part.
              Case WebCatalogItemSortMode.KodTecDoc
                SL.Add(Sorter & isSub & "_" & itm.TecDocItem.ArticleNo & "_" & "__" & itm.ID, itm.ID)
              ' Brand text with its spaces removed, so "AB C" and "ABC" sort as the same brand,
              ' and "___" plus the ID breaks ties.
              Case WebCatalogItemSortMode.Znacka
                SL.Add(Sorter & isSub & Replace(itm.Brand(cf.InformationSourcePriorityBrands), " ", "") & "___" & itm.ID, itm.ID)
              Case WebCatalogItemSortMode.Znacka_KodPolozky
                SL.Add(Sorter & isSub & Replace(itm.Brand(cf.InformationSourcePriorityBrands), " ", "") & "_" & itm.TecDocItem.ArticleNo & "___" & itm.ID, itm.ID)
              Case WebCatalogItemSortMode.Znacka_Sklad
                If cf.ConnectorType = ConnectorTypes.IxlezaLiteAPPL Then
                  ' Within a brand, IxlezaLiteAPPL ranks by the main-warehouse flag, while other
                  ' connectors use their stock sort value.
                  SL.Add(Sorter & isSub & Replace(itm.Brand(cf.InformationSourcePriorityBrands), " ", "") & "_" & IIf(itm.CatalogItem.StavySkladu.Sklad_Hlavni_Dispozice > 0, "0", "1") & "_" & "__" & itm.ID, itm.ID)
                Else
                  SL.Add(Sorter & isSub & Replace(itm.Brand(cf.InformationSourcePriorityBrands), " ", "") & "_" & itm.CatalogItem.StavySkladu.OnStockSortValue(stockSetting, userStockID) & "___" & itm.ID, itm.ID)
                End If
              ' Name from the configured name source, with spaces removed.
              Case WebCatalogItemSortMode.Nazev
                SL.Add(Sorter & isSub & Replace(itm.Name(cf.InformationSourcePriorityNames), " ", "") & "___" & itm.ID, itm.ID)

              Case WebCatalogItemSortMode.CenaVzestupne
                ' Items with a CenaProdejni of zero get "X_" in place of a price, so they follow
                ' all priced items in both price orders. The test uses CenaProdejni even when moc
                ' selects CenaPultova. These keys hold IDSkupina, or ArticleID when IDSkupina is -1,
                ' and end in itm.ID, so items with the same price and group keep apart.
                If itm.CatalogItemDetail.Cena.CenaProdejni = 0 Then
                  If Not itm.CatalogItem.IDSkupina = -1 Then
                    SL.Add(Sorter & "X_" & itm.CatalogItem.IDSkupina & "_" & itm.ID, itm.ID)
                  Else
                    SL.Add(Sorter & "X_" & itm.TecDocItem.ArticleID & "_" & itm.ID, itm.ID)
                  End If

                Else
                  Dim pric As Double = IIf(moc, itm.CatalogItemDetail.Cena.CenaPultova, itm.CatalogItemDetail.Cena.CenaProdejni)
                  If Not itm.CatalogItem.IDSkupina = -1 Then
                    SL.Add(Sorter & pric.ToString("#0.00").PadLeft(20, "0") & "_" & itm.CatalogItem.IDSkupina & "_" & itm.ID, itm.ID)
                  Else
                    SL.Add(Sorter & pric.ToString("#0.00").PadLeft(20, "0") & "_" & itm.TecDocItem.ArticleID & "_" & itm.ID, itm.ID)
                  End If

                End If
              ' Descending order comes from subtracting the price from Decimal.MaxValue: a higher
              ' price leaves a smaller remainder, and padding to 40 characters keeps the texts the
              ' same length, so the highest price sorts first. Zero prices take the same "X_" form
              ' as in ascending order.
              Case WebCatalogItemSortMode.CenaSestupne
                If itm.CatalogItemDetail.Cena.CenaProdejni = 0 Then
                  If Not itm.CatalogItem.IDSkupina = -1 Then
                    SL.Add(Sorter & "X_" & itm.CatalogItem.IDSkupina & "_" & itm.ID, itm.ID)
                  Else
                    SL.Add(Sorter & "X_" & itm.TecDocItem.ArticleID & "_" & itm.ID, itm.ID)
                  End If
                Else
                  ' If the subtraction throws, r stays 0 and the key carries "0.00".
                  Dim r As Decimal = Nothing
                  Try
                    r = Decimal.Subtract(Decimal.MaxValue, itm.CatalogItemDetail.Cena.CenaProdejni)
                  Catch ex As Exception
                  End Try
                  Dim str As String = r.ToString("#0.00")
                  str = str.PadLeft(40, "0")
                  If Not itm.CatalogItem.IDSkupina = -1 Then
                    SL.Add(Sorter & str & "_" & itm.CatalogItem.IDSkupina & "_" & itm.ID, itm.ID)
                  Else
                    SL.Add(Sorter & str & "_" & itm.TecDocItem.ArticleID & "_" & itm.ID, itm.ID)
                  End If
                End If
            End Select

          End If
        Next
        ' table is filled in SortedList key order, and that order of insertion is what iList's
        ' enumeration, Item, Page and ToB2CXml then follow.
        Dim table As Dictionary(Of String, WebCatalogItem) = New Dictionary(Of String, WebCatalogItem)
        Dim key = ""
        For Each str As String In SL.Keys
          If Order = WebCatalogItemSortOrder.Ascending Then
            ' Each item is found again through ItemByID with its ID, against the iList from before
            ' the sort. So iList must already be keyed by item ID, as after FilterReset or an
            ' earlier Sort; if it is not, the entry's value is Nothing.
            table.Add(SL(str), ItemByID(SL.Item(str)))
          Else
            table.Add(SL(str), ItemByID(SL.Item(str)))
          End If
          key = SL.Item(str)
        Next
        iList = table
      Catch ex As Exception
        Dim message = ex.Message.ToString
      End Try
    End Sub

    ''' <summary>
    ''' Orders electro items by a composite key. Valid cross items come first, ordered by KodOem,
    ''' and the others follow behind a fixed run of x characters. Then come the discount flag, the
    ''' stock sort value, the margin, the supplier padded to 50, IDSkupina and IDProdukt. iList is
    ''' rebuilt keyed by IDElectro. A repeated key or IDElectro throws, and the catch leaves iList
    ''' unchanged.
    ''' </summary>
    Public Sub SortElectroOE(ByVal cf As WEB2Configuration, ByVal stockSetting As StockViewSetting, ByVal userStockID As Integer)
      Try
        Dim SL As New SortedList(Of String, String)
        For Each itm In iList.Values
          Dim SortSL As New Text.StringBuilder


          If itm.CrossItem.Valid Then
            ' PadRight to 50 puts the next segment at the same position for every code of up to 50
            ' characters.
            SortSL.Append("0_" & itm.CrossItem.KodOem.PadRight(50))
          Else
            SortSL.Append("1_xxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxx")
          End If
          SortSL.Append("_")
          SortSL.Append(If(itm.CatalogItem.GetIsDiscount = True, "0", "1")) 'asi zbytecne...
          SortSL.Append("_")
          SortSL.Append(itm.CatalogItem.StavySkladu.OnStockSortValue(stockSetting, userStockID)) 'asi zbytecne
          SortSL.Append("_")
          ' Turns the margin into a rising number: 10^8 minus (selling price minus purchase
          ' price), rounded. Margin 150 gives 99999850 and margin 20 gives 99999980, so the larger
          ' margin sorts first while the values have the same number of digits.
          SortSL.Append((Math.Round((10 ^ 8) - (itm.CatalogItemDetail.Cena.CenaProdejni - itm.CatalogItemDetail.Cena.CenaNakupni), 0)).ToString)
          SortSL.Append("_")
          SortSL.Append(itm.CatalogItemDetail.Dodavatel.PadRight(50))
          SortSL.Append("__")
          SortSL.Append(itm.CatalogItem.IDSkupina)
          SortSL.Append("_")
          SortSL.Append(itm.CatalogItemDetail.IDProdukt)

          SL.Add(SortSL.ToString, itm.IDElectro)
        Next

        Dim table As Dictionary(Of String, WebCatalogItem) = New Dictionary(Of String, WebCatalogItem)
        Dim key = ""
        For Each str As String In SL.Keys
          table.Add(SL(str), ItemByIDElectro(SL.Item(str)))
          key = SL.Item(str)
        Next
        iList = table
      Catch ex As Exception
      End Try
    End Sub

    ''' <summary>
    ''' Same key as SortElectroOE, but items for which StavySkladu(stockSetting, True) is false get
    ''' no key and leave iList; iListUnfiltered keeps them.
    ''' </summary>
    Public Sub SortElectroDiscount(ByVal cf As WEB2Configuration, ByVal stockSetting As StockViewSetting, ByVal userStockID As Integer)
      Try
        Dim SL As New SortedList(Of String, String)
        For Each itm In iList.Values
          Dim SortSL As New Text.StringBuilder


          If itm.CrossItem.Valid Then
            SortSL.Append("0_" & itm.CrossItem.KodOem.PadRight(50))
          Else
            SortSL.Append("1_xxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxx")
          End If
          SortSL.Append("_")
          SortSL.Append(If(itm.CatalogItem.GetIsDiscount = True, "0", "1")) 'asi zbytecne...
          SortSL.Append("_")
          SortSL.Append(itm.CatalogItem.StavySkladu.OnStockSortValue(stockSetting, userStockID)) 'asi zbytecne
          SortSL.Append("_")
          SortSL.Append((Math.Round((10 ^ 8) - (itm.CatalogItemDetail.Cena.CenaProdejni - itm.CatalogItemDetail.Cena.CenaNakupni), 0)).ToString)
          SortSL.Append("_")
          SortSL.Append(itm.CatalogItemDetail.Dodavatel.PadRight(50))
          SortSL.Append("__")
          SortSL.Append(itm.CatalogItem.IDSkupina)
          SortSL.Append("_")
          SortSL.Append(itm.CatalogItemDetail.IDProdukt)

          If itm.CatalogItem.StavySkladu(stockSetting, True) Then
            SL.Add(SortSL.ToString, itm.IDElectro)
          End If

        Next

        Dim table As Dictionary(Of String, WebCatalogItem) = New Dictionary(Of String, WebCatalogItem)
        Dim key = ""
        For Each str As String In SL.Keys
          table.Add(SL(str), ItemByIDElectro(SL.Item(str)))
          key = SL.Item(str)
        Next
        iList = table
      Catch ex As Exception
      End Try
    End Sub

    ''' <summary>
    ''' Same key without the cross-item segment, so OEM codes play no part. When two items produce
    ''' the same key, only the first one met is kept and the other leaves iList.
    ''' </summary>
    Public Sub SortElectro(ByVal cf As WEB2Configuration, ByVal stockSetting As StockViewSetting, ByVal userStockID As Integer)
      Try
        Dim SL As New SortedList(Of String, String)
        For Each itm In iList.Values
          Dim SortSL As New Text.StringBuilder
          SortSL.Append(If(itm.CatalogItem.GetIsDiscount = True, "0", "1")) 'asi zbytecne...
          SortSL.Append("_")
          SortSL.Append(itm.CatalogItem.StavySkladu.OnStockSortValue(stockSetting, userStockID)) 'asi zbytecne
          SortSL.Append("_")
          SortSL.Append((Math.Round((10 ^ 8) - (itm.CatalogItemDetail.Cena.CenaProdejni - itm.CatalogItemDetail.Cena.CenaNakupni), 0)).ToString)
          SortSL.Append("_")
          SortSL.Append(itm.CatalogItemDetail.Dodavatel.PadRight(50))
          SortSL.Append("__")
          SortSL.Append(itm.CatalogItem.IDSkupina)
          SortSL.Append("_")
          SortSL.Append(itm.CatalogItemDetail.IDProdukt)

          If Not SL.ContainsKey(SortSL.ToString) Then SL.Add(SortSL.ToString, itm.IDElectro)
        Next

        Dim table As Dictionary(Of String, WebCatalogItem) = New Dictionary(Of String, WebCatalogItem)
        Dim key = ""
        For Each str As String In SL.Keys
          table.Add(SL(str), ItemByIDElectro(SL.Item(str)))
          key = SL.Item(str)
        Next
        iList = table
      Catch ex As Exception
      End Try
    End Sub

#End Region

#Region "Velkoobchodni vysledky"
    ''' <summary>
    ''' Plain stored values that callers set and read; nothing else in this class touches them.
    ''' </summary>
    Private iResultTimeTecDoc As Long = 0
    Private iResultTimeTecDocAdditional As Long = 0
    Private iResultTimeSystem As Long = 0
    Private iResultTimeSystemAdditional As Long = 0
    Private iResultTimeCross As Long = 0

    Public Property ResultTimeTecDoc() As Long
      Get
        Return iResultTimeTecDoc
      End Get
      Set(ByVal Value As Long)
        iResultTimeTecDoc = Value
      End Set
    End Property

    Public Property ResultTimeTecDocAdditional() As Long
      Get
        Return iResultTimeTecDocAdditional
      End Get
      Set(ByVal Value As Long)
        iResultTimeTecDocAdditional = Value
      End Set
    End Property

    Public Property ResultTimeSystem() As Long
      Get
        Return iResultTimeSystem
      End Get
      Set(ByVal Value As Long)
        iResultTimeSystem = Value
      End Set
    End Property

    Public Property ResultTimeSystemAdditional() As Long
      Get
        Return iResultTimeSystemAdditional
      End Get
      Set(ByVal Value As Long)
        iResultTimeSystemAdditional = Value
      End Set
    End Property

    Public Property ResultTimeCross() As Long
      Get
        Return iResultTimeCross
      End Get
      Set(ByVal Value As Long)
        iResultTimeCross = Value
      End Set
    End Property
#End Region

    ''' <summary>
    ''' Changes only the items in the current view; items that a filter hides keep their old setting
    ''' until a later call after a reset.
    ''' </summary>
    Public Sub AlternateViewTypePrice(ByVal Type As Enums.PriceViewTypes)
      For Each itm In iList.Values
        itm.ViewTypePrice = Type
      Next
    End Sub

    ''' <summary>
    ''' Like AlternateViewTypePrice, this reaches only the items in the current view.
    ''' </summary>
    Public Sub AlternateViewTypeItem(ByVal Type As Enums.ItemViewTypes)
      For Each itm In iList.Values
        itm.ViewTypeItem = Type
      Next
    End Sub

#Region " ToXml - obohacene o katalogovou polozku (B2C) "
    ''' <summary>
    ''' Creates one Item element per current-view item, in iList's order, under a new element named
    ''' elementName; the returned element is not yet attached to doc. Text values go through the
    ''' String overload of CreateXmlElement, and prices and the rating through the Double overload.
    ''' </summary>
    Public Function ToB2CXml(ByVal doc As XmlDocument, ByVal elementName As String, ByVal currency As String, ByVal CompareList As List(Of Integer), ByVal imgCount As Integer, ByVal catalogType As String) As XmlElement

      Dim _result As XmlElement = doc.CreateElement(elementName)
      Dim elX As XmlElement

      For Each itm As WebCatalogItem In Me.Items.Values

        elX = doc.CreateElement("Item")
        ' ID is the catalog IDSkupina, turned into text by the String overload.
        elX.AppendChild(CreateXmlElement(doc, "ID", itm.CatalogItem.IDSkupina, False))
        elX.AppendChild(CreateXmlElement(doc, "Url", InterfaceFunctions.GenerateSeoUrl("prod", itm.CatalogItem.Nazev, itm.CatalogItem.IDSkupina), False))
        elX.AppendChild(CreateXmlElement(doc, "Title", itm.CatalogItem.Nazev, True))
        elX.AppendChild(CreateXmlElement(doc, "Code", itm.CatalogItem.KodSkupiny, False))
        elX.AppendChild(CreateXmlElement(doc, "BrandName", itm.CatalogItem.Znacka, False))
        elX.AppendChild(CreateXmlElement(doc, "Price", itm.CatalogItemDetail.Cena.CenaProdejniCizi))
        elX.AppendChild(CreateXmlElement(doc, "PriceVat", itm.CatalogItemDetail.Cena.CenaProdejniCizi_SDPH))
        elX.AppendChild(CreateXmlElement(doc, "Currency", currency, False))
        ' The Boolean becomes the text "True" or "False".
        elX.AppendChild(CreateXmlElement(doc, "IsForCompare", CompareList.Contains(itm.CatalogItem.IDSkupina), False))
        elX.AppendChild(CreateXmlElement(doc, "CatalogType", catalogType, False)) 'System/NonSystem

        ' The ACI catalog type adds TecDoc data, and ACIUrl is HTML-encoded before it is set as
        ' element text.
        If catalogType = "ACI" Then
          elX.AppendChild(CreateXmlElement(doc, "ArticleID", itm.TecDocItem.ArticleID, False))
          elX.AppendChild(CreateXmlElement(doc, "ACITyp", Val(Enums.SelectorLevel.Item), False))
          elX.AppendChild(CreateXmlElement(doc, "ACIUrl", Web.HttpUtility.HtmlEncode(itm.TecDocItem.ImageUrl), False))
        End If


        elX.AppendChild(CreateXmlElement(doc, "Description1", itm.CatalogItem.Popis1, True))
        elX.AppendChild(CreateXmlElement(doc, "Description2", itm.CatalogItem.Popis2, True))

        Dim fls As XmlElement = doc.CreateElement("Flags")
        ' Flags are attributes set to "1" or "0"; onstock reads the stock answer from
        ' CatalogItemDetail rather than CatalogItem.
        fls.SetAttribute("action", IIf(itm.CatalogItemDetail.Cena.CenaAkcniNastavena, "1", "0"))
        fls.SetAttribute("onstock", IIf(itm.CatalogItemDetail.StavySkladu(True), "1", "0"))
        fls.SetAttribute("IsNew", IIf(itm.GetNew, "1", "0"))
        elX.AppendChild(fls)

        Dim imgs = doc.CreateElement("Images")

        Dim i As Integer
        ' An imgCount of 3 gives Image elements with Index 1 and 2; an imgCount of 1 or less
        ' leaves Images empty.
        For i = 1 To imgCount - 1 'první obrázek je default - Index 0 - scripty si do toho řetězce přidávají prefix 'img'
          Dim img = doc.CreateElement("Image")
          img.SetAttribute("Index", i)
          imgs.AppendChild(img)
        Next
        elX.AppendChild(imgs)


        Dim params = doc.CreateElement("Parameters")
        For Each par In itm.TechnicalInformations.Params
          Dim param = doc.CreateElement("Parameter")
          param.SetAttribute("name", par.Name)
          ' Value and unit are joined by a space, as in "12 mm", so an empty unit leaves a
          ' trailing space.
          param.SetAttribute("value", par.Value & " " & par.Unit)
          params.AppendChild(param)
        Next
        elX.AppendChild(params)

        _result.AppendChild(elX)


        ' Rating is appended after elX is already in _result, and it still reaches the output as
        ' elX's last child because the same node is changed.
        elX.AppendChild(CreateXmlElement(doc, "Rating", Math.Round(itm.CatalogItem.Rating, 0)))


      Next

      Return _result
    End Function

    ''' <summary>
    ''' With cdata True the value goes into a CDATA section through InnerXml after RemoveCDataEnd;
    ''' otherwise InnerText stores it and escapes markup characters.
    ''' </summary>
    Private Function CreateXmlElement(ByVal doc As XmlDocument, ByVal name As String, ByVal value As String, ByVal cdata As Boolean) As XmlElement
      Dim el As XmlElement
      el = doc.CreateElement(name)
      If cdata Then
        el.InnerXml = "<![CDATA[" & InterfaceFunctions.RemoveCDataEnd(value) & "]]>"
      Else
        el.InnerText = value
      End If
      Return el
    End Function

    ''' <summary>
    ''' XmlConvert writes culture-independent text, so 1234.5 becomes "1234.5" whatever decimal
    ''' separator the server uses.
    ''' </summary>
    Private Function CreateXmlElement(ByVal doc As XmlDocument, ByVal name As String, ByVal value As Double) As XmlElement
      Dim el As XmlElement
      el = doc.CreateElement(name)
      el.InnerText = XmlConvert.ToString(value)
      Return el
    End Function
#End Region

  End Class

End Namespace
