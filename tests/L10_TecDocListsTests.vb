Imports InterfaceDefinition.RALMETEC
Imports Xunit
Imports CritType = InterfaceDefinition.Enums.TecDocCriteriaType

''' <summary>
''' L10: TecDoc results (keyed and plain), their article selector lists, the manufacturer, model,
''' engine, car type and assortment selector lists, and criteria type parsing.
''' </summary>
Public Class L10_TecDocListsTests

    ''' <summary>
    ''' Art fills only what these tests read: the article number is "N" plus the id (id 2 gives
    ''' "N2"), the id becomes the ArticleID, and the brand id and generic article id drive selector
    ''' grouping, while the other positional arguments stay at -1.
    ''' </summary>
    Private Shared Function Art(id As Integer, name As String, brandID As Integer, brand As String, generic As Integer) As TecDocItem
        Return New TecDocItem("N" & id, name, id, -1, brandID, brand, -1, -1, -1, generic)
    End Function

    <Fact>
    Public Sub TecDocResultCollectsArticlesAndTheirSelectorEntries()
        ' Add keys items by ArticleID, so only three of the four calls are kept; the selector list
        ' gets one entry per generic article and brand pair, which gives two entries because
        ' articles 10 and 11 share generic 7 and brand 1.
        Dim r As New TecDocResult
        r.Add(Art(10, "Filter", 1, "MANN", 7))
        r.Add(Art(11, "Filter", 1, "MANN", 7))   ' same generic article and brand: one selector entry
        r.Add(Art(12, "Pad", 2, "TRW", 8))
        r.Add(Art(10, "Duplicate", 3, "X", 9))   ' ArticleID already there: dropped

        Assert.Equal(3, r.Items.Count)
        Assert.Equal("Pad", r.ItemByArticleID(12).ArticleName)
        Assert.Equal("Filter", r(10).ArticleName)
        ' The default property looks up by article id and returns Nothing for an unknown id
        ' instead of throwing.
        Assert.Null(r(99))
        ' ArticleNamesCount counts selector entries, not items, so it is 2 against 3 items.
        Assert.Equal(2, r.ArticleNamesCount)
        Assert.Equal(2, r.ArticleList.Count)
        ' The selector id is "KEY_" plus the generic article id and the brand id, so generic 7
        ' with brand 1 gives "KEY_7_1"; entries keep first-seen order, which puts TRW second.
        Assert.Equal("KEY_7_1", r.ArticleList(0).ID)
        Assert.Equal("TRW", r.ArticleList(1).BrandName)

        ' ResultByGenericArticleID builds a new result holding only the items with that generic
        ' id; the dropped "Duplicate" (generic 9) never entered r, so exactly 10 and 11 remain.
        Dim filters As TecDocResult = r.ResultByGenericArticleID(7)
        Assert.Equal({10, 11}, filters.Items.Values.Select(Function(i) i.ArticleID).ToArray())
    End Sub

    <Fact>
    Public Sub Add2AndAddOemKeepRepeatsThatAddDrops()
        Dim r As New TecDocResult
        ' Add2 does not drop a repeated ArticleID, so both items with ArticleID 5 stay, stored
        ' under different keys.
        r.Add2(Art(5, "A", 1, "B", 1))
        r.Add2(Art(5, "A", 1, "B", 1))
        Assert.Equal(2, r.Items.Count)
        Assert.Equal(5, r.ItemByArticleID(5).ArticleID)   ' found by the scan, not the exact key

        Dim o As New TecDocResult
        ' AddOem keys by article id plus OEM, using IDOem when it is set (44) and the Oem text
        ' otherwise; byId and byIdAgain both give "KEY_6_44", so one is dropped, while OE1 and OE2
        ' differ.
        Dim byText As TecDocItem = Art(6, "A", 1, "B", 1) : byText.Oem = "OE1"
        Dim byText2 As TecDocItem = Art(6, "A", 1, "B", 1) : byText2.Oem = "OE2"
        Dim byId As TecDocItem = Art(6, "A", 1, "B", 1) : byId.IDOem = 44
        Dim byIdAgain As TecDocItem = Art(6, "A", 1, "B", 1) : byIdAgain.IDOem = 44
        For Each i In {byText, byText2, byId, byIdAgain}
            o.AddOem(i)
        Next
        ' Keys come back in key order, not insertion order: "KEY_6_44" was added third yet is
        ' listed first.
        Assert.Equal({"KEY_6_44", "KEY_6_OE1", "KEY_6_OE2"}, o.Items.Keys.ToArray())
    End Sub

    <Fact>
    Public Sub ArticleSelectorListIsZeroBasedAndFiltersByArticle()
        ' The first constructor argument is also carried into lists made by ListByArticleID, as
        ' the filtered list's AssemblyGroupID shows.
        Dim l As New TecDocArticleSelectorList(100, 200)
        ' Entries are unique per article and brand pair; Count counts pairs (3) while
        ' ArticlesCount counts distinct article ids (3 and 4).
        l.Add(3, 1, "Pad", "TRW")
        l.Add(3, 2, "Pad", "ATE")
        l.Add(4, 1, "Disc", "TRW")
        l.Add(3, 1, "Pad again", "TRW")   ' same article and brand: ignored

        Assert.Equal(3, l.Count)
        Assert.Equal(2, l.ArticlesCount)
        ' This list is indexed from zero, unlike the id lookup on TecDocResult; index 3 lies past
        ' the three entries and yields Nothing rather than an exception.
        Assert.Equal("Pad", l(0).ArticleName)
        Assert.Null(l(3))
        ' The filtered list is indexed from zero again, so the ATE pad sits at index 1.
        Dim pads As TecDocArticleSelectorList = l.ListByArticleID(3)
        Assert.Equal(2, pads.Count)
        Assert.Equal(100, pads.AssemblyGroupID)
        Assert.Equal("ATE", pads(1).BrandName)
    End Sub

    <Fact>
    Public Sub TecDocResultNewKeepsItemsAndArticlesInStep()
        ' Add, Add2 and AddOem each append to Items and to ArticleList.Articles together, so both
        ' hold 3 entries and the AddOem article (number "N2") is at index 2.
        Dim r As New TecDocResultNew
        r.Add(Art(1, "Filter", 1, "MANN", 7))
        ' Add2 keeps a second item with ArticleID 1, but r(1) still returns the first, whose name
        ' is "Filter".
        r.Add2(Art(1, "filter", 1, "MANN", 7))
        r.AddOem(Art(2, "Pad", 2, "TRW", 8))

        Assert.Equal(3, r.Items.Count)
        Assert.Equal(3, r.ArticleList.Articles.Count)
        Assert.Equal("N2", r.ArticleList.Articles(2).ArticleNo)
        Assert.Equal("Filter", r(1).ArticleName)
        Assert.Null(r(3))
        ' Here ArticleNamesCount is 3, one per item, whereas TecDocResult gave 2 for its 3 items.
        Assert.Equal(3, r.ArticleNamesCount)
        ' Both article-1 items carry generic 7, so the filtered result holds two.
        Assert.Equal(2, r.ResultByGenericArticleID(7).Items.Count)
        Dim empty As New TecDocResultNew
        Assert.Null(empty(1))
    End Sub

    <Fact>
    Public Sub ManufacturerListMergesNamesOnlyInTheUrlOverload()
        ' The constructor argument becomes each entry's CarTypeID, which ItemByID(1) reports as 2.
        Dim l As New TecDocManufactSelectorList(2)
        l.Add(1, "VW", False, "img1", "th1")
        l.Add(5, "Audi AG", False)
        ' In the URL overload a repeated ManuID joins the names as "new - old", takes the new
        ' image URL and is moved to the end, so the one-based index 2 holds it and Audi moves to
        ' index 1.
        l.Add(1, "Volkswagen", True, "img2", "th2")   ' merged and moved to the end
        ' The overload without URLs keeps the existing entry unchanged, including its Favored
        ' value of False.
        l.Add(5, "Audi", True)                         ' plain overload: first one kept

        Assert.Equal(2, l.Count)
        Assert.Equal("Audi AG", l(1).ManuName)
        Assert.False(l(1).Favored)
        Assert.Equal("Volkswagen - VW", l(2).ManuName)
        Assert.Equal("img2", l(2).ImageUrl)
        Assert.Equal(2, l.ItemByID(1).CarTypeID)
        Assert.True(l.ManuExists(5))
        Assert.False(l.ManuExists(6))
        ' A missing id gives a placeholder with ManuID -1 and CarTypeID 1 (not the list's 2)
        ' instead of Nothing.
        Dim missing = l.ItemByID(6)
        Assert.Equal(-1, missing.ManuID)
        Assert.Equal(1, missing.CarTypeID)

        ' A name contained in the other is not joined; the new entry replaces the old one.
        l.Add(5, "Audi", False, "", "")
        Assert.Equal("Audi", l.ItemByID(5).ManuName)
    End Sub

    <Fact>
    Public Sub ModelAndEngineListsGroupByFirstWord()
        ' Every Add is kept, even a repeated id, and models are grouped by the first word of their
        ' name in first-seen order, "Golf" then "Polo".
        Dim m As New TecDocModelSelectorList
        m.Add(1, "Golf IV", "1997", "2003")
        m.Add(2, "Polo", "2001", "")
        m.Add(3, "Golf V", "2003", "2008")
        m.Add(1, "Golf IV", "1997", "2003")   ' repeated model id is kept as well
        Assert.Equal(4, m.Count)
        Assert.Equal(2, m.GroupCount)
        Assert.Equal("Golf", m.GroupName(1))
        ' Group and GroupName are one-based; the Golf group holds Golf IV twice plus Golf V.
        Assert.Equal(3, m.Group(1).Count)
        Assert.Equal("Polo", m.Group(2)(1).ModelName)
        Assert.Equal("Golf V", m.ItemByID(3).ModelName)
        ' An unknown id yields a placeholder whose ModelID is -1.
        Assert.Equal(-1, m.ItemByID(9).ModelID)

        Dim e As New TecDocEngineSelectorList
        ' Stored text is trimmed ("AJM"), but the group word comes from the untrimmed name, and
        ' its leading space makes that word empty.
        e.Add(10, " 1.9 TDI ", 110, 81, " AJM ", "1998", "2005")
        e.Add(10, "2.0 TDI", 140, 103, "BKD", "", "")   ' same id: dropped, its group word kept
        e.Add(11, "1.9 TDI", 90, 66, "ALH", "", "")
        Assert.Equal(2, e.Count)
        Assert.Equal("AJM", e.ItemByID(10).EngineCode)
        ' Group order follows the Add calls: "" from the first, "2.0" from the second and "1.9"
        ' from the third.
        Assert.Equal(3, e.GroupCount)
        Assert.Equal("", e.GroupName(1))   ' the untrimmed name starts with a space
        Assert.Equal(0, e.Group(2).Count)   ' "2.0" came only from the dropped entry
        Assert.Equal(2, e.Group(3).Count)   ' "1.9" holds both kept engines
        Assert.Equal(-1, e.ItemByID(99).EngineID)
    End Sub

    <Fact>
    Public Sub CarTypeAndSortimentListsKeepTheFirstEntry()
        ' The first entry for an id wins and its name is stored trimmed.
        Dim c As New TecDocCarTypeSelectorList
        c.Add(1, " PKW ")
        c.Add(1, "LKW")
        Assert.Equal(1, c.Count)
        Assert.Equal("PKW", c(1).CarTypeName)
        Assert.Equal(-1, c.ItemByID(2).CarTypeID)

        ' An empty list has no groups.
        Dim s As New SortimentGroupSelectorList
        Assert.Equal(0, s.GroupCount)
        ' Only one group results, "Sortiment", holding just the kept id-1 entry; the repeated id 1
        ' is dropped and "Filter" forms no group.
        s.Add(1, "Sortiment Bremsen", "", "", 2, 12)
        s.Add(2, "Filter", "", "", 0, 3)
        s.Add(1, "Sortiment Other", "", "", 0, 0)
        Assert.Equal(2, s.Count)
        Assert.Equal(1, s.GroupCount)
        Assert.Equal("Sortiment", s.GroupName(1))
        Assert.Equal(1, s.Group(1).Count)
        ' ItemsCount is exposed as text, so the last argument 12 reads back as "12".
        Assert.Equal("12", s.ItemByID(1).ItemsCount)
        Assert.Equal(-1, s.ItemByID(5).SortimentGroupID)
    End Sub

    <Fact>
    Public Sub CriteriaCodesParseToTypesAndListLooksUpById()
        ' The codes map to types as follows: A Alphanumeric, D Date_, K Key, N Numeric, V
        ' WithoutValue and X NA.
        Dim l As New CriteriaList
        Dim codes = {"A", "D", "K", "N", "V", "X"}
        For i As Integer = 0 To codes.Length - 1
            l.Add(New CriteriaItem(i, "C" & i, "mm", codes(i), -1, False))
        Next
        ' The default property is positional from 1, while the ids run from 0 to 5, so l(1) is
        ' criterion 0 and ItemByID(3) is "C3".
        Assert.Equal({CritType.Alphanumeric, CritType.Date_, CritType.Key, CritType.Numeric, CritType.WithoutValue, CritType.NA},
                     Enumerable.Range(1, 6).Select(Function(i) l(i).Type).ToArray())
        Assert.Equal("C3", l.ItemByID(3).Name)
        Assert.Null(l.ItemByID(42))
        ' Unlike the other lists in this file, a repeated id throws ArgumentException instead of
        ' being ignored.
        Assert.Throws(Of ArgumentException)(Sub() l.Add(New CriteriaItem(3, "again", "", "A", -1, False)))
    End Sub

End Class
