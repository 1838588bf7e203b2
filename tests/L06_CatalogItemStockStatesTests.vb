Imports InterfaceDefinition
Imports InterfaceDefinition.Enums
Imports InterfaceDefinition.RALMETEC
Imports Xunit

''' <summary>
''' L6: CatalogItemStockStates: on stock, sort keys, capped texts, clone.
''' </summary>
Public Class L06_CatalogItemStockStatesTests

    ''' <summary>Warehouses 1 (main) and 2 normal, 3 distributive, 4 normal shown by icon only.</summary>
    Private Shared Function Settings() As StockViewSetting
        ' Warehouse 3 differs from warehouse 2 only in the twelfth constructor argument, and
        ' warehouse 4 only in the thirteenth. These are the arguments behind its distributive and
        ' icon-only roles in the summary above.
        Dim ss As New StockViewSetting(True)
        ss.Items.Add(New StockItem(True, False, 1, -1, "1", "Praha", "PH", "", True, False, 0, False, False, 0))
        ss.Items.Add(New StockItem(False, False, 2, -1, "2", "Brno", "BR", "", True, False, 0, False, False, 0))
        ss.Items.Add(New StockItem(False, False, 3, -1, "3", "Distribuce", "DS", "", True, False, 0, True, False, 0))
        ss.Items.Add(New StockItem(False, False, 4, -1, "4", "Plzeň", "PL", "", True, False, 0, False, True, 0))
        Return ss
    End Function

    ''' <summary>
    ''' Arguments come in pairs of warehouse id and quantity, so the count must be even. With an odd
    ''' count, idQty(i + 1) reads past the end of the array.
    ''' </summary>
    Private Shared Function States(ParamArray idQty() As Double) As CatalogItemStockStates
        Dim st As New CatalogItemStockStates()
        For i As Integer = 0 To idQty.Length - 1 Step 2
            st.Sklady.Add(CInt(idQty(i)), idQty(i + 1))
        Next
        Return st
    End Function

    <Fact>
    Public Sub ProductStockIsSummedOverTheShownWarehouses()
        Dim ss As StockViewSetting = Settings()
        ' Warehouse 1 holds 0, warehouse 2 holds 4, distributive warehouse 3 holds 7, and
        ' warehouse 9, which the settings do not list, holds 100.
        Dim st As CatalogItemStockStates = States(1, 0, 2, 4, 3, 7, 9, 100)

        Assert.True(st.IsOnStock(ss, False))
        ' Each character is "0" when that stock exists and "1" when it does not, so stocked items
        ' sort first as text. User warehouse 1 holds 0 and gives "1", warehouse 2 with 4 gives
        ' "0", and the supplier holds nothing and gives "1".
        Assert.Equal("101", st.OnStockSortValue(ss, 1))
        ' This key inserts a distributive flag before the supplier flag. Warehouse 3 holds 7, so
        ' that flag is "0" and the key is "1" "0" "0" "1".
        Assert.Equal("1001", st.APSIOnStockSortValue(ss, 1))
        ' Only listed, non-distributive warehouses count: 0 + 4 = 4. The 7 in warehouse 3 and the
        ' 100 in the unlisted warehouse 9 are left out.
        Assert.Equal(4.0, st.StavSkladuMimoDS(ss))
        ' The 7 in warehouse 3 plus a supplier quantity of 0.
        Assert.Equal(7.0, st.StavDSSkladu(ss))
        ' This overload takes no settings, so every warehouse except 1 counts, listed or not: 4 +
        ' 7 + 100 = 111.
        Assert.Equal(111.0, st.StavOstatnichSkladu(1))
        ' With settings, the distributive warehouse 3 and the unlisted warehouse 9 drop out,
        ' leaving only the 4 in warehouse 2.
        Assert.Equal(4.0, st.StavOstatnichSkladuMimoDS(1, ss))
        ' An id missing from Sklady gives 0 rather than failing.
        Assert.Equal(0.0, st.StavSkladu(5))
        Assert.Equal(111.0, st.StavSkladu)
    End Sub

    <Fact>
    Public Sub OnStockWithAndWithoutDistributorStock()
        Dim ss As StockViewSetting = Settings()
        ' Distributive stock makes the item on stock only when the second argument is True.
        Dim distOnly As CatalogItemStockStates = States(3, 5)
        Assert.False(distOnly.IsOnStock(ss, False))
        Assert.True(distOnly.IsOnStock(ss, True))

        Dim supplierOnly As New CatalogItemStockStates() With {.Sklad_Dodavatel_Dispozice = 2}
        Assert.False(supplierOnly.IsOnStock(ss, False))
        Assert.True(supplierOnly.IsOnStock(ss, True))
        ' The overload without settings uses its flag alone to decide whether supplier stock
        ' counts.
        Assert.True(supplierOnly.IsOnStock(True))
        Assert.False(supplierOnly.IsOnStock(False))

        ' Negative quantities offset positive ones.
        Assert.False(States(1, -3, 2, 2).IsOnStock(ss, True))

        ' Warehouses the settings do not list count only without settings.
        Dim unlisted As CatalogItemStockStates = States(9, 1)
        ' Warehouse 9 is not listed, so with settings its 1 is ignored even when distributor stock
        ' is allowed.
        Assert.False(unlisted.IsOnStock(ss, True))
        Assert.True(unlisted.IsOnStock(False))
    End Sub

    <Fact>
    Public Sub SortKeysWithoutUserStockAndWithSupplier()
        Dim ss As StockViewSetting = Settings()
        Dim st As CatalogItemStockStates = States(1, 3)
        st.Sklad_Dodavatel_Dispozice = 1
        ' User warehouse 1 holds 3 and gives "0". No other warehouse has stock, giving "1".
        ' Supplier stock of 1 gives "0".
        Assert.Equal("010", st.OnStockSortValue(ss, 1))
        Assert.Equal("0110", st.APSIOnStockSortValue(ss, 1))
        ' The user's warehouse is not listed: its flag stays "1" and warehouse 1 counts as other.
        Assert.Equal("100", st.OnStockSortValue(ss, 77))
        ' With no warehouse stock at all, only the last character, the supplier flag, is "0".
        Assert.Equal("1110", New CatalogItemStockStates() With {.Sklad_Dodavatel_Dispozice = 1}.APSIOnStockSortValue(ss, 1))
    End Sub

    <Fact>
    Public Sub WarehouseTextIsCappedByTheViewType()
        Dim ss As StockViewSetting = Settings()
        ' Warehouse 1 holds 12, warehouse 2 holds 4 and warehouse 4 holds 30. Warehouse 3 has no
        ' entry.
        Dim st As CatalogItemStockStates = States(1, 12, 2, 4, 4, 30)

        ' 12 exceeds the cap of 10, so the text becomes ">10" instead of the number.
        Assert.Equal(">10", st.StavSkladuVcetneOmezeni(1, ss, StockViewTypes.NumberTo10, StockViewTypes.ViewAll))
        Assert.Equal("4", st.StavSkladuVcetneOmezeni(2, ss, StockViewTypes.NumerTo5, StockViewTypes.ViewAll))
        ' UseGlobalSetting takes the cap from the fourth argument, here 5, so 12 shows as ">5".
        Assert.Equal(">5", st.StavSkladuVcetneOmezeni(1, ss, StockViewTypes.UseGlobalSetting, StockViewTypes.NumerTo5))
        ' An explicit ViewAll in the third argument wins over the global cap of 5.
        Assert.Equal("12", st.StavSkladuVcetneOmezeni(1, ss, StockViewTypes.ViewAll, StockViewTypes.NumerTo5))
        Assert.Equal("", st.StavSkladuVcetneOmezeni(1, ss, StockViewTypes.SymbolImages, StockViewTypes.ViewAll))
        ' Warehouse 4 is set to be shown by icon only, so it gives no text even with ViewAll.
        Assert.Equal("", st.StavSkladuVcetneOmezeni(4, ss, StockViewTypes.ViewAll, StockViewTypes.ViewAll))
        ' Warehouse 3 has no entry and shows "0".
        Assert.Equal("0", st.StavSkladuVcetneOmezeni(3, ss, StockViewTypes.ViewAll, StockViewTypes.ViewAll))
    End Sub

    <Fact>
    Public Sub OtherAndDistributorTotalsAreCapped()
        Dim ss As StockViewSetting = Settings()
        Dim st As CatalogItemStockStates = States(1, 1, 2, 4, 3, 7, 4, 3)
        st.Sklad_Dodavatel_Dispozice = 7

        ' For user warehouse 1, the other non-distributive warehouses give 4 + 3 = 7. That is more
        ' than 5, so the text is ">5". The icon-only warehouse 4 is included in the total.
        Assert.Equal(">5", st.StavOstatnichSkladuMimoDSVcetneOmezeni(1, ss, StockViewTypes.NumerTo5, StockViewTypes.ViewAll))
        Assert.Equal("7", st.StavOstatnichSkladuMimoDSVcetneOmezeni(1, ss, StockViewTypes.UseGlobalSetting, StockViewTypes.NumberTo10))
        ' User -1 sums all listed non-distributive warehouses: 1 + 4 + 3 = 8. Here SymbolImages
        ' still yields the plain number, and the global cap of 5 is not applied.
        Assert.Equal("8", st.StavOstatnichSkladuMimoDSVcetneOmezeni(-1, ss, StockViewTypes.SymbolImages, StockViewTypes.NumerTo5))

        ' The 7 in warehouse 3 plus the supplier's 7.
        Assert.Equal(14.0, st.StavDSSkladu(ss))
        Assert.Equal(">10", st.StavDSSkladVcetneOmezeni(ss, StockViewTypes.NumberTo10, StockViewTypes.ViewAll))
        Assert.Equal("14", st.StavDSSkladVcetneOmezeni(ss, StockViewTypes.ViewAll, StockViewTypes.NumerTo5))
        Dim supplierOnly As CatalogItemStockStates = States(1, 1)
        supplierOnly.Sklad_Dodavatel_Dispozice = 7
        ' Supplier stock alone, 7, fills the distributor total and is capped by the global
        ' NumerTo5.
        Assert.Equal(">5", supplierOnly.StavDSSkladVcetneOmezeni(ss, StockViewTypes.UseGlobalSetting, StockViewTypes.NumerTo5))

        ' Negative supplier stock is not subtracted.
        st.Sklad_Dodavatel_Dispozice = -5
        ' 7 + 0 rather than 7 − 5 = 2.
        Assert.Equal(7.0, st.StavDSSkladu(ss))
    End Sub

    <Fact>
    Public Sub CloneCopiesTheStockLists()
        Dim st As CatalogItemStockStates = States(1, 2, 3, 4)
        st.SkladyDS.Add(8, 5)
        st.SkladyDSB.Add("8_1", 6)
        st.Sklad_Hlavni_ID = 1
        st.Sklad_Hlavni_Nazev = "Praha"
        st.Sklad_Hlavni_Dispozice = 2
        st.Sklad_Dodavatel_Dispozice = 9

        Dim copy As CatalogItemStockStates = st.Clone()
        ' Changing the copy's quantities must leave the original's untouched, which checks that
        ' the copy holds its own Sklady and SkladyDSB.
        copy.Sklady(1) = 50
        copy.SkladyDSB("8_1") = 60

        Assert.Equal(2.0, st.Sklady(1))
        Assert.Equal(6.0, st.SkladyDSB("8_1"))
        Assert.Equal(4.0, copy.Sklady(3))
        Assert.Equal(5.0, copy.SkladyDS(8))
        Assert.Equal(1, copy.Sklad_Hlavni_ID)
        Assert.Equal("Praha", copy.Sklad_Hlavni_Nazev)
        Assert.Equal(2.0, copy.Sklad_Hlavni_Dispozice)
        Assert.Equal(9.0, copy.Sklad_Dodavatel_Dispozice)
    End Sub

End Class
