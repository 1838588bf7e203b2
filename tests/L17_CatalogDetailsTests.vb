Imports InterfaceDefinition.Mobile.Products
Imports InterfaceDefinition.RALMETEC
Imports InterfaceDefinition.RALMETECAdministrator
Imports InterfaceDefinition.RALMETECLaximo
Imports Xunit

''' <summary>
''' L17: product detail lists (one per group, or every product with a per-group sub list that hides
''' products out of stock when asked), image id lists, favorites, Laximo units and results,
''' discount names as HTML and the mobile product sort.
''' </summary>
Public Class L17_CatalogDetailsTests

    ''' <summary>
    ''' Builds catalog detail lists from items made by Detail, then checks how each list stores,
    ''' indexes and filters them. Detail puts a stock entry under key 1 in StavySkladu.Sklady only
    ''' when stock is nonzero and always sets the supplier amount, so the hide flag can be tested
    ''' against no stock, supplier stock and own stock. Further tests cover image ID and favorite
    ''' lists, Laximo image urls and code lookup, discount names as HTML and the mobile product
    ''' sort.
    ''' </summary>
    Private Shared Function Detail(group As Integer, product As Integer, hide As Boolean, Optional stock As Double = 0, Optional supplier As Double = 0) As CatalogItemDetail
        Dim d As New CatalogItemDetail(group, product, "G" & group, "P" & product, "BOS", hide, 0)
        If stock <> 0 Then d.StavySkladu.Sklady.Add(1, stock)
        d.StavySkladu.Sklad_Dodavatel_Dispozice = supplier
        Return d
    End Function

    <Fact>
    Public Sub SubListShowsAGroupsProductsHidingThoseOutOfStock()
        Dim l As New CatalogItemDetailResult_FullList
        ' In group 12, product 346 is hidden with no stock, 347 has only supplier stock and 348
        ' has its own stock; the last item repeats 12/345 and is dropped, so 6 adds give 5 items.
        For Each d In {Detail(12, 345, False), Detail(12, 346, True), Detail(12, 347, True, supplier:=2), Detail(12, 348, True, stock:=1),
                       Detail(2, 1, False), Detail(12, 345, True)}
            l.Add(d)
        Next
        Assert.Equal(5, l.Count)

        Dim s As CatalogItemDetailResult_FullList = l.SubList(12)
        ' Only 346 is left out, so either kind of stock keeps a hidden product listed.
        Assert.Equal({345, 347, 348}, s.Items.Select(Function(d) d.IDProdukt).ToArray())
        Assert.False(s.ItemByID(12, 345).SkrytPokudNeniSkladem)   ' the first one added was kept
        Assert.Equal(0, l.SubList(99).Count)
    End Sub

    <Fact>
    Public Sub FullListIsOneBasedInKeyTextOrder()
        Dim l As New CatalogItemDetailResult_FullList
        l.Add(Detail(2, 1, False))
        l.Add(Detail(12, 345, False))
        Assert.Equal(12, l(1).IDSkupina)   ' "12_KEY_345" sorts before "2_KEY_1"
        Assert.Equal(2, l(2).IDSkupina)
        Assert.ThrowsAny(Of ArgumentOutOfRangeException)(Function() l(0))
        Assert.Throws(Of KeyNotFoundException)(Function() l.ItemByID(2, 2))
        ' Clearing the Items collection does not change Count.
        l.Items.Clear()
        Assert.Equal(2, l.Count)
    End Sub

    <Fact>
    Public Sub PriorizedListKeepsTheFirstProductPerGroup()
        Dim p As New CatalogItemDetailResult_Priorized
        p.Add(Detail(12, 345, False))
        ' A second product in group 12 is ignored: one product per group, the first added.
        p.Add(Detail(12, 999, False))
        p.Add(Detail(3, 7, False))
        Assert.Equal(2, p.Count)
        Assert.Equal(345, p(1).IDProdukt)
        Assert.Equal(7, p.ItemByIDSkupina(3).IDProdukt)
        ' A missing group gives an item with group -1 rather than Nothing.
        Assert.Equal(-1, p.ItemByIDSkupina(4).IDSkupina)
    End Sub

    <Fact>
    Public Sub ImagesAndFavorites()
        Dim imgs As New CatalogItemImageList(12)
        ' The repeated 30 is dropped, and insertion order is kept rather than numeric order.
        For Each id In {30, 10, 30, 20}
            imgs.Add(id)
        Next
        Assert.Equal(3, imgs.Count)
        Assert.Equal({30, 10, 20}, {imgs(1), imgs(2), imgs(3)})

        Dim img As New CatalogItemImage(5) With {.RelPath = "img/5.jpg"}
        ' A relative path alone does not make the image valid; Valid turns true once AbsPath is
        ' set.
        Assert.False(img.Valid)
        img.AbsPath = "/srv/img/5.jpg"
        Assert.True(img.Valid)

        Dim f As New FavoritesList(1)
        f.Add(40, New FavoriteItem(40, "Octavia"))
        f.Add(7, New FavoriteItem(7, "Golf"))
        ' Keys come back in ascending order although 40 was added first.
        Assert.Equal({7, 40}, f.ToListOfInt().ToArray())
        Assert.Throws(Of ArgumentException)(Sub() f.Add(7, New FavoriteItem(7, "again")))
    End Sub

    <Fact>
    Public Sub LaximoUnitsUseHttpsAndResultsFindItemsByCode()
        ' The scheme becomes https whatever its case, while the host keeps its case.
        Assert.Equal("https://Img.Example.test/unit/A.png", New LaximoUnit(1, "U1", "Unit", "HTTP://Img.Example.test/unit/A.png", "ssd").ImageUrl)
        Assert.Equal("https://Img.test/B.png", New LaximoUnit(1, "U1", "Unit", "https://Img.test/B.png", "ssd").ImageUrl)
        ' The longer constructor takes the note before the url, the reverse of the short form.
        Dim u As New LaximoUnit(2, "U2", "Unit", "note", "http://x/y", "ssd", New List(Of LaximoDetail), Nothing)
        Assert.Equal("https://x/y", u.ImageUrl)
        Assert.Equal("note", u.Note)
        Assert.Throws(Of NullReferenceException)(Function() New LaximoUnit(1, "U", "N", Nothing, "s"))

        Dim r As New LaximoResult("OE-1", "Toyota")
        r.Items.Add(New LaximoItem("A1", "Denso", 5, "Filtr", 1))
        r.Items.Add(New LaximoItem("A1", "Other", 6, "Filtr 2", 1))
        ' Of two items with code A1, the first added is returned; the lookup is case sensitive, so
        ' "a1" finds nothing.
        Assert.Equal("Denso", r.GetItemByCode("A1").Brand)
        Assert.Null(r.GetItemByCode("a1"))
    End Sub

    <Fact>
    Public Sub DiscountNamesEscapeOnlyTheLessThanSign()
        Dim d As New DiscountItem(1, InterfaceDefinition.Produkty.Enums.UrovenSkladu._unknown, "Sleva <10 % & ""víc"" >", 0)
        ' Only < is replaced; &, quotes and > pass through, and a Nothing name gives an empty
        ' result.
        Assert.Equal("Sleva &lt;10 % & ""víc"" >", d.NameHtml)
        d.Name = Nothing
        Assert.Equal("", d.NameHtml)
        Dim v As New DiscountItemInclValue(2, InterfaceDefinition.Produkty.Enums.UrovenSkladu._unknown, "A<B<C", 5.0)
        Assert.Equal("A&lt;B&lt;C", v.PathHtml)
        Assert.Equal(5.0, v.Discount)
        v.Path = Nothing
        Assert.Equal("", v.PathHtml)
    End Sub

    <Fact>
    Public Sub MobileProductsSortByCodeDescending()
        Dim mk = Function(code As String) New ProductItem("W", 1, 1, code, "n", "b", 1, 1, 1, 0, 21, "CZK", Nothing, Nothing, Nothing, "")
        Dim l As New ProductList
        l.Items.AddRange({mk("A10"), mk("a1"), mk("B2"), mk(Nothing)})
        l.Sort()
        ' The order matches a descending comparison by character code, with a (97) above B (66)
        ' above A (65) and the Nothing code last.
        Assert.Equal({"a1", "B2", "A10", Nothing}, l.Items.Select(Function(p) p.Code).ToArray())
    End Sub

End Class
