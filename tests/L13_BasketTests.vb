Imports System.Globalization
Imports System.Threading
Imports System.Xml
Imports InterfaceDefinition.RALMETEC
Imports InterfaceDefinition.RALMETECBasket
Imports InterfaceDefinition.RALMETECCurrency
Imports Xunit

''' <summary>
''' L13: the basket keeps ordinary and bonus items apart, groups ordinary items by the search they
''' came from, prices items with VAT, and BasketInfo writes its totals as XML.
''' </summary>
Public Class L13_BasketTests

    ''' <summary>
    ''' Line marks bonus texts with "b" and gives the item a history descriptor whose text is
    ''' "Search " plus the key, or an empty text when there is no key.
    ''' </summary>
    Private Shared Function Line(id As Integer, Optional bonus As Boolean = False, Optional historyKey As String = "") As BasketItem
        Return New BasketItem With {.ID = id, .AkcniBonus = bonus, .Text = "item " & id & If(bonus, "b", ""),
                                    .HistoryInfo = New SearchHistoryItemDescriptor(historyKey, If(historyKey = "", "", "Search " & historyKey))}
    End Function

    <Fact>
    Public Sub BasketKeepsOrdinaryAndBonusItemsAndTheirSearchGroups()
        Dim b As New BasketContent
        ' Ordinary and bonus items are kept apart: ordinary 10 and bonus 10 both stay, while the
        ' second ordinary 2 is dropped; Items lists ordinary items in insertion order, then bonus
        ' items.
        For Each i In {Line(10, historyKey:="HKEY_A"), Line(2), Line(10, bonus:=True), Line(3, historyKey:="hkey_a"), Line(2, historyKey:="HKEY_B")}
            b.Add(i)
        Next

        Assert.Equal(4, b.Count)
        Assert.Equal({"item 10", "item 2", "item 3", "item 10b"}, b.Items.Select(Function(i) i.Text).ToArray())
        ' Lookup by id returns the ordinary item before the bonus one with the same id.
        Assert.Equal("item 10", b(10).Text)
        Assert.Null(b(99))
        ' Groups: HKEY_A (HKEY_a matches it, keys ignore case) and the no-group entry.
        Assert.Equal(2, b.DescriptionGroupsCount)
        ' DescriptionGroup by position is one-based, and the no-group entry shows the default text
        ' passed by the caller, as does a lookup by the key "NOGROUP_KEY".
        Assert.Equal("Search HKEY_A", b.DescriptionGroup(1, "Other").HistoryDesc)
        Assert.Equal("Other", b.DescriptionGroup(2, "Other").HistoryDesc)
        Assert.Equal("Bez skupiny", b.DescriptionGroup("NOGROUP_KEY", "Bez skupiny").HistoryDesc)

        ' RemoveByID removes the ordinary item first, then the bonus item with the same id, and
        ' returns False once neither is left.
        Assert.True(b.RemoveByID(10))
        Assert.Equal("item 10b", b(10).Text)
        Assert.True(b.RemoveByID(10))
        Assert.False(b.RemoveByID(10))
        Assert.Equal(2, b.Count)
    End Sub

    <Fact>
    Public Sub AciItemsListsEachItemOnce()
        Dim b As New BasketContent
        For Each i In {Line(1), Line(2), Line(3, bonus:=True)}
            b.Add(i)
        Next
        ' AciItems yields ordinary items, then bonus items, each once.
        Assert.Equal({1, 2, 3}, b.AciItems.Select(Function(i) i.ID).ToArray())
    End Sub

    <Fact>
    Public Sub ItemPricesAddVatAndStockNeverReadsNegative()
        Dim i As New BasketItem With {.Cena_MJ = 100, .Cena_MJ_Cizi = 4, .DPHSazba = 21, .MnozstviSkladem = -3, .MnozstviSklademX = 5}
        ' Prices with VAT are price × (1 + rate / 100): 100 gives 121 and 4 gives 4.84.
        Assert.Equal(121.0, i.Cena_MJ_sDPH, 6)
        Assert.Equal(4.84, i.Cena_MJ_sDPH_Cizi, 6)
        ' A negative MnozstviSkladem reads back as 0, while MnozstviSklademX returns the value it
        ' was given.
        Assert.Equal(0.0, i.MnozstviSkladem)
        Assert.Equal(5.0, i.MnozstviSklademX)
    End Sub

    <Fact>
    Public Sub BasketInfoWritesRoundedTotalsWithAPointInAnyCulture()
        Dim saved As CultureInfo = Thread.CurrentThread.CurrentCulture
        ' Czech culture uses a decimal comma, so this shows that ToXml formats numbers without
        ' regard to the current culture.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("cs-CZ")
        Try
            Dim info As New BasketInfo With {
                .ItemsCount = 3, .ItemsPrice = 1234.567, .ItemsPriceInclVAT = 0.125, .ItemsPriceTotal = 10,
                .Kurz = 25.1234,
                .ItemsCurrencyDefault = New CurrencyInfo With {.ID = 1, .Nazev = "Koruna", .Symbol = "Kč", .Zkratka = "CZK"},
                .ItemsCurrencyPayment = New CurrencyInfo With {.ID = 2, .Nazev = "Euro", .Symbol = "€", .Zkratka = "EUR"}}
            Dim doc As New XmlDocument
            Dim e As XmlElement = info.ToXml(doc)

            Assert.Equal("BasketInfo", e.Name)
            Assert.Null(doc.DocumentElement)   ' created, not attached
            Assert.Equal("3", e("ItemsCount").InnerText)
            ' Prices are written with two decimals: 1234.567 gives 1234.57 and 0.125 gives 0.12,
            ' so an exact midpoint is not rounded up; an unset price in the payment currency is
            ' written as "0", and the exchange rate keeps four decimals.
            Assert.Equal("1234.57", e("ItemsPrice").InnerText)
            Assert.Equal("0.12", e("ItemsPriceInclVAT").InnerText)
            Assert.Equal("10", e("ItemsPriceTotal").InnerText)
            Assert.Equal("0", e("ItemsPriceInPaymentCurrency").InnerText)
            Assert.Equal("25.1234", e("ExRate").InnerText)
            Assert.Equal("CZK", e("ItemsCurrencyDefault")("ShortName").InnerText)
            Assert.Equal("2", e("ItemsCurrencyPayment")("ID").InnerText)
            Assert.Equal("€", e("ItemsCurrencyPayment")("Symbol").InnerText)
            Assert.Equal(12, e.ChildNodes.Count)
        Finally
            Thread.CurrentThread.CurrentCulture = saved
        End Try
    End Sub

    <Fact>
    Public Sub BasketInfoNeedsBothCurrencies()
        ' Only the default currency is set, and ToXml throws NullReferenceException when the
        ' payment currency is missing.
        Dim info As New BasketInfo With {.ItemsCurrencyDefault = New CurrencyInfo}
        Assert.Throws(Of NullReferenceException)(Function() info.ToXml(New XmlDocument))
    End Sub

End Class
