Imports InterfaceDefinition.RALMETEC
Imports Xunit

''' <summary>
''' L5: CatalogItemPrice and CatalogItemPriceResult (VAT, currency, discounts, margins,
''' surcharges) and PriplatekPolozka.
''' </summary>
Public Class L05_CatalogItemPriceTests

    <Fact>
    Public Sub ItemIsPricedWithVatInForeignCurrencyWithSurcharges()
        Dim result As New CatalogItemPriceResult(2)
        Dim price As New CatalogItemPrice(101) With {.CurrencyDigits = 4, .DPHSazba = 21, .ExRate = 25, .CenaPultova = 1000, .CenaProdejni = 750}
        price.PriplatkySeznam.Add(New PriplatekPolozka(1, "Ekopoplatek", "EKO", 50, 60.5, 21))
        price.PriplatkySeznam.Add(New PriplatekPolozka(2, "Obal", "OB", 10, 12.1, 21, 1, 2))
        result.Add(price)

        Dim p As CatalogItemPrice = result.ItemByIDProdukt(101)
        ' Add gives the price the result's currency digits, so the 4 set earlier becomes 2.
        Assert.Equal(2, p.CurrencyDigits)
        ' Prices with VAT multiply by 1 + DPHSazba / 100: 1000 × 1.21 = 1210 and 750 × 1.21 =
        ' 907.5.
        Assert.Equal(1210.0, p.CenaPultova_SDPH)
        Assert.Equal(907.5, p.CenaProdejni_SDPH)
        ' With ExRateDivide false, a foreign price is the local one divided by ExRate: 1000 / 25 =
        ' 40 and 750 / 25 = 30.
        Assert.Equal(40.0, p.CenaPultovaCizi)
        Assert.Equal(30.0, p.CenaProdejniCizi)
        Assert.Equal(36.3, p.CenaProdejniCizi_SDPH)
        Assert.Equal(48.4, p.CenaPultovaCizi_SDPH)
        ' The second surcharge's last argument multiplies its price: 50 + 2 × 10 = 70, and with
        ' VAT 70 × 1.21 = 84.7.
        Assert.Equal(70.0, p.Priplatky, 9)
        Assert.Equal(84.7, p.Priplatky_SDPH, 9)
        ' Foreign surcharges are not rounded to the currency digits: 70 / 25 = 2.8, and 2.8 × 1.21
        ' = 3.388 stays as it is.
        Assert.Equal(2.8, p.PriplatkyCizi, 9)
        Assert.Equal(3.388, p.PriplatkyCizi_SDPH, 9)
    End Sub

    <Fact>
    Public Sub ExchangeRateDirectionFallbacksAndRounding()
        Dim p As New CatalogItemPrice(1) With {.CenaPultova = 250, .ExRate = 0}
        ' A zero rate reads back as 1, so the foreign price equals the local 250.
        Assert.Equal(1.0, p.ExRate)
        Assert.Equal(250.0, p.CenaPultovaCizi)
        p.ExRate = 0.04
        ' With ExRateDivide true the conversion multiplies: 250 × 0.04 = 10. Setting the foreign
        ' price divides back: 20 / 0.04 = 500.
        p.ExRateDivide = True
        Assert.Equal(10.0, p.CenaPultovaCizi)
        p.CenaPultovaCizi = 20
        Assert.Equal(500.0, p.CenaPultova)

        p.ExRateDivide = False
        p.ExRate = 3
        p.CenaPultovaCizi = 3.33
        ' Going back, 3.33 × 3 = 9.99, while 10 / 3 rounds to 3.33.
        Assert.Equal(9.99, p.CenaPultova)
        p.CenaProdejni = 10
        Assert.Equal(3.33, p.CenaProdejniCizi)
        ' An explicit rate skips the fallback.
        Assert.Equal(Double.PositiveInfinity, p.CenaProdejniCizi(0))
        ' The rate argument replaces ExRate for this one read: 10 / 5 = 2.
        Assert.Equal(2.0, p.CenaProdejniCizi(5))

        ' Midpoints round to even with the currency digits.
        p.CurrencyDigits = 0
        p.ExRate = 25
        p.CenaProdejni = 62.5
        ' At zero digits, 62.5 / 25 = 2.5 becomes 2, not 3.
        Assert.Equal(2.0, p.CenaProdejniCizi)
    End Sub

    <Fact>
    Public Sub ActionPriceRate()
        Dim p As New CatalogItemPrice(1) With {.ExRate = 25, .CenaAkcni = 240}
        ' The action rate falls back to ExRate while it is unset or negative, and to 1 when ExRate
        ' is 0 as well.
        Assert.Equal(25.0, p.ExRateActionPrice)
        p.ExRateActionPrice = 24
        Assert.Equal(24.0, p.ExRateActionPrice)
        ' The action price itself converts with ExRate.
        Assert.Equal(9.6, p.CenaAkcniCizi)
        Assert.Equal(11.62, p.CenaAkcniCizi_SDPH)
        p.ExRateActionPrice = -1
        Assert.Equal(25.0, p.ExRateActionPrice)
        p.ExRate = 0
        p.ExRateActionPrice = 0
        Assert.Equal(1.0, p.ExRateActionPrice)
    End Sub

    <Fact>
    Public Sub PriceWithVatOverrideAndOriginalPrice()
        Dim p As New CatalogItemPrice(1) With {.DPHSazba = 21, .ExRate = 25, .CenaProdejni = 100}
        p.setCenaProdejni_EshopDisplayMarze(200)
        Assert.Equal(242.0, p.getCenaProdejni_EshopDisplayMarze_SDPH())

        ' A VAT price of 0 is a valid override, so both local VAT prices read 0. The foreign VAT
        ' price, 100 / 25 × 1.21 = 4.84, ignores it, and so does the second display price, 200 ×
        ' 1.21 = 242.
        p.SetPriceWithVAT(0)
        Assert.Equal(0.0, p.CenaProdejni_SDPH)
        Assert.Equal(0.0, p.getCenaProdejni_EshopDisplayMarze_SDPH())
        Assert.Equal(4.84, p.CenaProdejniCizi_SDPH)
        Assert.Equal(242.0, p.getCenaProdejni2_EshopDisplayMarze_SDPH())
        ' A negative value removes the override, so 100 × 1.21 = 121 is computed again.
        p.SetPriceWithVAT(-1)
        Assert.Equal(121.0, p.CenaProdejni_SDPH)

        ' The original-price getters give foreign amounts: 101 / 25 = 4.04, and 4.8884 with VAT,
        ' which rounds to 4.89. The display margin converts likewise: 200 / 25 = 8.
        p.SetCenaPuvodni(101)
        Assert.Equal(4.89, p.GetCenaPuvodniSDPH())
        Assert.Equal(4.04, p.GetCenaPuvodni())
        Assert.Equal(8.0, p.getCenaProdejni_EshopDisplayMarze_Cizi())
    End Sub

    <Fact>
    Public Sub SubordinateProductDisplaysSecondPrices()
        Dim p As New CatalogItemPrice(1) With {.CurrencyDigits = 3, .DPHSazba = 21, .ExRate = 2, .CenaPultova = 100, .CenaProdejni = 90,
                                              .CenaPultova2 = 20, .CenaProdejni2 = 16.02}
        p.setCenaProdejni_EshopDisplayMarze(50)
        p.SetPriceWithVAT(99)
        ' While the product is not subordinate, display values use the first prices and the
        ' override of 99, and the second-price foreign values are 0.
        Assert.Equal(90.0, p.CenaProdejni_Display)
        Assert.Equal(0.0, p.CenaProdejniCizi2)
        Assert.Equal(0.0, p.SlevaCizi2)
        Assert.Equal(0.0, p.getCenaProdejni_EshopDisplayMarze_Cizi2())
        Assert.Equal(99.0, p.getCenaProdejni_EshopDisplayMarze_sDPH_Display())

        p.JePodrizeny = True
        ' Once subordinate, the display switches to the second prices: 16.02, and 50 / 2 = 25 for
        ' the margin in foreign currency.
        Assert.Equal(16.02, p.CenaProdejni_Display)
        Assert.Equal(25.0, p.getCenaProdejni_EshopDisplayMarze_Cizi2())
        ' The second selling price with VAT always rounds to 2 places.
        Assert.Equal(19.38, p.CenaProdejni_sDPH_Display)
        Assert.Equal(10.0, p.CenaPultovaCizi_Display)
        Assert.Equal(8.01, p.CenaProdejniCizi_Display)
        ' Foreign display values keep three digits: 16.02 / 2 = 8.01, and 8.01 × 1.21 = 9.6921
        ' gives 9.692.
        Assert.Equal(9.692, p.CenaProdejniCizi_SDPH_Display)
        Assert.Equal(12.1, p.CenaPultovaCizi_SDPH_Display)
        ' SlevaCizi2 is the discount share on the second counter price: (20 − 16.02) / 20 = 0.199.
        Assert.Equal(0.199, p.SlevaCizi2)
        ' For a subordinate product the VAT override of 99 is ignored: 50 × 1.21 = 60.5.
        Assert.Equal(60.5, p.getCenaProdejni_EshopDisplayMarze_sDPH_Display())
    End Sub

    <Fact>
    Public Sub DiscountTotalAndMinimumMargins()
        Dim p As New CatalogItemPrice(1) With {.CurrencyDigits = 1}
        p.RabatZakladni = 10.04
        p.RabatDodatecny = 5
        p.RabatMnozstevni = 2
        p.RabatSpecialni = 1
        p.RabatEshop = 50
        ' The total adds the four discounts but not RabatEshop: 10.04 + 5 + 2 + 1 = 18.04, which
        ' rounds to 18 at one digit.
        Assert.Equal(18.0, p.RabatCelkem)
        ' RabatClear zeroes those four and leaves RabatEshop at 50.
        p.RabatClear()
        Assert.Equal(0.0, p.RabatCelkem)
        Assert.Equal(50.0, p.RabatEshop)

        p.MinimalniMarze = 5
        p.MinimalniMarzeHladina = 7
        p.MinimalniMarzeZakaznik = 9
        ' A margin counts only once its Nastaveno flag is set. As more flags are set, the pick
        ' moves from product 5 to level 7 to customer 9.
        Assert.Equal(0.0, p.MinimalniMarzeProduktu)
        p.MinimalniMarzeNastaveno = True
        Assert.Equal(5.0, p.MinimalniMarzeProduktu)
        p.MinimalniMarzeHladinaNastaveno = True
        Assert.Equal(7.0, p.MinimalniMarzeProduktu)
        p.MinimalniMarzeZakaznikNastaveno = True
        Assert.Equal(9.0, p.MinimalniMarzeProduktu)

        p.MinimalniRabatZakaznik = 3
        ' The minimum discount likewise stays 0 until its flag is set.
        Assert.Equal(0.0, p.MinimalniRabatProduktu)
        p.MinimalniRabatZakaznikNastaveno = True
        Assert.Equal(3.0, p.MinimalniRabatProduktu)
    End Sub

    <Fact>
    Public Sub SurchargeRateAndForeignSurchargePrices()
        Dim p As New CatalogItemPrice(1) With {.DPHSazba = 21}
        p.PriplatkySeznam.Add(New PriplatekPolozka(1, "Kauce", "K", 100, 110, 10))
        ' Surcharges take the item's DPHSazba and give 121, not the entry's own 110, until
        ' PriplatkyDPHSazba sets a rate of their own.
        Assert.Equal(121.0, p.Priplatky_SDPH, 9)
        p.PriplatkyDPHSazba = 10
        Assert.Equal(110.0, p.Priplatky_SDPH, 9)
        p.ExRate = 4
        p.ExRateDivide = True
        ' With ExRateDivide true the foreign surcharge multiplies: 110 × 4 = 440.
        Assert.Equal(440.0, p.PriplatkyCizi_SDPH, 9)

        Dim s As New PriplatekPolozka(2, "Kauce", "K", 250, 275, 21, 25, 3)
        ' A single entry runs the other way: RateDivide false multiplies, 250 × 25 = 6250, and
        ' true divides, 250 / 25 = 10. The last argument, 3, plays no part in CenaCizi.
        Assert.Equal(6250.0, s.CenaCizi, 9)
        s.RateDivide = True
        Assert.Equal(10.0, s.CenaCizi, 9)
        Assert.Equal(12.1, s.CenaCiziDph, 9)
        s.RateDivide = False
        ' VAT at the entry's 21 % follows the same direction: 10 × 1.21 = 12.1 and 6250 × 1.21 =
        ' 7562.5.
        Assert.Equal(7562.5, s.CenaCiziDph, 9)
    End Sub

    <Fact>
    Public Sub PriceResultKeepsTheFirstPricePerProduct()
        Dim result As New CatalogItemPriceResult(3)
        result.Add(New CatalogItemPrice(7) With {.CenaProdejni = 1})
        result.Add(New CatalogItemPrice(8) With {.CenaProdejni = 2})
        ' The second price for product 7 is dropped, and the first one, with CenaProdejni 1, is
        ' kept.
        result.Add(New CatalogItemPrice(7) With {.CenaProdejni = 3})

        Assert.Equal(2, result.Count)
        Assert.Equal(1.0, result.ItemByIDProdukt(7).CenaProdejni)
        ' The indexer counts from 1, so result(2) is product 8, which carries the result's 3
        ' digits.
        Assert.Equal(8, result(2).IDProdukt)
        Assert.Equal(3, result(2).CurrencyDigits)
        ' An unknown product gives a placeholder with IDProdukt -1 that is not added, as the
        ' unchanged count shows.
        Assert.Equal(-1, result.ItemByIDProdukt(9).IDProdukt)
        Assert.Equal(2, result.Count)
    End Sub

End Class
