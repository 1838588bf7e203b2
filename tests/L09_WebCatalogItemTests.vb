Imports InterfaceDefinition.RALMETEC
Imports Xunit
Imports Src = InterfaceDefinition.RALMETEC.WebCatalogItem.WebCatalogItemSourceType
Imports Prio = InterfaceDefinition.Enums.PriorizedInformationSources

''' <summary>
''' L9: WebCatalogItem gives number, brand and name by source type and priority; CrossItemList
''' keeps one cross per OEM id.
''' </summary>
Public Class L09_WebCatalogItemTests

    Private Shared Function Own(code As String, name As String, name2 As String, brand As String) As CatalogItem
        Return New CatalogItem(45, code, name, name2, brand, "", "", False, 1, 21, 0,
                               CatalogItem.ItemStateInfoOptions._NA, CatalogItem.ItemReturnInfoOptions._Default, 1)
    End Function

    Private Shared Function Td(Optional name As String = "Brake Pad Set") As TecDocItem
        Return New TecDocItem(" 0 986 424 795 ", name, 123, 5, 30, " BOSCH ", 1, 2, 3, 402)
    End Function

    <Fact>
    Public Sub TecDocItemShowsOwnOrTecDocDataByPriority()
        Dim w As New WebCatalogItem(Td(), Own(" AB-100 ", "Destičky brzdové", "", " Ixl "), Src.TecDoc)

        Assert.Equal("AB-100", w.Number(Prio.SystemIfExistElseTecDoc))
        Assert.Equal("0 986 424 795", w.Number(Prio.TecDocAllways))
        Assert.Equal("Ixl", w.Brand(Prio.SystemIfExistElseTecDoc))
        Assert.Equal("BOSCH", w.Brand(Prio.TecDocAllways))
        Assert.Equal("Destičky brzdové", w.Name(Prio.SystemIfExistElseTecDoc))
        ' The group does not ask for its own name, so TecDoc priority keeps the TecDoc name.
        Assert.Equal("Brake Pad Set", w.Name(Prio.TecDocAllways))
        Assert.Equal("ID_123_45_-1", w.ID)
        Assert.Equal(w.ID, w.GetItemKey())
    End Sub

    <Fact>
    Public Sub TecDocSourceFallsBackWhenOwnDataIsMissing()
        ' Invalid own item: number and name come from TecDoc even with system priority.
        Dim noOwn As New WebCatalogItem(Td(), New CatalogItem(), Src.TecDoc)
        Assert.Equal("0 986 424 795", noOwn.Number(Prio.SystemIfExistElseTecDoc))
        Assert.Equal("Brake Pad Set", noOwn.Name(Prio.SystemIfExistElseTecDoc))

        ' Valid own item with an empty brand and name: TecDoc brand and name.
        Dim empty As New WebCatalogItem(Td(), Own("X1", "", "", ""), Src.TecDoc)
        Assert.Equal("BOSCH", empty.Brand(Prio.SystemIfExistElseTecDoc))
        Assert.Equal("Brake Pad Set", empty.Name(Prio.SystemIfExistElseTecDoc))

        ' A group that shows its own name does so under TecDoc priority too; GetName tries Nazev2 first.
        Dim ci As CatalogItem = Own("X1", " Vlastní ", " Druhý ", "")
        ci.ZobrazNazevSkupiny = True
        Dim grp As New WebCatalogItem(Td(), ci, Src.TecDoc)
        Assert.Equal("Vlastní", grp.Name(Prio.TecDocAllways))
        Assert.Equal("Druhý", grp.GetName(Prio.TecDocAllways))

        ' Post-cross items and invalid TecDoc items take the own name, or "" without one.
        Dim post As New WebCatalogItem(Td(), Own("X1", "Vlastní", "", ""), Src.TecDoc) With {.IsPostCross = True}
        Assert.Equal("Vlastní", post.Name(Prio.TecDocAllways))
        Assert.Equal("", New WebCatalogItem(New TecDocItem(), New CatalogItem(), Src.TecDoc).Name(Prio.TecDocAllways))
    End Sub

    <Fact>
    Public Sub NameFunctionUsesTecDocNameForPostCrossUnlessSystemNamesAreDefault()
        Dim w As New WebCatalogItem(Td(), Own("X1", "Vlastní", "", ""), Src.TecDoc) With {.IsPostCross = True}
        Assert.Equal("Brake Pad Set", w.NameFunction(Prio.TecDocAllways, False))
        Assert.Equal("Vlastní", w.NameFunction(Prio.TecDocAllways, True))
    End Sub

    <Fact>
    Public Sub SystemCrossPrefersAValidCross()
        Dim cross As New CrossItem(7, " OE-77 ", "Cross name", "", " VW ")
        Dim w As New WebCatalogItem(New CatalogItem(), cross, Src.SystemCross)
        Assert.Equal("OE-77", w.Number(Prio.SystemIfExistElseTecDoc))
        Assert.Equal("VW", w.Brand(Prio.SystemIfExistElseTecDoc))
        Assert.Equal("Cross name", w.Name(Prio.SystemIfExistElseTecDoc))
        Assert.Equal("ID_-1_-1_7", w.ID)

        ' An empty cross leaves own code, brand and name.
        Dim ownOnly As New WebCatalogItem(Own(" S-1 ", "Own", "", "Ixl"), New CrossItem(), Src.SystemCross)
        Assert.Equal("S-1", ownOnly.Number(Prio.TecDocAllways))
        Assert.Equal("Ixl", ownOnly.Brand(Prio.TecDocAllways))
        Assert.Equal("Own", ownOnly.Name(Prio.TecDocAllways))
    End Sub

    <Fact>
    Public Sub OtherSourcesFollowTheirOwnRules()
        ' ACI, Karosarsky and Alrerex: own code when valid, else the TecDoc number.
        For Each s As Src In {Src.ACI, Src.Karosarsky, Src.Alrerex}
            Assert.Equal("S-1", New WebCatalogItem(Td(), Own("S-1", "Own", "", "Ixl"), s).Number(Prio.TecDocAllways))
            Assert.Equal("0 986 424 795", New WebCatalogItem(Td(), New CatalogItem(), s).Number(Prio.TecDocAllways))
            Assert.Equal("Brake Pad Set", New WebCatalogItem(Td(), New CatalogItem(), s).Name(Prio.TecDocAllways))
        Next
        ' Alrerex always shows the TecDoc brand, ACI the own one.
        Assert.Equal("BOSCH", New WebCatalogItem(Td(), Own("S-1", "Own", "", "Ixl"), Src.Alrerex).Brand(Prio.SystemIfExistElseTecDoc))
        Assert.Equal("Ixl", New WebCatalogItem(Td(), Own("S-1", "Own", "", "Ixl"), Src.ACI).Brand(Prio.TecDocAllways))

        ' System: own brand; Allstar and an item without a source: own code and an empty brand.
        Assert.Equal("Ixl", New WebCatalogItem(Own("S-1", "Own", "", " Ixl "), Src.System).Brand(Prio.TecDocAllways))
        Dim allstar As New WebCatalogItem(Own(" S-1 ", "Own", "", "Ixl"), Src.Allstar)
        Assert.Equal("S-1", allstar.Number(Prio.TecDocAllways))
        Assert.Equal("", allstar.Brand(Prio.TecDocAllways))
        Dim na As New WebCatalogItem(Own("S-2", "Own", "", "Ixl"))
        Assert.Equal("S-2", na.Number(Prio.SystemIfExistElseTecDoc))
        Assert.Equal("", na.Brand(Prio.SystemIfExistElseTecDoc))
        Assert.Equal("Own", na.Name(Prio.SystemIfExistElseTecDoc))
    End Sub

    <Fact>
    Public Sub ItemKeyIsEmptyWhenTheTecDocPartIsMissing()
        Dim w As New WebCatalogItem(Td(), Own("S-1", "Own", "", ""), Src.TecDoc)
        w.SetTecDocItem(Nothing)
        Assert.Equal("", w.GetItemKey())
        Assert.Throws(Of NullReferenceException)(Function() w.ID)
    End Sub

    <Fact>
    Public Sub CrossItemListKeepsTheFirstCrossPerOemId()
        Dim l As New CrossItemList
        l.Add(New CrossItem(7, "OE-7", "First", "", "VW"))
        l.Add(New CrossItem(7, "OE-7b", "Second", "", "VW"))
        l.Add(New CrossItem(9, "OE-9", "Nine", "", "Audi"))
        l.Add(CObj("not a cross"))

        Assert.Equal(2, l.Count)
        Assert.Equal("First", l(1).Nazev)
        Assert.Equal("Nine", l(2).Nazev)
        Assert.Equal("OE-9", l.ItemByID(9).KodOem)
        Dim missing As CrossItem = l.ItemByID(8)
        Assert.False(missing.Valid)
        Assert.Equal(-1, missing.IDOem)
        Dim ids As New List(Of Integer)
        For Each c As CrossItem In l
            ids.Add(c.IDOem)
        Next
        Assert.Equal({7, 9}, ids)
    End Sub

End Class
