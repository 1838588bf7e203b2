Imports InterfaceDefinition
Imports Xunit

''' <summary>
''' L4: UserSettingClass with its StockViewSettingUser, and StockViewSetting: lookups, shortcuts,
''' translations, filters and ToStockViewSetting.
''' </summary>
Public Class L04_UserSettingTests

    ''' <summary>
    ''' The helper builds a StockItem numbered "N" plus the ID and passes the first two letters of
    ''' the name as a further field. Names therefore need at least two characters, or Substring
    ''' throws.
    ''' </summary>
    Private Shared Function Stock(id As Integer, name As String, isMain As Boolean, distributive As Boolean, Optional separated As Boolean = False) As StockItem
        Return New StockItem(isMain, separated, id, 1, "N" & id, name, name.Substring(0, 2), "", True, False, 0, distributive, False, 0)
    End Function

    <Fact>
    Public Sub UsersStockSettingBecomesAStockViewSetting()
        Dim user As New UserSettingClass()
        user.StockSetting.IDStockGroup = 4
        user.StockSetting.Items.Add(Stock(20, "Brno", False, False))
        user.StockSetting.Items.Add(Stock(10, "Praha", True, False))
        user.StockSetting.Items.Add(Stock(30, "Distribuce", False, True))
        user.StockSetting.ViewDistributionStock = False
        ' This maps distribution stock 30 to stock 10; the test only checks that the map object
        ' reaches the result.
        user.StockSetting.Distributor2Stock.Add(30, 10)

        Dim ss As StockViewSetting = user.StockSetting.ToStockViewSetting()

        Assert.True(ss.Valid)
        ' The main stock ID comes from the item flagged IsMain, here 10, while Items keeps the
        ' insertion order.
        Assert.Equal(10, ss.HlavniSkladID)
        Assert.Equal({20, 10, 30}, ss.Items.Select(Function(s) s.ID))
        ' ItemsNormal holds the non-distributive stocks and ItemsDistributive holds stock 30, each
        ' in list order.
        Assert.Equal({20, 10}, ss.ItemsNormal.Select(Function(s) s.ID))
        Assert.Equal({30}, ss.ItemsDistributive.Select(Function(s) s.ID))
        Assert.Equal("Praha", ss(10).Name)
        Assert.False(ss.ViewDistributionStock)
        ' The maps are shared, not copied.
        Assert.Same(user.StockSetting.Distributor2Stock, ss.Distributor2Stock)
        ' Each UserSettingClass gets its own StockViewSettingUser, so users do not share stock
        ' lists.
        Assert.NotSame(user.StockSetting, New UserSettingClass().StockSetting)
    End Sub

    <Fact>
    Public Sub UserStockSettingValidityMainStockAndReset()
        Dim us As New StockViewSettingUser()
        ' A new setting is not valid and has no main stock; it becomes valid once the group, items
        ' and view flag below are set.
        Assert.False(us.Valid)
        Assert.Null(us.MainStock)
        us.IDStockGroup = 2
        us.Items.Add(Stock(5, "Ostrava", False, False))
        us.Items.Add(Stock(6, "Olomouc", True, False))
        us.Items.Add(Stock(7, "Opava", True, False))
        us.ViewDistributionStock = False
        Assert.True(us.Valid)
        ' With two stocks flagged IsMain, the first in the list, 6, is taken.
        Assert.Equal(6, us.MainStock.ID)
        Assert.Equal("Opava", us(7).Name)
        ' An ID that is not in the list gives a placeholder item with ID -1, not Nothing.
        Assert.Equal(-1, us(99).ID)
        ' ItemsOtherAts drops the stocks with the two given IDs, leaving only 6.
        Assert.Equal({6}, us.ItemsOtherAts(5, 7).Select(Function(s) s.ID))

        ' Reset empties the items, turns the view flag off and makes the setting invalid again.
        us.Reset()
        Assert.False(us.Valid)
        Assert.Empty(us.Items)
        Assert.False(us.ViewDistributionStock)
        ' No main stock: the setting keeps the -1 of a new StockViewSetting.
        Assert.Equal(-1, us.ToStockViewSetting().HlavniSkladID)
    End Sub

    <Fact>
    Public Sub StockLookupsAndShortcuts()
        Dim ss As New StockViewSetting(False)
        ss.Items.Add(Stock(1, "Praha", True, False))
        ss.Items.Add(Stock(2, "Brno", False, False))
        ' Items accepts a second stock with the same ID, and the indexer then returns the first
        ' match, Brno.
        ss.Items.Add(Stock(2, "Brno 2", False, False))

        Assert.Equal("Brno", ss(2).Name)
        Assert.Equal(-1, ss(3).ID)
        Assert.Equal(3, ss.Items.Count)

        ' A shortcut set for ID 2 also shows on the later duplicate, Items(2), the third entry. A
        ' shortcut set for the unknown ID 3 has no effect.
        ss.SetShortcut(2, "BR")
        ss.SetShortcut(3, "XX")
        Assert.Equal("BR", ss.GetShortcut(2))
        Assert.Equal("BR", ss.Items(2).GetShortcut())
        ' A known stock without a shortcut gives an empty string, while an unknown stock gives
        ' Nothing.
        Assert.Equal("", ss.GetShortcut(1))
        Assert.Null(ss.GetShortcut(3))
    End Sub

    <Fact>
    Public Sub StockAndHeaderTranslations()
        Dim ss As New StockViewSetting(True)
        ' Translations are keyed by the pair in argument order, so (5, 2) and (2, 5) differ, and a
        ' missing pair reads as an empty string.
        ss.AddStockTranslate(5, 2, "Lager Brünn")
        ss.AddStockHeaderTranslate(5, 2, "Verfügbar")
        ss.AddStockHeaderTranslate(Enums.StocksHeader._NA, 1, "n/a")

        Assert.Equal("Lager Brünn", ss.GetStockTranslate(5, 2))
        Assert.Equal("", ss.GetStockTranslate(2, 5))
        Assert.Equal("Verfügbar", ss.GetStockHeaderTranslate(CType(5, Enums.StocksHeader), 2))
        Assert.Equal("n/a", ss.GetStockHeaderTranslate(Enums.StocksHeader._NA, 1))
        Assert.Equal("", ss.GetStockHeaderTranslate(CType(5, Enums.StocksHeader), 1))
        ' Adding the same pair twice throws ArgumentException instead of overwriting it.
        Assert.Throws(Of ArgumentException)(Sub() ss.AddStockTranslate(5, 2, "again"))
    End Sub

    <Fact>
    Public Sub StockFilters()
        Dim ss As New StockViewSetting(True)
        ' With no items there is no separated stock.
        Assert.False(ss.HasSeparatedStock)
        ss.Items.Add(Stock(1, "Praha", True, False))
        ss.Items.Add(Stock(2, "Brno", False, False, True))
        ss.Items.Add(Stock(3, "Distribuce", False, True))
        ss.Items.Add(Stock(4, "Plzen", False, False))

        Assert.True(ss.HasSeparatedStock)
        ' ItemsOtherNotSeparated leaves out the separated stock 2 and the distributive stock 3,
        ' but keeps the main stock 1.
        Assert.Equal({1, 4}, ss.ItemsOtherNotSeparated.Select(Function(s) s.ID))
        Assert.Equal({3}, ss.ItemsDistributive.Select(Function(s) s.ID))
        Assert.Equal({2, 3}, ss.ItemsOtherAts(1, 4).Select(Function(s) s.ID))
        ' Passing the same ID twice excludes just that one stock.
        Assert.Equal({1, 2, 4}, ss.ItemsOtherAts(3, 3).Select(Function(s) s.ID))
    End Sub

    <Fact>
    Public Sub ShortStockConstructorsKeepTheirValues()
        Dim s11 As New StockItem(True, 6, 20, "Ostrava", "sklad u dálnice", True, False, 0, True, True, 3)
        ' The eleven-argument constructor leaves Number empty, while the seven-argument one takes
        ' Number from its second argument.
        Assert.Equal({"True", "6", "20", "", "Ostrava", "sklad u dálnice", "True", "True", "3"},
                     {CStr(s11.IsMain), CStr(s11.ID), CStr(s11.IDBranch), s11.Number, s11.Name, s11.EshopTooltip, CStr(s11.Distributive), CStr(s11.IconsOnly), CStr(s11.OldOrder)})
        Dim s7 As New StockItem(6, "S6", "Ostrava", True, False, 0, True)
        Assert.True(s7.Distributive)
        Assert.Equal("S6", s7.Number)
    End Sub

    <Fact>
    Public Sub UserTecDocLanguagesReadsNothingAsEmpty()
        Dim user As New UserSettingClass()
        Assert.Equal("", user.USER_TecDocLanguages)
        user.USER_TecDocLanguages = "cs;de"
        Assert.Equal("cs;de", user.USER_TecDocLanguages)
        user.USER_TecDocLanguages = Nothing
        ' Nothing is read back as an empty string.
        Assert.Equal("", user.USER_TecDocLanguages)
    End Sub

End Class
