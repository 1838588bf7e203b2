' Converts catalog entries between the web-side WebCatalogResult shape and the ElectroCatalogItem
' list held in Items. Loading reads each WebCatalogItem from wcr.Items.Values and copies its
' CatalogItem, CatalogItemDetail, CrossItem and TecDocItem fields into a new ElectroCatalogItem.
' Saving walks Items the other way: it builds fresh WebCatalogItem objects, marks their catalog
' and TecDoc parts valid, tags a source type and passes each one to wcr.AddElectro. The two
' SaveToWRC overloads differ only in where that source type comes from.
Namespace RALMETEC.Electro3

    Public Class ElectroCatalogResult
        ''' <summary>
        ''' Shared state between loading and saving. LoadFromWCR appends to it and both SaveToWRC
        ''' overloads read it. It starts as an empty list, so saving a freshly constructed instance
        ''' adds nothing to wcr.
        ''' </summary>
        Property Items As New List(Of ElectroCatalogItem)
        ''' <summary>
        ''' Nothing in this class assigns it, so it keeps its default unless a caller sets it.
        ''' </summary>
        Property ErrorState As ErrorState

        Sub New()

        End Sub

        ''' <summary>
        ''' Fills Items straight away from wcr. Both wcr and wcr.Items must not be Nothing, because
        ''' LoadFromWCR enumerates them.
        ''' </summary>
        Sub New(wcr As WebCatalogResult)
            LoadFromWCR(wcr)
        End Sub

        ''' <summary>
        ''' Appends one ElectroCatalogItem per entry in wcr.Items.Values, in that collection's
        ''' enumeration order. Items is not cleared first, so loading twice yields each entry twice.
        ''' An empty wcr.Items leaves Items unchanged.
        ''' </summary>
        Sub LoadFromWCR(wcr As WebCatalogResult)
            For Each webItem As WebCatalogItem In wcr.Items.Values
                Dim eItem As New ElectroCatalogItem
                eItem.Item.GroupID = webItem.CatalogItem.IDSkupina
                eItem.Item.GroupCode = webItem.CatalogItem.KodSkupiny
                eItem.Item.GroupCode2 = webItem.CatalogItem.KodSkupiny2
                eItem.Item.HideGroupNumber = webItem.CatalogItem.HideGroupNumber
                ' Names and notes are read directly from the fields here, while saving writes them
                ' through SetName, SetName2, SetNote and SetNote2.
                eItem.Item.Name = webItem.CatalogItem.Nazev
                eItem.Item.Name2 = webItem.CatalogItem.Nazev2
                eItem.Item.Note = webItem.CatalogItem.Popis1
                eItem.Item.Note2 = webItem.CatalogItem.Popis2
                eItem.Item.Mark = webItem.CatalogItem.Znacka
                eItem.Item.MinimumOrder = webItem.CatalogItem.MinimumOrderSize
                eItem.Item.VATRate = webItem.CatalogItem.DPHSazba
                eItem.Item.VATRateID = webItem.CatalogItem.IDDph
                eItem.Item.StateInfo = webItem.CatalogItem.StateInfo

                eItem.ItemDetail.GroupID = webItem.CatalogItemDetail.IDSkupina
                eItem.ItemDetail.ProductID = webItem.CatalogItemDetail.IDProdukt
                eItem.ItemDetail.ProductCode = webItem.CatalogItemDetail.KodProduktu
                eItem.ItemDetail.ProductMark = webItem.CatalogItemDetail.Dodavatel
                eItem.ItemDetail.HideNotOnStock = webItem.CatalogItemDetail.SkrytPokudNeniSkladem

                eItem.CrossItem.OEMID = webItem.CrossItem.IDOem
                eItem.CrossItem.OEMCode = webItem.CrossItem.KodOem
                eItem.CrossItem.Name = webItem.CrossItem.Nazev
                eItem.CrossItem.Mark = webItem.CrossItem.Znacka

                eItem.TecDocItem.CodePair = webItem.TecDocItem.ArticleNo
                eItem.TecDocItem.BrandID = webItem.TecDocItem.BrandID
                Items.Add(eItem)
            Next
        End Sub
        ''' <summary>
        ''' Copies every entry in Items into wcr as a new WebCatalogItem tagged Allstar. It returns
        ''' the same wcr instance it was given, so the caller may ignore the return value.
        ''' </summary>
        Function SaveToWRC(wcr As WebCatalogResult)
            For Each eItem As ElectroCatalogItem In Items
                Dim webItem As New WebCatalogItem
                webItem.CatalogItem.IDSkupina = eItem.Item.GroupID
                webItem.CatalogItem.KodSkupiny = eItem.Item.GroupCode
                webItem.CatalogItem.KodSkupiny2 = eItem.Item.GroupCode2
                webItem.CatalogItem.HideGroupNumber = eItem.Item.HideGroupNumber
                webItem.CatalogItem.SetName(eItem.Item.Name)
                webItem.CatalogItem.SetName2(eItem.Item.Name2)
                webItem.CatalogItem.SetNote(eItem.Item.Note)
                webItem.CatalogItem.SetNote2(eItem.Item.Note2)
                webItem.CatalogItem.Znacka = eItem.Item.Mark
                webItem.CatalogItem.MinimumOrderSize = eItem.Item.MinimumOrder
                webItem.CatalogItem.DPHSazba = eItem.Item.VATRate
                webItem.CatalogItem.IDDph = eItem.Item.VATRateID
                webItem.CatalogItem.StateInfo = eItem.Item.StateInfo
                ' The catalog part is explicitly marked valid, as is the TecDoc part below,
                ' whatever values were copied in.
                webItem.CatalogItem.SetValidity(True)

                webItem.CatalogItemDetail.IDSkupina = eItem.ItemDetail.GroupID
                webItem.CatalogItemDetail.IDProdukt = eItem.ItemDetail.ProductID
                webItem.CatalogItemDetail.KodProduktu = eItem.ItemDetail.ProductCode
                webItem.CatalogItemDetail.Dodavatel = eItem.ItemDetail.ProductMark
                webItem.CatalogItemDetail.SkrytPokudNeniSkladem = eItem.ItemDetail.HideNotOnStock

                ' CrossItem is replaced by a newly constructed one. Its fourth constructor
                ' argument has no counterpart in eItem.CrossItem and is passed as an empty string.
                Dim crossItem As New CrossItem(eItem.CrossItem.OEMID, eItem.CrossItem.OEMCode, eItem.CrossItem.Name, "", eItem.CrossItem.Mark)
                webItem.CrossItem = crossItem

                webItem.TecDocItem.ArticleNo = eItem.TecDocItem.CodePair
                webItem.TecDocItem.BrandID = eItem.TecDocItem.BrandID
                webItem.TecDocItem.SetValidity(True)

                webItem.ItemSourceType = WebCatalogItem.WebCatalogItemSourceType.Allstar

                ' Items are added one by one as they are built, so wcr receives them in the order
                ' of Items.
                wcr.AddElectro(webItem)
            Next
            Return wcr
        End Function
        ''' <summary>
        ''' Does the same copy as the overload above, except that the caller chooses the source type
        ''' stamped on every item. Passing Allstar matches the one-argument version.
        ''' </summary>
        Function SaveToWRC(wcr As WebCatalogResult, itemSource As WebCatalogItem.WebCatalogItemSourceType)
            For Each eItem As ElectroCatalogItem In Items
                Dim webItem As New WebCatalogItem
                webItem.CatalogItem.IDSkupina = eItem.Item.GroupID
                webItem.CatalogItem.KodSkupiny = eItem.Item.GroupCode
                webItem.CatalogItem.KodSkupiny2 = eItem.Item.GroupCode2
                webItem.CatalogItem.HideGroupNumber = eItem.Item.HideGroupNumber
                webItem.CatalogItem.SetName(eItem.Item.Name)
                webItem.CatalogItem.SetName2(eItem.Item.Name2)
                webItem.CatalogItem.SetNote(eItem.Item.Note)
                webItem.CatalogItem.SetNote2(eItem.Item.Note2)
                webItem.CatalogItem.Znacka = eItem.Item.Mark
                webItem.CatalogItem.MinimumOrderSize = eItem.Item.MinimumOrder
                webItem.CatalogItem.DPHSazba = eItem.Item.VATRate
                webItem.CatalogItem.IDDph = eItem.Item.VATRateID
                webItem.CatalogItem.StateInfo = eItem.Item.StateInfo
                webItem.CatalogItem.SetValidity(True)

                webItem.CatalogItemDetail.IDSkupina = eItem.ItemDetail.GroupID
                webItem.CatalogItemDetail.IDProdukt = eItem.ItemDetail.ProductID
                webItem.CatalogItemDetail.KodProduktu = eItem.ItemDetail.ProductCode
                webItem.CatalogItemDetail.Dodavatel = eItem.ItemDetail.ProductMark
                webItem.CatalogItemDetail.SkrytPokudNeniSkladem = eItem.ItemDetail.HideNotOnStock

                Dim crossItem As New CrossItem(eItem.CrossItem.OEMID, eItem.CrossItem.OEMCode, eItem.CrossItem.Name, "", eItem.CrossItem.Mark)
                webItem.CrossItem = crossItem

                webItem.TecDocItem.ArticleNo = eItem.TecDocItem.CodePair
                webItem.TecDocItem.BrandID = eItem.TecDocItem.BrandID
                webItem.TecDocItem.SetValidity(True)

                webItem.ItemSourceType = itemSource

                wcr.AddElectro(webItem)
            Next
            Return wcr
        End Function
    End Class
End Namespace
