Imports InterfaceDefinition
Imports Xunit

''' <summary>
''' L2: GlobalSettingClass, the shop settings: special time offset, XML feed properties and the
''' custom registration e-mail picked by XPath, basket import types, stock view coercion and the
''' trimmed getters.
''' </summary>
Public Class L02_GlobalSettingTests

    ''' <summary>
    ''' A lookup by type returns the first property element whose type attribute matches, so h2 is
    ''' not returned. Without an argument, the root element comes back.
    ''' </summary>
    <Fact>
    Public Sub ShopSettingsAnswerTheFeedPropertyOfAType()
        Dim gs As New GlobalSettingClass()
        gs.setXmlFeedProperties("<properties><property type='None'>n</property><property type='Heureka'>h1</property><property type='Heureka'>h2</property></properties>")

        Assert.Equal("h1", gs.getXmlFeedProperties(Enums.XmlFeedType.Heureka).InnerText)
        Assert.Equal("properties", gs.getXmlFeedProperties().Name)
    End Sub

    ''' <summary>
    ''' Each failing case gives Nothing instead of throwing, and a parse failure also clears what an
    ''' earlier call stored.
    ''' </summary>
    <Fact>
    Public Sub FeedPropertiesMissingTypeOtherRootAndBadXml()
        Dim gs As New GlobalSettingClass()
        gs.setXmlFeedProperties("<properties><property type='None'>n</property></properties>")
        Assert.Null(gs.getXmlFeedProperties(Enums.XmlFeedType.Heureka))

        ' The path is absolute: another root name finds nothing.
        gs.setXmlFeedProperties("<feed><property type='Heureka'>h</property></feed>")
        Assert.Null(gs.getXmlFeedProperties(Enums.XmlFeedType.Heureka))

        ' Bad XML drops the stored properties.
        gs.setXmlFeedProperties("<properties>")
        Assert.Null(gs.getXmlFeedProperties())
        Assert.Null(gs.getXmlFeedProperties(Enums.XmlFeedType.Heureka))
    End Sub

    ''' <summary>
    ''' Messages are chosen by their lang attribute. An unknown language gives Nothing, and no
    ''' argument gives the root.
    ''' </summary>
    <Fact>
    Public Sub RegistrationEmailByLanguage()
        Dim gs As New GlobalSettingClass()
        gs.setCustomAfterRegistrationEmail("<messages><message lang='cs'>Vítejte</message><message lang='en'>Welcome</message></messages>")

        Assert.Equal("Welcome", gs.getCustomAfterRegistrationEmail("en").InnerText)
        Assert.Null(gs.getCustomAfterRegistrationEmail("de"))
        Assert.Equal("messages", gs.getCustomAfterRegistrationEmail().Name)
        ' An apostrophe breaks the XPath: the whole element comes back.
        Assert.Equal("messages", gs.getCustomAfterRegistrationEmail("e'n").Name)

        ' An empty string stores no document, so even the root getter returns Nothing.
        gs.setCustomAfterRegistrationEmail("")
        Assert.Null(gs.getCustomAfterRegistrationEmail())
    End Sub

    ''' <summary>
    ''' The setter keeps the difference between the given time and the clock, not the time itself.
    ''' Set two hours back, the getter keeps running 120 minutes behind DateTime.Now.
    ''' </summary>
    <Fact>
    Public Sub SpecialTimeKeepsTheOffsetToTheGivenTime()
        Dim gs As New GlobalSettingClass()
        ' Before any synchronisation the offset is zero, so the reading falls inside the
        ' five-second window.
        Assert.InRange((gs.GetSpecialTimeNow() - DateTime.Now).TotalSeconds, -5, 5)

        gs.SynchronizedSpecialTime(DateTime.Now.AddHours(-2))
        Assert.InRange((gs.GetSpecialTimeNow() - DateTime.Now).TotalMinutes, -120.1, -119.9)
    End Sub

    <Fact>
    Public Sub BasketImportTypesDefaultsParsingAndReplacing()
        ' A new instance offers all five import types in this fixed order.
        Dim defaults As New GlobalSettingClass()
        Assert.Equal(New Enums.EshopBasketImportType() {Enums.EshopBasketImportType.Semicolon_CodeAmount, Enums.EshopBasketImportType.Semicolon_CodeManufacturerAmount,
                      Enums.EshopBasketImportType.Tabulator_CodeAmount, Enums.EshopBasketImportType.Semicolon_IndexPrefixAmount,
                      Enums.EshopBasketImportType.Semicolon_EANAmount}, defaults.GetBasketImportTypes().ToArray())

        Dim gs As New GlobalSettingClass()
        ' Parsing keeps the order of the string and keeps 4 and 1. The x, the empty field and the
        ' 9 are dropped.
        gs.SetBasketImportTypes("4;x;9;;1")
        Assert.Equal(New Enums.EshopBasketImportType() {Enums.EshopBasketImportType.Semicolon_EANAmount, Enums.EshopBasketImportType.Semicolon_CodeManufacturerAmount}, gs.GetBasketImportTypes().ToArray())
        ' A new string replaces the earlier list rather than adding to it.
        gs.SetBasketImportTypes("2")
        Assert.Equal(New Enums.EshopBasketImportType() {Enums.EshopBasketImportType.Tabulator_CodeAmount}, gs.GetBasketImportTypes().ToArray())

        Dim none As New GlobalSettingClass()
        ' When nothing parses, the list stays empty and the defaults are not restored.
        none.SetBasketImportTypes("a;;b")
        Assert.Empty(none.GetBasketImportTypes())
    End Sub

    <Fact>
    Public Sub StockViewForAnonymousUsersIsCoerced()
        Dim gs As New GlobalSettingClass()
        gs.ShowStockToNotLoggedUsers = Enums.StockViewTypes.NumerTo5
        Assert.Equal(Enums.StockViewTypes.NumerTo5, gs.ShowStockToNotLoggedUsers)
        gs.ShowStockToNotLoggedUsers = Enums.StockViewTypes.ViewNone
        Assert.Equal(Enums.StockViewTypes.ViewNone, gs.ShowStockToNotLoggedUsers)
        ' UseGlobalSetting and an undefined value such as 42 both read back as SymbolImages, while
        ' NumerTo5 and ViewNone are kept.
        gs.ShowStockToNotLoggedUsers = Enums.StockViewTypes.UseGlobalSetting
        Assert.Equal(Enums.StockViewTypes.SymbolImages, gs.ShowStockToNotLoggedUsers)
        gs.ShowStockToNotLoggedUsers = CType(42, Enums.StockViewTypes)
        Assert.Equal(Enums.StockViewTypes.SymbolImages, gs.ShowStockToNotLoggedUsers)
    End Sub

    <Fact>
    Public Sub GettersTrimAndConvert()
        Dim gs As New GlobalSettingClass()
        ' An unset password reads as an empty string.
        Assert.Equal("", gs.SMTPServerPass)
        gs.GLOBAL_EshopName = "  Autodíly  "
        gs.SMTPServerPass = " tajne heslo "
        gs.TecDocCountry = "CZ "
        Assert.Equal("Autodíly", gs.GLOBAL_EshopName)
        Assert.Equal("tajne heslo", gs.SMTPServerPass)
        Assert.Equal("CZ", gs.TecDocCountry)
        ' Nothing is accepted by the setter, and the getter then throws NullReferenceException.
        gs.SMTPServerPass = Nothing
        Assert.Throws(Of NullReferenceException)(Function() gs.SMTPServerPass)

        ' This flag comes back as the string "True", not as a Boolean.
        gs.SetShowSystemReplaces(True)
        Assert.Equal("True", gs.GetShowSystemReplaces())
        ' Any non-zero integer, negative included, reads as true, and zero reads as false.
        gs.SetEnableShowSettingPriceFilter(-3)
        Assert.True(gs.GetEnableShowSettingPriceFilter())
        gs.SetEnableShowSettingPriceFilter(0)
        Assert.False(gs.GetEnableShowSettingPriceFilter())
        gs.SetHideBasketPDFExport("1")
        Assert.True(gs.GetHideBasketPDFExport())
        ' A string that does not convert to Boolean throws InvalidCastException and leaves the
        ' earlier true value in place.
        Assert.Throws(Of InvalidCastException)(Sub() gs.SetHideBasketPDFExport("ano"))
        Assert.True(gs.GetHideBasketPDFExport())
    End Sub

End Class
