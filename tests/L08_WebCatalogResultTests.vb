Imports System.Xml
Imports InterfaceDefinition
Imports InterfaceDefinition.RALMETEC
Imports Xunit
Imports SortMode = InterfaceDefinition.RALMETEC.WebCatalogResult.WebCatalogItemSortMode
Imports SortOrder = InterfaceDefinition.RALMETEC.WebCatalogResult.WebCatalogItemSortOrder
Imports SourceType = InterfaceDefinition.RALMETEC.WebCatalogItem.WebCatalogItemSourceType

''' <summary>
''' L8: WebCatalogResult: add and keys, lookups, filters, sort, paging, TecDoc views and the B2C
''' XML with its SEO URL.
''' </summary>
Public Class L08_WebCatalogResultTests

    ''' <summary>
    ''' Builds a system-source item whose catalog group id is id, at 21 VAT. Stock is written only
    ''' to warehouse 1, and only when non-zero, so a zero-stock item has an empty Sklady.
    ''' </summary>
    Private Shared Function SysItem(id As Integer, code As String, name As String, brand As String, price As Double, Optional stock As Double = 0) As WebCatalogItem
        Dim ci As New CatalogItem(id, code, name, "", brand, "Popis " & id, "", False, 1, 21, 0,
                                  CatalogItem.ItemStateInfoOptions._NA, CatalogItem.ItemReturnInfoOptions._Default, 1)
        If stock <> 0 Then ci.StavySkladu.Sklady.Add(1, stock)
        Dim itm As New WebCatalogItem(ci, SourceType.System)
        itm.CatalogItemDetail.Cena.CenaProdejni = price
        Return itm
    End Function

    Private Shared Function TdItem(articleID As Integer, articleNo As String, brand As String, genericID As Integer) As WebCatalogItem
        ' The TecDoc item carries articleID and articleID + 1000. The empty CatalogItem leaves the
        ' group id at -1, which the item keys confirm.
        Return New WebCatalogItem(New TecDocItem(articleNo, "Filtr", articleID, articleID + 1000, brand, genericID, articleNo), New CatalogItem(), SourceType.TecDoc)
    End Function

    Private Shared Function Ids(r As WebCatalogResult) As Integer()
        ' Uses the catalog group id, or the TecDoc ArticleID when the group is -1. Cross items
        ' have neither and yield -1.
        Return r.Items.Values.Select(Function(i) If(i.CatalogItem.IDSkupina <> -1, i.CatalogItem.IDSkupina, i.TecDocItem.ArticleID)).ToArray()
    End Function

    <Fact>
    Public Sub CatalogPageIsWrittenAsB2CXml()
        ' Page size 20, as the paging test confirms.
        Dim result As New WebCatalogResult(20)
        Dim pads As WebCatalogItem = SysItem(345, "BD 12", "Brzdové destičky 12V", "Bosch", 750)
        ' 750 / 25 gives the Price of 30, and 30 × 1.21 gives the PriceVat of 36.3, using the VAT
        ' of 21 from SysItem.
        pads.CatalogItemDetail.Cena.ExRate = 25
        pads.CatalogItem.Rating = 3.6
        pads.TechnicalInformations.Params.Add(New WebCatalogItemTechnicalParameter("Napětí", "12", "V", SourceType.System))
        result.Add(pads)
        ' The "]]>" sequences in code and name must not break the XML. The title comes out with
        ' the sequence dropped, leaving a double space.
        result.Add(SysItem(346, "F]]>1", "Filtr ]]> vzduchu", "Mann", 0))

        Dim doc As New XmlDocument()
        ' Only 345 is in the compare list, so IsForCompare is True for it and False for 346.
        Dim xml As XmlElement = result.ToB2CXml(doc, "Products", "EUR", New List(Of Integer) From {345}, 3, "System")

        Assert.Equal("Products", xml.Name)
        Assert.Equal(2, xml.SelectNodes("Item").Count)
        Dim first As XmlNode = xml.SelectSingleNode("Item[ID='345']")
        ' The URL is the name lowercased, with diacritics removed and spaces turned into hyphens,
        ' followed by the id: "Brzdové destičky 12V" becomes brzdove-desticky-12v-345.
        Assert.Equal("/prod/brzdove-desticky-12v-345", first.SelectSingleNode("Url").InnerText)
        Assert.Equal("Brzdové destičky 12V", first.SelectSingleNode("Title").InnerText)
        Assert.Equal("BD 12", first.SelectSingleNode("Code").InnerText)
        Assert.Equal("Bosch", first.SelectSingleNode("BrandName").InnerText)
        Assert.Equal("30", first.SelectSingleNode("Price").InnerText)
        Assert.Equal("36.3", first.SelectSingleNode("PriceVat").InnerText)
        Assert.Equal("EUR", first.SelectSingleNode("Currency").InnerText)
        Assert.Equal("True", first.SelectSingleNode("IsForCompare").InnerText)
        ' System items get no ArticleID element.
        Assert.Null(first.SelectSingleNode("ArticleID"))
        Assert.Equal("Popis 345", first.SelectSingleNode("Description1").InnerText)
        Assert.Equal("0", first.SelectSingleNode("Flags/@action").Value)
        Assert.Equal({"1", "2"}, first.SelectNodes("Images/Image/@Index").Cast(Of XmlNode).Select(Function(n) n.Value))
        ' Parameter value and unit are joined with a space.
        Assert.Equal("12 V", first.SelectSingleNode("Parameters/Parameter[@name='Napětí']/@value").Value)
        ' A rating of 3.6 is written rounded as 4.
        Assert.Equal("4", first.SelectSingleNode("Rating").InnerText)
        Dim second As XmlNode = xml.SelectSingleNode("Item[ID='346']")
        Assert.Equal("Filtr  vzduchu", second.SelectSingleNode("Title").InnerText)
        ' After the "]]>" is removed, the repeated space collapses to a single hyphen.
        Assert.Equal("/prod/filtr-vzduchu-346", second.SelectSingleNode("Url").InnerText)
        Assert.Equal("False", second.SelectSingleNode("IsForCompare").InnerText)
    End Sub

    <Fact>
    Public Sub AciItemsCarryTheirArticleFields()
        Dim result As New WebCatalogResult()
        ' The image URL contains "&", which checks how the ACI URL is escaped.
        Dim td As New TecDocItem("0 986", "Kotouč", 77, 30, "Bosch", "http://img/a?b=1&c=2", "", True, 1)
        result.Add(New WebCatalogItem(td, SysItem(5, "K", "Kotouč", "Bosch", 1).CatalogItem, SourceType.ACI))

        Dim item As XmlElement = CType(result.ToB2CXml(New XmlDocument(), "R", "CZK", New List(Of Integer), 1, "ACI").FirstChild, XmlElement)
        Assert.Equal("77", item.SelectSingleNode("ArticleID").InnerText)
        Assert.Equal("0", item.SelectSingleNode("ACITyp").InnerText)
        ' InnerText still holds "&amp;", so the URL was escaped once before being written as text.
        Assert.Equal("http://img/a?b=1&amp;c=2", item.SelectSingleNode("ACIUrl").InnerText)
        ' An ACI item gets no Image nodes.
        Assert.Empty(item.SelectNodes("Images/Image").Cast(Of XmlNode))
    End Sub

    <Fact>
    Public Sub AddKeysAndLookups()
        Dim result As New WebCatalogResult()
        ' Keys have the form ID_<TecDoc article>_<catalog group>_<OEM id>, with -1 for a missing
        ' part.
        Assert.Equal("ID_-1_55_-1", result.Add(SysItem(55, "A", "A", "X", 1)))
        ' A second item with group 55 is refused with an empty key, and the first one stays
        ' (ItemByID still returns code "A").
        Assert.Equal("", result.Add(SysItem(55, "B", "B", "Y", 2)))
        Assert.Equal("ID_7_-1_-1", result.Add(TdItem(7, "F7", "Mann", 1)))
        ' A repeated TecDoc item returns the existing key rather than "", yet Count shows it was
        ' not added twice.
        Assert.Equal("ID_7_-1_-1", result.Add(TdItem(7, "F7", "Mann", 1)))
        Dim cross As New WebCatalogItem(New CatalogItem(), New CrossItem(9, "OE9", "Kříž", "", "VW"), SourceType.SystemCross)
        Assert.Equal("ID_-1_-1_9", result.Add(cross))

        Assert.Equal(3, result.Count)
        Assert.Equal("A", result.ItemByID("ID_-1_55_-1").CatalogItem.KodSkupiny)
        ' The indexer is 1-based: item 2 is the TecDoc item, and indexes 0 and 4 give Nothing.
        Assert.Same(result(2), result.ItemByID_TecDocMode(7, -1))
        Assert.Same(cross, result.ItemByID_CrossMode(9, -1))
        ' Cross lookup matches the catalog group as well, and the cross item's group is -1, not
        ' 55.
        Assert.Null(result.ItemByID_CrossMode(9, 55))
        Assert.Null(result(0))
        Assert.Null(result(4))
        Assert.Equal("", result.GetItemKey(Nothing))

        Dim a As WebCatalogItem = SysItem(60, "C", "C", "Z", 1)
        a.CatalogItem.ImportGUID = "g1"
        ' AddWithDuplicity appends the ImportGUID to the key, so items sharing a group can
        ' coexist.
        result.AddWithDuplicity(a)
        Assert.Same(a, result.ItemByID("ID_-1_60_-1_g1"))
        ' Adding the same item again repeats its key, which throws ArgumentException.
        Assert.Throws(Of ArgumentException)(Sub() result.AddWithDuplicity(a))
    End Sub

    <Fact>
    Public Sub ElectroItemReplacesItsOemPlaceholder()
        Dim result As New WebCatalogResult()
        Dim placeholder As New WebCatalogItem(New CatalogItem(), New CrossItem(7, "OE7", "", "", ""), SourceType.SystemCross)
        result.AddElectro(placeholder)
        Assert.NotNull(result.ItemByID("ID_-1_-1_7"))

        Dim real As New WebCatalogItem(New CatalogItem(), New CrossItem(7, "OE7", "", "", ""), SourceType.SystemCross)
        ' The detail's 500 becomes the first key part, giving ID_500_-1_7.
        real.CatalogItemDetail = New CatalogItemDetail(-1, 500, "K", "P", 1, "Dodavatel", False, 0)
        result.AddElectro(real)

        ' The real item replaces the OEM 7 placeholder instead of being added next to it.
        Assert.Equal(1, result.Count)
        Assert.Same(real, result.ItemByID("ID_500_-1_7"))
        ' The electro lookup reads the same parts in reverse order.
        Assert.Same(real, result.ItemByIDElectro("ID_7_-1_500"))
    End Sub

    <Fact>
    Public Sub PagesCutTheListBySize()
        Dim result As New WebCatalogResult(20)
        ' An empty result still reports one page.
        Assert.Equal(1, result.PageCount)
        For i As Integer = 1 To 45
            result.Add(SysItem(i, "K" & i, "N" & i, "B", i))
        Next
        ' 45 items in pages of 20 give 20 + 20 + 5, three pages.
        Assert.Equal(3, result.PageCount)

        ' Page also records the chosen page in the PageIndex of the result it is called on.
        Dim page As WebCatalogResult = result.Page(3)
        Assert.Equal(3, result.PageIndex)
        Assert.Equal({41, 42, 43, 44, 45}, Ids(page))
        Assert.Equal(Enumerable.Range(21, 20).ToArray(), Ids(result.Page(2)))

        ' Items added with duplicity, sharing one catalog group, all stay on their page.
        Dim dup As New WebCatalogResult(20)
        For Each g In {"g1", "g2"}
            Dim d As WebCatalogItem = SysItem(60, "C", "C", "Z", 1)
            d.CatalogItem.ImportGUID = g
            dup.AddWithDuplicity(d)
        Next
        Assert.Equal({"ID_-1_60_-1_g1", "ID_-1_60_-1_g2"}, dup.Page(1).Items.Keys)

        result.PageSize = 15
        ' 45 / 15 is exactly 3, so there is no extra partial page.
        Assert.Equal(3, result.PageCount)
        result.PageSize = 0
        ' A page size of 0 makes PageCount divide by zero.
        Assert.Throws(Of DivideByZeroException)(Function() result.PageCount)
    End Sub

    <Fact>
    Public Sub FiltersByBrandNameSystemAndStock()
        Dim cf As New WEB2Configuration()
        Dim result As New WebCatalogResult()
        result.Add(SysItem(1, "A", "Brzdové destičky", "Bosch", 10, 5))
        result.Add(SysItem(2, "B", "Brzdový kotouč", "ATE", 20))
        result.Add(SysItem(3, "C", "Filtr oleje", "bosch", 30, 1))
        result.Add(TdItem(4, "F4", "BOSCH", 1))

        ' Brands are listed distinct by exact case, so bosch, Bosch and BOSCH appear separately,
        ' the last coming from the TecDoc item.
        Assert.Equal({"ATE", "bosch", "Bosch", "BOSCH"}.OrderBy(Function(s) s, StringComparer.Ordinal), result.FilterList_Brands(cf.InformationSourcePriorityBrands).OrderBy(Function(s) s, StringComparer.Ordinal))
        Assert.Equal(4, result.FilterList_Names(cf.InformationSourcePriorityNames).Count)

        ' "BOS*" is a prefix pattern matched without regard to case, so all three Bosch spellings
        ' pass, and ATE is dropped.
        result.FilterApply(New List(Of String) From {"BOS*"}, New List(Of String), False, False, cf, False, Nothing)
        Assert.Equal({1, 3, 4}, Ids(result).OrderBy(Function(i) i))
        Assert.True(result.FiltersEnabled)

        ' The third argument set to True drops the TecDoc item 4, although its name "Filtr"
        ' matches a pattern.
        result.FilterApply(New List(Of String) From {"bos*"}, New List(Of String) From {"Brzd*", "Filtr*"}, True, False, cf, False, Nothing)
        Assert.Equal({1, 3}, Ids(result).OrderBy(Function(i) i))
        ' The fourth argument keeps only stocked items. Of the "Brzd*" names, only item 1 has
        ' stock.
        result.FilterApply(New List(Of String), New List(Of String) From {"Brzd*"}, False, True, cf, False, Nothing)
        Assert.Equal({1}, Ids(result))

        ' Reset brings all four items back and clears the filter flag.
        result.FilterReset(cf)
        Assert.Equal(4, result.Count)
        Assert.False(result.FiltersEnabled)
    End Sub

    <Fact>
    Public Sub BrandSetFilterKeepsExactBrandsAndActionOrStockItems()
        Dim cf As New WEB2Configuration()
        Dim ss As New StockViewSetting(True)
        ss.Items.Add(New StockItem(1, "1", "Sklad", True, False, 0))
        Dim result As New WebCatalogResult()
        result.Add(SysItem(1, "A", "A", "Bosch", 10, 5))
        result.Add(SysItem(2, "B", "B", "ATE", 20, 5))
        result.Add(SysItem(3, "C", "C", "bosch", 30))
        result(2).CatalogItemDetail.Cena.CenaAkcniNastavena = True

        ' The brand set compares exactly, so item 3, "bosch", is dropped with ATE.
        result.FilterApply(New SortedSet(Of String) From {"Bosch"}, cf, ss, -1, Nothing)
        Assert.Equal({1}, Ids(result))

        ' An empty brand set keeps all brands. The sixth argument then keeps items 1 and 2, which
        ' have stock.
        result.FilterApply(New SortedSet(Of String), cf, ss, -1, False, True, "", "", False, Nothing, -1)
        Assert.Equal({1, 2}, Ids(result).OrderBy(Function(i) i))
        ' The fifth argument keeps action-priced items, and only item 2 has CenaAkcniNastavena
        ' set.
        result.FilterApply(New SortedSet(Of String), cf, ss, -1, True, False, "", "", False, Nothing, -1)
        Assert.Equal({2}, Ids(result))
    End Sub

    <Fact>
    Public Sub SortByPriceBrandAndExactCode()
        Dim cf As New WEB2Configuration()
        Dim result As New WebCatalogResult()
        result.Add(SysItem(1, "X-1", "Cc", "Valeo", 30))
        result.Add(SysItem(2, "X 2", "Aa", "ATE", 0))
        result.Add(SysItem(3, "X-3", "Bb", "Bosch", 10))
        result.Add(SysItem(4, "X-4", "Dd", "A B", 20))

        ' Prices 10, 20 and 30 come in ascending order, and the unpriced item 2 goes last.
        result.Sort(SortOrder.Ascending, SortMode.CenaVzestupne, cf, False, Nothing)
        Assert.Equal({3, 4, 1, 2}, Ids(result))
        ' Descending puts 30, 20 and 10 first, but the unpriced item still stays last.
        result.Sort(SortOrder.Ascending, SortMode.CenaSestupne, cf, False, Nothing)
        Assert.Equal({1, 4, 3, 2}, Ids(result))
        ' The space in "A B" sorts before the "T" of "ATE", so item 4 leads.
        result.Sort(SortOrder.Ascending, SortMode.Znacka, cf, False, Nothing)
        Assert.Equal({4, 2, 3, 1}, Ids(result))
        result.Sort(SortOrder.Ascending, SortMode.Nazev, cf, False, Nothing)
        Assert.Equal({2, 3, 1, 4}, Ids(result))

        ' Preferred brands in their listed order come first.
        cf.PreferredMark = "valeo;BOSCH"
        result.Sort(SortOrder.Ascending, SortMode.Znacka, cf, False, Nothing)
        ' Preferred brands match regardless of case: Valeo, then Bosch. The rest follow by brand,
        ' "A B" before "ATE".
        Assert.Equal({1, 3, 4, 2}, Ids(result))
        cf.PreferredMark = ""

        ' Sorting by the TecDoc code alone.
        Dim td As New WebCatalogResult()
        td.Add(TdItem(12, "F2", "Mann", 1))
        td.Add(TdItem(11, "F1", "Mann", 1))
        ' Articles F1 and F2 are ordered by TecDoc code, putting 11 before 12.
        td.Sort(SortOrder.Ascending, SortMode.KodTecDoc, cf, False, Nothing)
        Assert.Equal({11, 12}, Ids(td))

        ' The item whose code equals the searched one leads, ignoring case and spaces.
        result.Sort(Enums.SearchModeTextPosition.StartsWith, SortOrder.Ascending, SortMode.VazbaSystemu_KodPolozky, cf, False, New StockViewSetting(True), -1, "x2", False, Nothing, -1)
        Assert.Equal({2, 1, 3, 4}, Ids(result))

        ' Two unpriced cross items, with neither catalog group nor TecDoc article, still sort.
        For Each oem In {9, 10}
            result.Add(New WebCatalogItem(New CatalogItem(), New CrossItem(oem, "OE" & oem, "", "", ""), SourceType.SystemCross))
        Next
        result.Add(SysItem(5, "X-5", "Ee", "Bosch", 5))
        result.Sort(SortOrder.Ascending, SortMode.CenaVzestupne, cf, False, Nothing)
        ' The priced items come first in price order. The two cross items follow, and item 2,
        ' priced 0, comes last.
        Assert.Equal({5, 3, 4, 1, -1, -1, 2}, Ids(result))
    End Sub

    <Fact>
    Public Sub DefaultSortPutsStockFirstAndDropsUnwantedItems()
        Dim cf As New WEB2Configuration()
        Dim ss As New StockViewSetting(True)
        ss.Items.Add(New StockItem(1, "1", "Sklad", True, False, 0))
        Dim result As New WebCatalogResult()
        result.Add(SysItem(1, "A", "A", "X", 1))
        result.Add(SysItem(2, "B", "B", "X", 1, 3))
        result.Add(SysItem(3, "C", "C", "X", 1))
        result.Add(SysItem(4, "D", "D", "X", 1))
        result(3).CatalogItem.Priority = -1
        result(4).CatalogItem.Priority = 2

        ' Item 2, with stock in the listed warehouse, comes first. Item 4 has priority 2 and
        ' precedes item 1. Item 3, with priority -1, is removed from the result.
        result.Sort(SortOrder.Ascending, SortMode.Vychozi, cf, ss, 1, False, Nothing)
        Assert.Equal({2, 4, 1}, Ids(result))
    End Sub

    <Fact>
    Public Sub TecDocViewsAndTecDocFilter()
        Dim cf As New WEB2Configuration()
        Dim result As New WebCatalogResult()
        result.Add(TdItem(11, "F11", "Mann", 100))
        result.Add(TdItem(12, "F12", "Mann", 200))
        result.Add(SysItem(5, "S", "S", "X", 1))

        Assert.Equal(2, result.CountTecDocItems)
        Assert.Equal(1, result.CountCatalogItems)
        Dim td As TecDocResult = result.TecDocResult
        Assert.Equal(2, td.Items.Count)
        ' This is the generic id of item 12, the later of the two TecDoc items added.
        Assert.Equal(200, td.GenericArticleID)

        Dim wanted As New TecDocResult()
        wanted.Add(New TecDocItem("F12", "Filtr", 99, 1, "Mann", 1, "F12"))
        ' The wanted article has ArticleID 99 but number F12, and item 12 is kept. The system item
        ' 5 is removed.
        result.FilterApply(wanted, cf, False, Nothing)
        Assert.Equal({12}, Ids(result))
        Assert.Equal(1, result.TecDocResult.Items.Count)
        ' The unfiltered view still holds both TecDoc items after filtering.
        Assert.Equal(2, result.TecDocResultUnfiltered.Items.Count)

        ' The view types set on the result are applied to its items, as item 1 shows.
        result.AlternateViewTypePrice(Enums.PriceViewTypes.ViewEndPrice)
        result.AlternateViewTypeItem(Enums.ItemViewTypes.ElectroProfi)
        Assert.Equal(Enums.PriceViewTypes.ViewEndPrice, result(1).ViewTypePrice)
        Assert.Equal(Enums.ItemViewTypes.ElectroProfi, result(1).ViewTypeItem)
    End Sub

End Class
