Imports InterfaceDefinition.RALMETECAdministrator
Imports InterfaceDefinition.RALMETECInformation
Imports InterfaceDefinition.RALMETECPartners
Imports Xunit

''' <summary>
''' L16: a partner's credit use in percent, the monthly sales figures, the transport price without
''' VAT, and the customer, transport and branch collections.
''' </summary>
Public Class L16_PartnersTests

    ''' <summary>
    ''' Sets partner figures through property initializers and checks the values the classes derive
    ''' from them: credit use in whole percent, the minimum, maximum, sum and average of monthly
    ''' sales, and the transport price less VAT. The Dopravy, Provozovny and CustomerList
    ''' collections share one rule, checked on each: a repeated ID is dropped, the first item stays,
    ''' and indexing starts at 1.
    ''' </summary>
    <Fact>
    Public Sub CreditUseIsTheDebtShareOfTheLimitInWholePercent()
        Dim c As New PartnerCreditInfo(True) With {.CreditTotal = 2000, .DebtsBefore = 300, .DebtsAfter = 200, .DebstWOInvoice = 100,
                                                     .CreditAfter = 1000}
        ' The expected values match debts before, after and without invoice summed against the
        ' limit (600 of 2000, 30 %) and debts after against credit after (200 of 1000, 20 %).
        Assert.Equal(30, c.PercentageDebts)
        Assert.Equal(20, c.PercentageDebtsAfter)

        ' Halves round to even: 12.5 % gives 12, 13.5 % gives 14.
        Dim half As New PartnerCreditInfo(True) With {.CreditTotal = 800, .DebtsBefore = 73, .DebtsAfter = 27, .CreditAfter = 200}
        Assert.Equal(12, half.PercentageDebts)
        Assert.Equal(14, half.PercentageDebtsAfter)
    End Sub

    <Fact>
    Public Sub CreditUseWithoutALimitThrows()
        Dim c As New PartnerCreditInfo(False) With {.DebtsBefore = 10}
        Assert.Throws(Of OverflowException)(Function() c.PercentageDebts)
    End Sub

    <Fact>
    Public Sub SalesFiguresGiveMinMaxSumAndTwelveMonthAverage()
        Dim s As New PartnerSellInfo(True) With {.M0 = 100, .M3 = -50, .M5 = 700, .M11 = 450}
        Assert.Equal(-50.0, s.MinValue)
        Assert.Equal(700.0, s.MaxValue)
        ' Sum is 100 - 50 + 700 + 450 = 1200, and Avg divides it by twelve months, not by the four
        ' that were set, giving 100.
        Assert.Equal(1200.0, s.Sum)
        Assert.Equal(100.0, s.Avg)

        Dim huge As New PartnerSellInfo(True)
        ' Reflection sets every writable property whose name starts with M, so every month carries
        ' the same value.
        For Each p In GetType(PartnerSellInfo).GetProperties().Where(Function(x) x.Name.StartsWith("M") AndAlso x.CanWrite)
            p.SetValue(huge, 200000000.0)
        Next
        Assert.Equal(99999999.0, huge.MinValue)
        Assert.Equal(200000000.0, huge.MaxValue)
    End Sub

    <Fact>
    Public Sub TransportPriceWithoutVat()
        ' 121 including 21 % VAT is 121 / 1.21 = 100 without it; at 0 % the price is unchanged.
        Assert.Equal(100.0, (New DopravaCena With {.CenaSDph = 121, .Dph = 21}).Cena, 9)
        Assert.Equal(50.0, (New DopravaCena With {.CenaSDph = 50, .Dph = 0}).Cena, 9)
    End Sub

    <Fact>
    Public Sub CollectionsKeepTheFirstItemPerIdAndCountFromOne()
        Dim d As New Dopravy
        d.Add(New Doprava(3, "PPL", ""))
        d.Add(New Doprava(5, "Osobní odběr", ""))
        d.Add(New Doprava(3, "DPD", ""))
        Assert.Equal(2, d.Count)
        ' Index 1 is the first item, and DPD, with the repeated ID 3, did not replace PPL.
        Assert.Equal("PPL", d(1).Nazev)
        Assert.Equal("Osobní odběr", d.ItemByID(5).Nazev)
        ' An unknown ID yields an item whose ID is -1 rather than Nothing.
        Assert.Equal(-1, d.ItemByID(9).ID)
        Assert.ThrowsAny(Of Exception)(Function() d(0))

        Dim p As New Provozovny
        p.Add(New Provozovna(1, "Brno", "Hlavní 1", "Brno-město"))
        p.Add(New Provozovna(1, "Again", "", ""))
        p.Add(New Provozovna(2, "Praha", "Dlouhá 2", "Praha 1", "110 00", "Sklad", "CZ"))
        Assert.Equal(2, p.Count)
        Assert.Equal("Hlavní 1", p(1).Ulice)
        Assert.Equal("Brno-město", p(1).Mesto)
        Assert.Equal("110 00", p(2).Psc)

        Dim c As New CustomerList
        c.Add(New CustomerListItem(10, "C-10", -1, "Autodíly", "", "", "", "", "CZ", "123", False))
        c.Add(New CustomerListItem(10, "C-10b", -1, "Dup", "", "", "", "", "CZ", "", True))
        c.Add(New CustomerListItem(11, "C-11", 10, "Pobočka", "", "", "", "", "CZ", "", True))
        Assert.Equal(2, c.Count)
        Assert.Equal("Autodíly", c(1).Name)
        Assert.Equal(10, c(2).IDParent)
    End Sub

End Class
