''' <summary>
''' Holds one user's account identity, display preferences, ordering options and catalog licence
''' data as a mutable settings object with defaults and no behaviour beyond a single null guard.
''' Storage falls into two groups. Properties and fields without NonSerialized travel with the
''' object when a runtime formatter serializes it. Each NonSerialized field is dropped, and because
''' formatters skip constructors and field initializers, it comes back as False, 0 or Nothing
''' instead of its declared default. Most NonSerialized values are reached through Get/Set method
''' pairs and most serialized ones through properties. Setters overwrite without checking range or
''' null, and no call order is required.
''' </summary>
<Serializable()>
Public Class UserSettingClass
    ''' <summary>
    ''' Starts at -1 rather than the Integer default of 0, so a value that was never assigned stays
    ''' distinguishable from an assigned 0; several other identifier fields and properties here also
    ''' start at -1.
    ''' </summary>
    Public Property IDPartner As Integer = -1
    Public Property IDProvozovna As Integer = -1
    Public Property ProviderIDProvozovna As Integer = -1
    ''' <summary>
    ''' Nothing on a new instance, so readers must check it before dereferencing.
    ''' </summary>
    Public Property ProviderProvozovna As ProviderProvozovna = Nothing
    ''' <summary>
    ''' IDService and IDServiceUser are Long, unlike the Integer identifiers around them, and also
    ''' start at -1.
    ''' </summary>
    Public Property IDService As Long = -1
    Public Property IDServiceUser As Long = -1
    ''' <summary>
    ''' No initializer, so the list is Nothing until a caller assigns one, and calling a member such
    ''' as Contains on a fresh instance throws NullReferenceException.
    ''' </summary>
    Public Property Roles As List(Of String)
    Public Property ProviderIDSklad As Integer = -1
    Public Property ProviderIDStredisko As Integer = -1
    Public Property ProviderNazevStrediska As String = ""
    ''' <summary>
    ''' No initializer, so a new instance holds the enum member whose underlying value is 0, or
    ''' plain 0 if the enum defines no such member.
    ''' </summary>
    Public Property StockControlType As Enums.StockControlTypes

    ''' <summary>
    ''' Serialized backing fields for the USER_ properties further down; each property reads and
    ''' writes its field directly.
    ''' </summary>
    Private iUSER_ViewDiscount As Boolean = False
    Private iUSER_ViewInvoices As Boolean = False
    Private iUSER_ViewOrders As Boolean = False
    Private iUSER_ViewSellInfo As Boolean = False
    Private iUSER_ViewMechanicItemDetails As Boolean = False
    ''' <summary>
    ''' These enum defaults apply only to a new instance; the fields are serialized, so a
    ''' deserialized copy keeps whatever value was last set.
    ''' </summary>
    Private iUSER_ViewTypeStock As Enums.StockViewTypes = Enums.StockViewTypes.SymbolImages
    Private iUSER_ViewTypePrices As Enums.PriceViewTypes = Enums.PriceViewTypes.ViewEndPrice
    ''' <summary>
    ''' Page size starts at 25; USER_ViewPageSize stores any Integer, so 0 or a negative value is
    ''' kept as given.
    ''' </summary>
    Private iUSER_ViewPageSize As Integer = 25
    ''' <summary>
    ''' No initializer, so False on a new instance.
    ''' </summary>
    Private iUSER_ViewTecDocOther As Boolean
    ''' <summary>
    ''' No initializer, so Nothing on a new instance; USER_TecDocLanguages turns Nothing into an
    ''' empty string when read.
    ''' </summary>
    Private iUSER_TecDocLanguages As String
    Private iUSER_ExpandMarks As Boolean = False
    Private iUSER_ViewItemType As Enums.ItemViewTypes = Enums.ItemViewTypes.DetailList
    ''' <summary>
    ''' Separate from iUSER_ViewItemType although both start at DetailList; changing one leaves the
    ''' other as it was.
    ''' </summary>
    Private iUSER_ViewSubstitutionsType As Enums.ItemViewTypes = Enums.ItemViewTypes.DetailList


    Private iInfoSection_BonusSystem As Boolean = False
    Private iLockDayDiscount As Boolean = False
    Private iViewGroupNumberOnElectro As Boolean = False

    ''' <summary>
    ''' One of the few serialized flags that starts True; it is read and written through
    ''' DefViewAllManu.
    ''' </summary>
    Private iDefViewAllManu As Boolean = True
    Private iLogin As String = ""
    Private iPassword As String = ""
    Private iPassword2 As String = ""
    Private iNazevSidlo As String = ""
    Private iZaraditJako As String = ""
    Private iNazevProvozovna As String = ""
    Private iAdresaSidlo As String = ""
    Private iAdresaProvozovna As String = ""
    ''' <summary>
    ''' No initializers, so these hold their type's default until CurrencyDefault, CurrencyOfPayment
    ''' and ExchangeRate are assigned.
    ''' </summary>
    Private iDefaultCurrency As RALMETECCurrency.CurrencyInfo
    Private iPaymentCurrency As RALMETECCurrency.CurrencyInfo
    Private iExchangeRate As RALMETECCurrency.ExchnageRate

    ''' <summary>
    ''' The request-limit values are only stored here; nothing in this class counts searches or
    ''' compares them with the daily limit, which starts at 30.
    ''' </summary>
    Private iSearchRequestLimited As Boolean = False
    Private iSearchRequestLimitPermanentBlock As Boolean = False
    Private iSearchRequestLimitPerDay As Integer = 30
    ''' <summary>
    ''' Localization defaults to Enums.Languages.CZ on a new instance.
    ''' </summary>
    Private iLocalizationLanguage As Enums.Languages = Enums.Languages.CZ
    Private iSupervisorMode As Boolean = False
    ''' <summary>
    ''' AdminMode is an Integer starting at 0, not a Boolean like SupervisorMode; AdminFili starts
    ''' at -1.
    ''' </summary>
    Private iAdminMode As Integer = 0
    Private iAdminFili As Integer = -1
    Private iAdminName As String = ""
    Private iAdminSigniture As String = ""
    Private iAuDaConLicenceNumber As String = ""
    Private iAuDaConLicenceHash As String = ""
    Private iAuDaConLicenced As Boolean = False
    Private iAuDaConCatalogManufacturer As Integer = 37
    Private iAuDaConCatalogModel As Integer = 2034
    Private iAuDaConCatalogEngine As Integer = 10486
    ''' <summary>
    ''' Serialized, yet exposed through getApplBlockProduct and setApplBlockProduct rather than
    ''' through a property.
    ''' </summary>
    Private iApplBlockProduct As Boolean = False

    ''' <summary>
    ''' Starts True and is read and written through the OrderConfirmTradinTerms property.
    ''' </summary>
    Private iOrderConfirmTradingTerms As Boolean = True

    Public Property OrderNotAllowed As Boolean = False
    Private iApsiViceDodavatelu As Boolean = False
    ''' <summary>
    ''' Starts at -1 and sits beside the ApsiViceDodavatelu flag; the class does not link one value
    ''' to the other when either is set.
    ''' </summary>
    Private iApsiViceDodavateluSelectedPartner As Integer = -1
    ''' <summary>
    ''' These nullable flags start as Nothing, which gives three states: True, False and not set.
    ''' Readers must test HasValue or use GetValueOrDefault before treating one as a Boolean.
    ''' </summary>
    Public Property ShowTecDocParams As Boolean? = Nothing
    Public Property ShowTecDocMarks As Boolean? = Nothing
    Public Property Basket_ShowAddItem As Boolean? = Nothing
    Public Property Basket_ShowImportItems As Boolean? = Nothing
    Public Property Order_ShowOrderType As Boolean? = Nothing
    Public Property Order_ShowNotOnStock As Boolean? = Nothing
    Public Property Order_ShowStock As Boolean? = Nothing
    Public Property Order_ShowDelivery As Boolean? = Nothing


    ''' <summary>
    ''' Credit starts disabled, with both amounts at 0; the with-VAT and without-VAT amounts are
    ''' stored independently, and neither is derived from the other.
    ''' </summary>
    Public Property CreditEnabled As Boolean = False
    Public Property CreditWithVat As Double = 0
    Public Property CreditWithoutVat As Double = 0
    Public Property IDDoprava As Integer = -1
    ''' <summary>
    ''' A new list is created for each instance, so two settings objects share one only if a caller
    ''' assigns the same list to both.
    ''' </summary>
    Public Property DeliveryTimes2Customer As RALMETEC.DeliveryTimes2CustomerList = New RALMETEC.DeliveryTimes2CustomerList
    Public Property BannerCategory As Integer = -1
    Public Property Additional_Margin As Double = 0
    ''' <summary>
    ''' Private and serialized, reachable only through getSwitchMarginPrice and
    ''' setSwitchMarginPrice.
    ''' </summary>
    Private SwitchMarginPrice As Boolean = False
    Public Property ShowTypePriceVat As Integer = 0

    ''' <summary>
    ''' Serialized and public; it is distinct from the NonSerialized eshopDefaultSettingPriceFilter
    ''' below, and both start at 0 but change independently.
    ''' </summary>
    Public Property SettingPriceFilter As Integer = 0
    ''' <summary>
    ''' registrace ztraticeho zakaznika 
    ''' </summary>
    Private iWebRegistration As Boolean = False


    ''' <summary>
    ''' Not serialized, and separate from the serialized Login property; after deserialization it
    ''' holds Nothing rather than String.Empty, so GetLoginName then returns Nothing.
    ''' </summary>
    <NonSerialized()>
    Private _loginName As String = String.Empty

    ''' <summary>
    ''' The grid item counts default to 5, 10 and 6 on a new instance; because they are
    ''' NonSerialized, a deserialized copy reads 0 for each until the setters run again.
    ''' </summary>
    <NonSerialized()>
    Private settingGridItemsDetail As Integer = 5

    <NonSerialized()>
    Private settingGridItemsList As Integer = 10

    <NonSerialized()>
    Private settingGridItemsTiles As Integer = 6

    ''' <summary>
    ''' Every field from here down to _region is NonSerialized. On a deserialized copy its strings
    ''' read Nothing and its flags read False, although new instances start with empty strings and,
    ''' for the expand flags, True.
    ''' </summary>
    <NonSerialized()>
    Private boxDirectSearchTitleSystem As String = ""

    <NonSerialized()>
    Private boxHistoryExpand As Boolean = True
    <NonSerialized()>
    Private boxTopItemExpand As Boolean = True

    <NonSerialized()>
    Private eshopDefaultSettingPriceFilter As Integer = 0

    ''' <summary>
    ''' Returns the field as stored, including Nothing when the instance was deserialized and
    ''' SetLoginName has not been called since.
    ''' </summary>
    Public Function GetLoginName() As String
        Return _loginName
    End Function

    Public Sub SetLoginName(ByVal value As String)
        _loginName = value
    End Sub


    ''' <summary>
    ''' Starts False, and as a NonSerialized Boolean it is also False after deserialization, so for
    ''' this flag the two cases agree.
    ''' </summary>
    <NonSerialized()>
    Private tecDocConstGrpVertical As Boolean = False

    <NonSerialized()>
    Private boxCreditExpand As Boolean = True
    <NonSerialized()>
    Private boxCallbackExpand As Boolean = True
    <NonSerialized()>
    Private boxCustomLinksExpand As Boolean = True

    <NonSerialized()>
    Private spzBoxTitle As String = ""

    ''' <summary>
    ''' Catalog box strings, one per catalog kind, each with its own Get/Set pair below; all start
    ''' empty, and none is checked against the others.
    ''' </summary>
    <NonSerialized()>
    Private boxCatalogTypeTecDoc As String = ""
    <NonSerialized()>
    Private boxCatalogTypeLaximo As String = ""
    <NonSerialized()>
    Private boxCatalogTypeAci As String = ""
    <NonSerialized()>
    Private boxCatalogTypeAllstar As String = ""
    <NonSerialized()>
    Private boxCatalogTypeUniversal As String = ""
    <NonSerialized()>
    Private boxCatalogTypeAlrerex As String = ""

    <NonSerialized()>
    Private boxCatalogTypeAciUni As String = ""
    <NonSerialized()>
    Private boxCatalogTypeAciAircon As String = ""
    <NonSerialized()>
    Private boxCatalogTypeAciExhaust As String = ""
    <NonSerialized()>
    Private boxCatalogTypeAciCloth As String = ""
    <NonSerialized()>
    Private boxCatalogTypeDirectSearch As String = ""
    ''' <summary>
    ''' Written by SetTecDocDocArticleSelectorTip and read by GetTecDocDocArticleSelectorTip; it
    ''' reads Nothing after deserialization until set again.
    ''' </summary>
    <NonSerialized()>
    Private tecDocDocArticleSelectorTip As String = ""
    Public Sub SetBoxDirectSearchTitleSystem(ByVal value As String)
        boxDirectSearchTitleSystem = value
    End Sub

    Public Sub SetTecDocDocArticleSelectorTip(ByVal value As String)
        tecDocDocArticleSelectorTip = value
    End Sub

    ''' <summary>
    ''' Declares three elements, indices 0 to 2, all 0 on a new instance. Being NonSerialized, the
    ''' array is Nothing on a deserialized copy, so getPellanexSklady can return Nothing.
    ''' </summary>
    <NonSerialized()>
    Private PellanexSklady(2) As Integer

    ''' <summary>
    ''' An Integer level starting at 0; setAPPLBLockLevel accepts any value without a range check.
    ''' </summary>
    <NonSerialized()>
    Private APPLBLockLevel As Integer = 0


    <NonSerialized()>
    Private _RememberLogin As Boolean = False

    ''' <summary>
    ''' No initializer, so it holds the type's default until setCountryInfo assigns a value.
    ''' </summary>
    <NonSerialized()>
    Private _CountryInfo As RALMETECCurrency.CountryInfo

    <NonSerialized()>
    Private _GordonProductSimpleBlock As Boolean = False

    <NonSerialized()>
    Private _orderAllowAfterCreditIsOver As Boolean = False

    ''' <summary>
    ''' Starts True, but as a NonSerialized field it reads False on a deserialized copy, so
    ''' GetSendOrderEmail then returns False until SetSendOrderEmail is called.
    ''' </summary>
    <NonSerialized()>
    Private _SendOrderEmail As Boolean = True


    ''' <summary>
    ''' The hub and distribution-centre identifiers start at -1 on a new instance but read 0 after
    ''' deserialization, because the -1 initializer does not run then.
    ''' </summary>
    <NonSerialized()>
    Private _hub As Integer = -1

    ''' <summary>
    ''' The hub and distribution-centre names are kept apart from their numeric identifiers; setting
    ''' an identifier does not update its name.
    ''' </summary>
    <NonSerialized()>
    Private _centrumDistribuciNazev As String = String.Empty

    <NonSerialized()>
    Private _hubNazev As String = String.Empty


    <NonSerialized()>
    Private _centrumDistribuci As Integer = -1

    <NonSerialized()>
    Private _orderDocumentFaktura As Boolean = False
    <NonSerialized()>
    Private _orderDocumentFiskalny As Boolean = False
    <NonSerialized()>
    Private _orderDocumentWZ As Boolean = False
    ''' <summary>
    ''' Defaults to Invoice on a new instance. After deserialization it holds the enum member with
    ''' underlying value 0, which equals Invoice only if Invoice is that member.
    ''' </summary>
    <NonSerialized()>
    Private _baseOrderDocument As Enums.OrderDocumentAppl = Enums.OrderDocumentAppl.Invoice

    ''' <summary>
    ''' No initializer, so it is 0 both on a new instance and after deserialization.
    ''' </summary>
    <NonSerialized()>
    Private _warehouseStateInBasket As Integer

    <NonSerialized()>
    Private _OrderStockApa As Boolean = False

    ''' <summary>
    ''' The segment, transport and region strings start as String.Empty and read Nothing after
    ''' deserialization.
    ''' </summary>
    <NonSerialized()>
    Private _segmentId As String = String.Empty

    <NonSerialized()>
    Private _transportId As String = String.Empty

    <NonSerialized()>
    Private _region As String = String.Empty

    ''' <summary>
    ''' Auto-implemented and serialized; it is independent of USER_ViewItemType and has its own
    ''' default of ElectroProfi.
    ''' </summary>
    Public Property USER_ViewItemTypeElectro As Enums.ItemViewTypes = Enums.ItemViewTypes.ElectroProfi

    ''' <summary>
    ''' Each AuDaCon list maps an Enums.AudaconProduct key to one value and keeps its keys sorted by
    ''' enum value. Reading a missing key through the indexer throws KeyNotFoundException, while
    ''' assigning through the indexer adds or replaces an entry, so guard reads with ContainsKey or
    ''' TryGetValue. Every instance starts with its own empty lists.
    ''' </summary>
    Public Property AuDaConUrl() As New SortedList(Of Enums.AudaconProduct, String)

    Public Property AuDaConTecRMIUrl() As New SortedList(Of Enums.AudaconProduct, String)

    Public Property AuDaConLicenceNumber() As New SortedList(Of Enums.AudaconProduct, String)

    Public Property AuDaConLicenceHash() As New SortedList(Of Enums.AudaconProduct, String)

    ''' <summary>
    ''' Holds one Boolean per product; a product with no entry is absent rather than False, so an
    ''' indexer read for it throws.
    ''' </summary>
    Public Property AuDaConLicenced() As New SortedList(Of Enums.AudaconProduct, Boolean)

    Public Property AuDaConLanguage() As New SortedList(Of Enums.AudaconProduct, String)

    ''' <summary>
    ''' A single country string for all products, unlike the per-product lists around it; it
    ''' defaults to "cz".
    ''' </summary>
    Public Property AuDaConCountry() As String = "cz"

    Public Property AuDaConCompanyName() As New SortedList(Of Enums.AudaconProduct, String)

    Public Property AuDaConUserName() As New SortedList(Of Enums.AudaconProduct, String)

    Public Property AuDaConPassword() As New SortedList(Of Enums.AudaconProduct, String)

    ''' <summary>
    ''' Catalog selection identifiers as public auto properties, each starting at 0 and serialized
    ''' with the object.
    ''' </summary>
    Public Property AuDaConCatalogManufacturer As Integer = 0
    Public Property AuDaConCatalogModel As Integer = 0
    Public Property AuDaConCatalogEngine As Integer = 0

    ''' <summary>
    ''' Returns the basket stock state, which is 0 until SetWarehouseStateInBasket is called and 0
    ''' again after deserialization.
    ''' </summary>
    Public Function GetWarehouseStateInBasket() As Integer
        Return _warehouseStateInBasket
    End Function
    Public Sub SetWarehouseStateInBasket(ByVal value As Integer)
        _warehouseStateInBasket = value
    End Sub

    Public Function GetBoxHistoryExpand() As Boolean
        Return boxHistoryExpand
    End Function

    Public Sub SetBoxHistoryExpand(ByVal value As Boolean)
        boxHistoryExpand = value
    End Sub

    ''' <summary>
    ''' The getter and setter pairs from here on return or overwrite their backing field directly;
    ''' none checks its input, so negative counts or Nothing strings are stored as given.
    ''' </summary>
    Public Function GetSettingGridItemsDetail() As Integer
        Return settingGridItemsDetail
    End Function

    Public Sub SetSettingGridItemsDetail(ByVal value As Integer)
        settingGridItemsDetail = value
    End Sub

    Public Function GetSettingGridItemsList() As Integer
        Return settingGridItemsList
    End Function

    Public Sub SetSettingGridItemsList(ByVal value As Integer)
        settingGridItemsList = value
    End Sub

    Public Function GetSettingGridItemsTiles() As Integer
        Return settingGridItemsTiles
    End Function

    Public Sub SetSettingGridItemsTiles(ByVal value As Integer)
        settingGridItemsTiles = value
    End Sub

    Public Function GetBoxDirectSearchTitleSystem() As String
        Return boxDirectSearchTitleSystem
    End Function

    Public Function GetTecDocDocArticleSelectorTip() As String
        Return tecDocDocArticleSelectorTip
    End Function
    Public Function GetBoxTopItemExpand() As Boolean
        Return boxTopItemExpand
    End Function

    Public Sub SetBoxTopItemExpand(ByVal value As Boolean)
        boxTopItemExpand = value
    End Sub

    Public Function GetEshopDefaultSettingPriceFilter() As Integer
        Return eshopDefaultSettingPriceFilter
    End Function

    Public Sub SetEshopDefaultSettingPriceFilter(ByVal value As Integer)
        eshopDefaultSettingPriceFilter = value
    End Sub

    Public Function GetTecDocConstGrpVertical() As Boolean
        Return tecDocConstGrpVertical
    End Function

    Public Sub SetTecDocConstGrpVertical(ByVal value As Boolean)
        tecDocConstGrpVertical = value
    End Sub

    Public Function GetOrderDocumentFaktura() As Boolean
        Return _orderDocumentFaktura
    End Function

    Public Sub SetOrderDocumentFaktura(ByVal value As Boolean)
        _orderDocumentFaktura = value
    End Sub

    Public Function GetBoxCustomLinksExpand() As Boolean
        Return boxCustomLinksExpand
    End Function

    Public Sub SetBoxCustomLinksExpand(ByVal value As Boolean)
        boxCustomLinksExpand = value
    End Sub

    Public Function GetBoxCallbackExpand() As Boolean
        Return boxCallbackExpand
    End Function

    Public Sub SetBoxCallbackExpand(ByVal value As Boolean)
        boxCallbackExpand = value
    End Sub

    Public Function GetSpzBoxTitle() As String
        Return spzBoxTitle
    End Function

    Public Sub SetSpzBoxTitle(ByVal value As String)
        spzBoxTitle = value
    End Sub

    Public Function GetBoxCatalogTypeTecDoc() As String
        Return boxCatalogTypeTecDoc
    End Function

    Public Sub SetBoxCatalogTypeTecDoc(ByVal value As String)
        boxCatalogTypeTecDoc = value
    End Sub

    Public Function GetBoxCatalogTypeLaximo() As String
        Return boxCatalogTypeLaximo
    End Function

    Public Sub SetBoxCatalogTypeLaximo(ByVal value As String)
        boxCatalogTypeLaximo = value
    End Sub

    Public Function GetBoxCatalogTypeAci() As String
        Return boxCatalogTypeAci
    End Function

    Public Sub SetBoxCatalogTypeAci(ByVal value As String)
        boxCatalogTypeAci = value
    End Sub

    Public Function GetBoxCatalogTypeAllstar() As String
        Return boxCatalogTypeAllstar
    End Function

    Public Sub SetBoxCatalogTypeAllstar(ByVal value As String)
        boxCatalogTypeAllstar = value
    End Sub

    Public Function GetBoxCatalogTypeUniversal() As String
        Return boxCatalogTypeUniversal
    End Function

    Public Sub SetBoxCatalogTypeUniversal(ByVal value As String)
        boxCatalogTypeUniversal = value
    End Sub

    Public Function GetBoxCatalogTypeAlrerex() As String
        Return boxCatalogTypeAlrerex
    End Function

    Public Sub SetBoxCatalogTypeAlrerex(ByVal value As String)
        boxCatalogTypeAlrerex = value
    End Sub

    Public Function GetBoxCatalogTypeAciUni() As String
        Return boxCatalogTypeAciUni
    End Function

    Public Sub SetBoxCatalogTypeAciUni(ByVal value As String)
        boxCatalogTypeAciUni = value
    End Sub

    Public Function GetBoxCatalogTypeAciAircon() As String
        Return boxCatalogTypeAciAircon
    End Function

    Public Sub SetBoxCatalogTypeAciAircon(ByVal value As String)
        boxCatalogTypeAciAircon = value
    End Sub

    Public Function GetBoxCatalogTypeAciExhaust() As String
        Return boxCatalogTypeAciExhaust
    End Function

    Public Sub SetBoxCatalogTypeAciExhaust(ByVal value As String)
        boxCatalogTypeAciExhaust = value
    End Sub


    Public Function GetBoxCatalogTypeAciCloth() As String
        Return boxCatalogTypeAciCloth
    End Function

    Public Sub SetBoxCatalogTypeAciCloth(ByVal value As String)
        boxCatalogTypeAciCloth = value
    End Sub

    Public Function GetBoxCatalogTypeDirectSearch() As String
        Return boxCatalogTypeDirectSearch
    End Function

    Public Sub SetBoxCatalogTypeDirectSearch(ByVal value As String)
        boxCatalogTypeDirectSearch = value
    End Sub

    Public Function GetBoxCreditExpand() As Boolean
        Return boxCreditExpand
    End Function

    Public Sub SetBoxCreditExpand(ByVal value As Boolean)
        boxCreditExpand = value
    End Sub
    Public Function GetOrderDocumentFiskalny() As Boolean
        Return _orderDocumentFiskalny
    End Function

    Public Sub SetOrderDocumentFiskalny(ByVal value As Boolean)
        _orderDocumentFiskalny = value
    End Sub

    Public Function GetSegmentId() As String
        Return _segmentId
    End Function
    Public Sub SetSegmentId(ByVal value As String)
        _segmentId = value
    End Sub
    Public Sub SetRegion(ByVal value As String)
        _region = value
    End Sub

    Public Function GetRegion() As String
        Return _region
    End Function

    Public Function GetTransportId() As String
        Return _transportId
    End Function

    Public Sub SetTransportId(ByVal value As String)
        _transportId = value
    End Sub
    Public Function GetOrderDocumentWZ() As Boolean
        Return _orderDocumentWZ
    End Function

    Public Sub SetOrderDocumentWZ(ByVal value As Boolean)
        _orderDocumentWZ = value
    End Sub
    Public Function GetBaseOrderDocument() As Enums.OrderDocumentAppl
        Return _baseOrderDocument
    End Function

    Public Sub SetBaseOrderDocument(ByVal value As Enums.OrderDocumentAppl)
        _baseOrderDocument = value
    End Sub
    Public Function GetHub() As Integer
        Return _hub
    End Function

    Public Sub SetHub(ByVal value As Integer)
        _hub = value
    End Sub
    Public Function GetHubNazev() As String
        Return _hubNazev
    End Function

    Public Sub SetHubNazev(ByVal value As String)
        _hubNazev = value
    End Sub


    Public Function GetCentrumDistribuci() As Integer
        Return _centrumDistribuci
    End Function

    Public Sub SetCentrumDistribuci(ByVal value As Integer)
        _centrumDistribuci = value
    End Sub


    Public Function GetCentrumDistribuciNazev() As String
        Return _centrumDistribuciNazev
    End Function

    Public Sub SetCentrumDistribuciNazev(ByVal value As String)
        _centrumDistribuciNazev = value
    End Sub
    Public Function GetSendOrderEmail() As Boolean
        Return _SendOrderEmail
    End Function

    Public Sub SetSendOrderEmail(ByVal value As Boolean)
        _SendOrderEmail = value
    End Sub
    Public Function getGordonProductSimpleBlock() As Boolean
        Return _GordonProductSimpleBlock
    End Function

    Public Sub setGordonProductSimpleBlock(ByVal value As Boolean)
        _GordonProductSimpleBlock = value
    End Sub

    Public Function GetOrderAllowAfterCreditIsOver() As Boolean
        Return _orderAllowAfterCreditIsOver
    End Function

    Public Sub SetOrderAllowAfterCreditIsOver(ByVal value As Boolean)
        _orderAllowAfterCreditIsOver = value
    End Sub

    Public Function getCountryInfo() As RALMETECCurrency.CountryInfo
        Return _CountryInfo
    End Function
    Public Sub setCountryInfo(ByVal value As RALMETECCurrency.CountryInfo)
        _CountryInfo = value
    End Sub


    ''' <summary>
    ''' Unlike most neighbouring pairs, this one is backed by the serialized iApplBlockProduct, so
    ''' its value survives serialization.
    ''' </summary>
    Public Function getApplBlockProduct() As Boolean
        Return iApplBlockProduct
    End Function
    Public Sub setApplBlockProduct(ByVal value As Boolean)
        iApplBlockProduct = value
    End Sub
    Public Function GetOrderStockApa() As Boolean
        Return _OrderStockApa
    End Function

    Public Sub SetOrderStockApa(ByVal value As Boolean)
        _OrderStockApa = value
    End Sub

    ''' <summary>
    ''' _RememberLogin is NonSerialized and starts False, so a deserialized copy reads False here
    ''' until setRememberLogin runs.
    ''' </summary>
    Public Function getRememberLogin() As Boolean
        Return _RememberLogin
    End Function
    Public Sub setRememberLogin(ByVal value As Boolean)
        _RememberLogin = value
    End Sub
    Public Function getAPPLBLockLevel() As Integer
        Return APPLBLockLevel
    End Function

    Public Sub setAPPLBLockLevel(ByVal value As Integer)
        APPLBLockLevel = value
    End Sub
    ''' <summary>
    ''' Returns the stored array itself, not a copy, so writing an element of the result changes
    ''' this instance's value too.
    ''' </summary>
    Public Function getPellanexSklady() As Integer()
        Return PellanexSklady
    End Function

    ''' <summary>
    ''' Keeps the caller's array reference without copying it or checking its length, so later
    ''' changes the caller makes to that array show through getPellanexSklady; Nothing is stored as
    ''' well.
    ''' </summary>
    Public Sub setPellanexSklady(ByVal value As Integer())
        PellanexSklady = value
    End Sub
    ''' <summary>
    ''' Backed by a serialized private field, so unlike most Get/Set pairs here the value survives
    ''' serialization.
    ''' </summary>
    Public Function getSwitchMarginPrice() As Boolean
        Return SwitchMarginPrice
    End Function

    Public Sub setSwitchMarginPrice(ByVal value As Boolean)
        SwitchMarginPrice = value
    End Sub
    ''' <summary>
    ''' Backed by the serialized iWebRegistration field, so the value travels with the object.
    ''' </summary>
    Public Function GetWebRegistration() As Boolean
        Return iWebRegistration
    End Function
    Public Sub SetWebRegistration(ByVal value As Boolean)
        iWebRegistration = value
    End Sub

    ''' <summary>
    ''' The properties from here on wrap serialized i-prefixed fields and read or write them with no
    ''' checks.
    ''' </summary>
    Public Property USER_ViewDiscount() As Boolean
        Get
            Return iUSER_ViewDiscount
        End Get
        Set(ByVal value As Boolean)
            iUSER_ViewDiscount = value
        End Set
    End Property
    Public Property USER_ViewInvoices() As Boolean
        Get
            Return iUSER_ViewInvoices
        End Get
        Set(ByVal value As Boolean)
            iUSER_ViewInvoices = value
        End Set
    End Property
    Public Property USER_ViewMechanicItemDetails() As Boolean
        Get
            Return iUSER_ViewMechanicItemDetails
        End Get
        Set(ByVal value As Boolean)
            iUSER_ViewMechanicItemDetails = value
        End Set
    End Property
    Public Property USER_ViewOrders() As Boolean
        Get
            Return iUSER_ViewOrders
        End Get
        Set(ByVal value As Boolean)
            iUSER_ViewOrders = value
        End Set
    End Property
    Public Property USER_ViewSellInfo() As Boolean
        Get
            Return iUSER_ViewSellInfo
        End Get
        Set(ByVal value As Boolean)
            iUSER_ViewSellInfo = value
        End Set
    End Property
    Public Property InfoSection_BonusSystem() As Boolean
        Get
            Return iInfoSection_BonusSystem
        End Get
        Set(ByVal value As Boolean)
            iInfoSection_BonusSystem = value
        End Set
    End Property
    Public Property USER_ViewTypeStock() As Enums.StockViewTypes
        Get
            Return iUSER_ViewTypeStock
        End Get
        Set(ByVal value As Enums.StockViewTypes)
            iUSER_ViewTypeStock = value
        End Set
    End Property
    Public Property USER_ViewTypePrices() As Enums.PriceViewTypes
        Get
            Return iUSER_ViewTypePrices
        End Get
        Set(ByVal value As Enums.PriceViewTypes)
            iUSER_ViewTypePrices = value
        End Set
    End Property

    Public Property USER_ViewTecDocOther As Boolean
        Get
            Return iUSER_ViewTecDocOther
        End Get
        Set(value As Boolean)
            iUSER_ViewTecDocOther = value
        End Set
    End Property

    ''' <summary>
    ''' The only accessor in the class that changes a value on the way out: the getter returns an
    ''' empty string in place of Nothing.
    ''' </summary>
    Public Property USER_TecDocLanguages As String
        Get
            ' IIf is a function, so both branches are evaluated before it picks one, and CStr
            ' turns its Object result back into a String. For example, on a new instance the field
            ' is Nothing and the getter returns an empty string; after setting the property to
            ' "x", the getter returns "x".
            Return CStr(IIf(iUSER_TecDocLanguages Is Nothing, "", iUSER_TecDocLanguages))
        End Get
        Set(value As String)
            iUSER_TecDocLanguages = value
        End Set

    End Property
    Public Property USER_ExpandMarks As Boolean
        Get
            Return iUSER_ExpandMarks
        End Get
        Set(value As Boolean)
            iUSER_ExpandMarks = value
        End Set
    End Property
    ''' <summary>
    ''' No bounds are enforced: assigning 0 stores 0, and reading then returns 0.
    ''' </summary>
    Public Property USER_ViewPageSize() As Integer
        Get
            Return iUSER_ViewPageSize
        End Get
        Set(ByVal value As Integer)
            iUSER_ViewPageSize = value
        End Set
    End Property
    Public Property USER_ViewItemType() As Enums.ItemViewTypes
        Get
            Return iUSER_ViewItemType
        End Get
        Set(ByVal value As Enums.ItemViewTypes)
            iUSER_ViewItemType = value
        End Set
    End Property
    Public Property USER_ViewSubstitutionsType() As Enums.ItemViewTypes
        Get
            Return iUSER_ViewSubstitutionsType
        End Get
        Set(ByVal value As Enums.ItemViewTypes)
            iUSER_ViewSubstitutionsType = value
        End Set
    End Property


    ''' <summary>
    ''' Wraps the serialized iLogin; GetLoginName and SetLoginName use a separate NonSerialized
    ''' field, so the two can hold different values.
    ''' </summary>
    Public Property Login() As String
        Get
            Return iLogin
        End Get
        Set(ByVal value As String)
            iLogin = value
        End Set
    End Property
    ''' <summary>
    ''' Password and Password2 are separate serialized strings, and setting one does not change the
    ''' other.
    ''' </summary>
    Public Property Password() As String
        Get
            Return iPassword
        End Get
        Set(ByVal value As String)
            iPassword = value
        End Set
    End Property
    Public Property Password2() As String
        Get
            Return iPassword2
        End Get
        Set(ByVal value As String)
            iPassword2 = value
        End Set
    End Property
    Public Property NazevSidlo() As String
        Get
            Return iNazevSidlo
        End Get
        Set(ByVal value As String)
            iNazevSidlo = value
        End Set
    End Property
    Public Property ZaraditJako() As String
        Get
            Return iZaraditJako
        End Get
        Set(ByVal value As String)
            iZaraditJako = value
        End Set
    End Property
    Public Property NazevProvozovna() As String
        Get
            Return iNazevProvozovna
        End Get
        Set(ByVal value As String)
            iNazevProvozovna = value
        End Set
    End Property
    Public Property AdresaSidlo() As String
        Get
            Return iAdresaSidlo
        End Get
        Set(ByVal value As String)
            iAdresaSidlo = value
        End Set
    End Property
    Public Property AdresaProvozovna() As String
        Get
            Return iAdresaProvozovna
        End Get
        Set(ByVal value As String)
            iAdresaProvozovna = value
        End Set
    End Property
    ''' <summary>
    ''' The currency and exchange-rate properties return the stored values directly and accept any
    ''' value, including Nothing.
    ''' </summary>
    Public Property CurrencyDefault() As RALMETECCurrency.CurrencyInfo
        Get
            Return iDefaultCurrency
        End Get
        Set(ByVal value As RALMETECCurrency.CurrencyInfo)
            iDefaultCurrency = value
        End Set
    End Property
    Public Property CurrencyOfPayment() As RALMETECCurrency.CurrencyInfo
        Get
            Return iPaymentCurrency
        End Get
        Set(ByVal value As RALMETECCurrency.CurrencyInfo)
            iPaymentCurrency = value
        End Set
    End Property
    Public Property ExchangeRate() As RALMETECCurrency.ExchnageRate
        Get
            Return iExchangeRate
        End Get
        Set(ByVal value As RALMETECCurrency.ExchnageRate)
            iExchangeRate = value
        End Set
    End Property
    Public Property DefViewAllManu() As Boolean
        Get
            Return iDefViewAllManu
        End Get
        Set(ByVal value As Boolean)
            iDefViewAllManu = value
        End Set
    End Property
    Public Property SearchRequestLimited() As Boolean
        Get
            Return iSearchRequestLimited
        End Get
        Set(ByVal value As Boolean)
            iSearchRequestLimited = value
        End Set
    End Property
    Public Property LockDayDiscount() As Boolean
        Get
            Return iLockDayDiscount
        End Get
        Set(ByVal value As Boolean)
            iLockDayDiscount = value
        End Set
    End Property
    Public Property SearchRequestLimitPermanentBlock() As Boolean
        Get
            Return iSearchRequestLimitPermanentBlock
        End Get
        Set(ByVal value As Boolean)
            iSearchRequestLimitPermanentBlock = value
        End Set
    End Property
    ''' <summary>
    ''' Defaults to 30; the setter accepts any Integer, including 0 or negatives.
    ''' </summary>
    Public Property SearchRequestLimitPerDay() As Integer
        Get
            Return iSearchRequestLimitPerDay
        End Get
        Set(ByVal value As Integer)
            iSearchRequestLimitPerDay = value
        End Set
    End Property
    Public Property LocalizationLanguage() As Enums.Languages
        Get
            Return iLocalizationLanguage
        End Get
        Set(ByVal value As Enums.Languages)
            iLocalizationLanguage = value
        End Set
    End Property
    Public Property ViewGroupNumberOnElectro() As Boolean
        Get
            Return iViewGroupNumberOnElectro
        End Get
        Set(ByVal value As Boolean)
            iViewGroupNumberOnElectro = value
        End Set
    End Property
    Public Property SupervisorMode() As Boolean
        Get
            Return iSupervisorMode
        End Get
        Set(ByVal value As Boolean)
            iSupervisorMode = value
        End Set
    End Property
    ''' <summary>
    ''' An Integer, so it can carry more than two values; no range is enforced.
    ''' </summary>
    Public Property AdminMode() As Integer
        Get
            Return iAdminMode
        End Get
        Set(ByVal value As Integer)
            iAdminMode = value
        End Set
    End Property
    Public Property AdminFili() As Integer
        Get
            Return iAdminFili
        End Get
        Set(ByVal value As Integer)
            iAdminFili = value
        End Set
    End Property
    Public Property AdminName() As String
        Get
            Return iAdminName
        End Get
        Set(ByVal value As String)
            iAdminName = value
        End Set
    End Property
    Public Property AdminSigniture() As String
        Get
            Return iAdminSigniture
        End Get
        Set(ByVal value As String)
            iAdminSigniture = value
        End Set
    End Property
    ''' <summary>
    ''' Reads and writes iOrderConfirmTradingTerms, which starts True; note the property name is
    ''' OrderConfirmTradinTerms as written.
    ''' </summary>
    Public Property OrderConfirmTradinTerms() As Boolean
        Get
            Return iOrderConfirmTradingTerms
        End Get
        Set(ByVal value As Boolean)
            iOrderConfirmTradingTerms = value
        End Set
    End Property
    Public Property ApsiViceDodavatelu() As Boolean
        Get
            Return iApsiViceDodavatelu
        End Get
        Set(ByVal value As Boolean)
            iApsiViceDodavatelu = value
        End Set
    End Property
    Public Property ApsiViceDodavateluSelectedPartner() As Integer
        Get
            Return iApsiViceDodavateluSelectedPartner
        End Get
        Set(ByVal value As Integer)
            iApsiViceDodavateluSelectedPartner = value
        End Set
    End Property


    ''' <summary>
    ''' Defaults to Rights.None from the ZpetneListy enums.
    ''' </summary>
    Public Property ZpetneListyRights As RALMETEC.ZpetneListy.Enums.Rights = RALMETEC.ZpetneListy.Enums.Rights.None

    Public Property StromUniDilu As Integer = 0

    ''' <summary>
    ''' Created with New for each instance, so every settings object starts with its own
    ''' StockViewSettingUser.
    ''' </summary>
    Public Property StockSetting As New StockViewSettingUser

    ''' <summary>
    ''' Starts True and is serialized as an auto property.
    ''' </summary>
    Public Property ShowDPH As Boolean = True
End Class
