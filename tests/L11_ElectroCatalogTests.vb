Imports InterfaceDefinition.RALMETEC
Imports ElectroCatalogResult = InterfaceDefinition.RALMETEC.Electro3.ElectroCatalogResult
Imports ElectroCatalogItem = InterfaceDefinition.RALMETEC.Electro3.ElectroCatalogItem
Imports Xunit
Imports ElType = InterfaceDefinition.Enums.ElectroItemType
Imports Src = InterfaceDefinition.RALMETEC.WebCatalogItem.WebCatalogItemSourceType

''' <summary>
''' L11: ElectroCatalogResult reads a WebCatalogResult and writes its items back into one; the
''' electro items build their keys and the lists map system and OE numbers to those keys.
''' </summary>
Public Class L11_ElectroCatalogTests

    ''' <summary>
    ''' Builds one web catalog item with catalog, cross and detail parts, source type SystemCross,
    ''' TecDoc article number and brand id 30, added through AddElectro; each call returns a fresh
    ''' result, so two calls give equal but separate items.
    ''' </summary>
    Private Shared Function SourceResult() As WebCatalogResult
        Dim ci As New CatalogItem(45, "STR-45", "Startér", "Starter 12V", "Bosch", "pozn", "pozn2", True, 2, 21.0, 0,
                                  CatalogItem.ItemStateInfoOptions.NewItem, CatalogItem.ItemReturnInfoOptions._Default, 2.5)
        Dim w As New WebCatalogItem(ci, New CrossItem(7, "OE-7", "Cross", "Cross 2", "VW"), Src.SystemCross)
        w.CatalogItemDetail = New CatalogItemDetail(45, 900, "STR-45", "P-900", 3, "BOS", True, 0)
        w.TecDocItem.ArticleNo = "0 001 107 017"
        w.TecDocItem.BrandID = 30
        Dim wcr As New WebCatalogResult
        wcr.AddElectro(w)
        Return wcr
    End Function

    <Fact>
    Public Sub ItemsRoundTripThroughTheElectroResult()
        ' The constructor copies the source into Items; ids and flags come out as text ("45",
        ' "True", "900"), while VATRate and MinimumOrder stay numeric, and the TecDoc article
        ' number lands in CodePair.
        Dim e As New ElectroCatalogResult(SourceResult())
        Assert.Single(e.Items)
        Dim it As ElectroCatalogItem = e.Items(0)
        Assert.Equal("45", it.Item.GroupID)
        Assert.Equal("Starter 12V", it.Item.Name2)
        Assert.Equal("True", it.Item.HideGroupNumber)
        Assert.Equal(21, it.Item.VATRate)
        Assert.Equal(2.5, it.Item.MinimumOrder)
        Assert.Equal("900", it.ItemDetail.ProductID)
        Assert.Equal("BOS", it.ItemDetail.ProductMark)
        Assert.Equal("7", it.CrossItem.OEMID)
        Assert.Equal("0 001 107 017", it.TecDocItem.CodePair)

        Dim back As New WebCatalogResult
        ' SaveToWRC fills the result it is given and returns that same object; without a source
        ' type argument, the written item's source type is Allstar.
        Assert.Same(back, e.SaveToWRC(back))
        ' The written key joins product id, group id and cross id: 900, 45 and 7 give
        ' "ID_900_45_7".
        Dim w As WebCatalogItem = back.Items("ID_900_45_7")
        Assert.Equal(Src.Allstar, w.ItemSourceType)
        Assert.True(w.CatalogItem.Valid)
        Assert.Equal("Startér", w.CatalogItem.Nazev)
        Assert.Equal("pozn2", w.CatalogItem.Popis2)
        Assert.Equal(CatalogItem.ItemStateInfoOptions.NewItem, w.CatalogItem.StateInfo)
        Assert.Equal("P-900", w.CatalogItemDetail.KodProduktu)
        Assert.True(w.CatalogItemDetail.SkrytPokudNeniSkladem)
        Assert.True(w.CrossItem.Valid)
        Assert.Equal("OE-7", w.CrossItem.KodOem)
        Assert.Equal("", w.CrossItem.Nazev2)
        Assert.True(w.TecDocItem.Valid)
        Assert.Equal(30, w.TecDocItem.BrandID)
    End Sub

    <Fact>
    Public Sub SaveWithSourceTypeAndLoadAppends()
        Dim e As New ElectroCatalogResult(SourceResult())
        ' LoadFromWCR appends to the existing items rather than replacing them.
        e.LoadFromWCR(SourceResult())
        Assert.Equal(2, e.Items.Count)

        ' Both items produce the key "ID_900_45_7", so the written result holds one entry; passing
        ' SystemCross sets the source type, and the TecDocAllways number then reads the cross OE
        ' code.
        Dim back As WebCatalogResult = e.SaveToWRC(New WebCatalogResult, Src.SystemCross)
        Assert.Equal(1, back.Count)   ' both items carry the same key
        Assert.Equal("OE-7", back.Items("ID_900_45_7").Number(InterfaceDefinition.Enums.PriorizedInformationSources.TecDocAllways))

        ' An item whose ids were never set (empty text) cannot be written back.
        Dim bare As New ElectroCatalogResult
        bare.Items.Add(New ElectroCatalogItem)
        Assert.ThrowsAny(Of SystemException)(Function() bare.SaveToWRC(New WebCatalogResult))   ' cast or overflow, by culture
    End Sub

    <Fact>
    Public Sub ElectroItemKeysAndSystemItemLists()
        ' Keys are type number, code and id: Group gives "1_", Product "2_" and OE "0_".
        ' ItemTypeText is "OE" for OE items and empty for a group.
        Dim grp As New ElectroItem(ElType.Group, 7, "X1", "", "Group", "B", 0)
        Assert.Equal("1_X1_7", grp.Key)
        Assert.Equal("", grp.ItemTypeText)
        Assert.Equal("OE", New ElectroItem(ElType.OE, 1, "O", "", "", "", 0).ItemTypeText)

        Dim l As New ElectroItemsList
        For Each i In {grp, New ElectroItem(ElType.Group, 8, "X1", "", "", "B", 0),
                       New ElectroItem(ElType.Product, 9, "X1", "", "", "B", 0), New ElectroItem(ElType.OE, 1, "X1", "", "", "B", 0)}
            l.Add(i.Key, i)
        Next
        ' SystemItems maps "G_" or "P_" plus code, "|" and brand to the item key and leaves out OE
        ' items, so two groups with the same code and brand share one entry.
        Dim sys = l.SystemItems
        Assert.Equal(2, sys.Count)
        Assert.Equal("1_X1_7", sys("G_X1|B"))   ' first in key order wins
        Assert.Equal("2_X1_9", sys("P_X1|B"))

        ' A ResultCode of -1 makes the result empty and not OK.
        Dim r As New ElectroItemsListResult With {.ResultCode = -1}
        Assert.True(r.IsEmpty)
        Assert.False(r.IsOK)
    End Sub

    <Fact>
    Public Sub ElectroAndElectro2ListsSplitSystemAndOeItems()
        ' Electro.ItemsList splits the same way: OE items go to OeItems under "OE_" plus code, "|"
        ' and brand, listed in key order, so Audi comes before VW although VW was added first.
        Dim l As New Electro.ItemsList
        For Each i In {New Electro.Item(ElType.OE, 3, "A1", "", "", "VW", 0), New Electro.Item(ElType.OE, 4, "A1", "", "", "Audi", 0),
                       New Electro.Item(ElType.Product, 5, "P1", "", "", "B", 0)}
            l.Add(i.Key, i)
        Next
        Assert.Equal({"OE_A1|Audi", "OE_A1|VW"}, l.OeItems.Keys.ToArray())
        Assert.Equal("0_A1_3", l.OeItems("OE_A1|VW"))
        Assert.Equal("2_P1_5", l.SystemItems("P_P1|B"))
        Assert.Single(l.SystemItems)

        ' Electro2.ItemsList uses the same key formats, and its default property finds an item by
        ' its key.
        Dim l2 As New Electro2.ItemsList
        For Each i In {New Electro2.Item(ElType.Group, 2, "G", "", "", "B", 0), New Electro2.Item(ElType.OE, 3, "G", "", "", "B", 0)}
            l2.Add(i.Key, i)
        Next
        Assert.Equal("1_G_2", l2.SystemItems("G_G|B"))
        Assert.Equal("0_G_3", l2.OeItems("OE_G|B"))
        Assert.Equal("OE", l2("0_G_3").ItemTypeText)
    End Sub

End Class
