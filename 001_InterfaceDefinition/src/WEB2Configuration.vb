' Holds one shop's settings as a flat set of auto-properties, each with an initial value that
' serves as the default whenever nothing else sets it. A few members compute their result instead
' of returning a stored value: two title properties fall back to fixed text when empty, CmsEnabled
' is forced on by the version settings, TecDocLanguages builds a list from the country flags, and
' AudaconNewVersionTecRMI reads the application settings on every access. The shared
' GetConfiguration passes an existing file to Web2ConfigurationLoader.Load and otherwise returns a
' default instance. GetDefaultConfiguration returns an instance built purely from the
' initializers. No members are shared between instances, so every returned object can be changed
' without affecting the others.
Imports System.Configuration
''' <summary>
''' Every property is public and writable, apart from the computed read-only ones, and no setter
''' validates its value, so keeping combinations consistent (for example UseDistribution with
''' DistributionLevel) is left to whoever fills the object.
''' </summary>
Public Class WEB2Configuration
#Region "Enumerace"

    ''' <summary>
    ''' _NA uses -1 as a "not set" marker, and Other jumps to 9, so code that converts stored
    ''' integers must not assume the members are contiguous.
    ''' </summary>
    Public Enum EshopTypes
        _NA = -1
        PartsWithTecDoc = 0  ' díly i vozy s tecdocem
        PartsWithOutTecDoc = 1     ' pouze díly, bez tecdocu
        Other = 9
    End Enum

    ''' <summary>
    ''' Only used here as the type of EshopTopListPosition, whose initial value is Bottom.
    ''' </summary>
    Public Enum TopListPosition
        Left = 0
        Bottom = 1
    End Enum

    ''' <summary>
    ''' There is no member with value 0, so converting an unset integer 0 yields an unnamed value
    ''' rather than a level. The default _NA matches UseDistribution being False.
    ''' </summary>
    Public Enum DistributionLevelEnum
        _NA = -1
        LEVEL1 = 1
        LEVEL2 = 2
    End Enum

#End Region

#Region "Property"
    ''' <summary>
    ''' Initializers like this run for every new instance before the empty constructor body, which
    ''' is what lets GetDefaultConfiguration and a missing file in GetConfiguration produce a usable
    ''' object.
    ''' </summary>
    Public Property ConnectorType As ConnectorTypes = ConnectorTypes.IxleZa
    Public Property MarketType As Enums.MarketTypes = Enums.MarketTypes.B2B
    Public Property ShopAsCatalog As Boolean = False

    Public Property EShopType As EshopTypes = EshopTypes.PartsWithTecDoc

    ''' <summary>
    ''' Each catalog module follows the same pattern of an availability value plus its credentials
    ''' or IDs. Modules start at either Nobody or Everybody, so a default instance has some catalogs
    ''' on and others off.
    ''' </summary>
    Public Property CatalogACIAvailability As Enums.ModuleAvailability = Enums.ModuleAvailability.Nobody
    Public Property CatalogACILogin As String = String.Empty
    Public Property CatalogACIPassword As String = String.Empty
    ''' <summary>
    ''' Integer IDs in this class use -1 as their unset value (supplier, partner, eshop, branch and
    ''' merchant IDs), so checks for "configured" must compare against -1, not 0.
    ''' </summary>
    Public Property CatalogACISupplierID As Integer = -1
    Public Property CatalogACIHideReplacements As Boolean = False

    Public Property CatalogDirectSearchAvailability As Enums.ModuleAvailability = Enums.ModuleAvailability.Everybody
    Public Property CatalogDirectSearch_Nazev3() As Boolean = False

    Public Property CatalogAlrerexAvailability As Enums.ModuleAvailability = Enums.ModuleAvailability.Nobody
    Public Property CatalogAlrerexSupplierID As Integer = -1

    Public Property CatalogTecDocAvailability As Enums.ModuleAvailability = Enums.ModuleAvailability.Everybody
    Public Property DefaultTecDocVehicleType As Enums.VehicleType = Enums.VehicleType.Car
    Public Property CatalogTecDocSkipArticleSelector As Boolean = False
    Public Property CatalogTecDoc_Nazev3() As Boolean = False 'zobrazit jako "název 3" text z tecdocu
    Public Property CatalogTecDoc_OfflineConstGroups() As Boolean = True 'zobrazit svoje konstrukční skupiny, vychozi = TRUE
    Public Property CatalogTecDoc_ClassicConstGroups() As Boolean = True 'zobrazit standardni konstrukční skupiny z tecdocu
    Public Property CatalogTecDoc_ShortcutsConstGroups() As Boolean = False 'zobrazit konstrukNi skupiny generovane z položek v diares=37
    Public Property CatalogTecDoc_ClassicWithShortcuts() As Boolean = False 'zobrazit konstrukční skupiny z tecdocu, které obsahují zkratky, které potom mají standardní na místo
    Public Property CatalogTecDoc_UseAci() As Boolean = False 'používat ACI module a nahrazovat staré "plus" zkratky
    Public Property CatalogTecDoc_UseAci_ShortcutReplacement() As String = String.Empty 'text konstrukční skupiny pro ACI zkratky
    Public Property CatalogTecDoc_UseAci_NodesReplacement() As String = String.Empty 'text konstrukční skupiny pro ACI dílové položky
    Public Property CatalogTecDoc_AllowTecDocKBA() As Boolean = False 'prepinac na povoleni tecdoc kba pro overeni pri vyhledavani dilu dle TecDoc ID

    Public Property LaximoAvailability As Enums.ModuleAvailability = Enums.ModuleAvailability.Nobody
    Public Property LaximoCertificateFileName As String = String.Empty
    Public Property LaximoCertificatePassword As String = String.Empty
    Public Property LaximoDefaultViewMode As Enums.LaximoDefaultViewMode = Enums.LaximoDefaultViewMode.Images

    Public Property CatalogUniversalAvailability As Enums.ModuleAvailability = Enums.ModuleAvailability.Everybody
    Public Property CatalogUniversalMaxNodeItems As Integer = -1
    Public Property CatalogUniversalShortcutShowItemsDirect As Boolean = True
    Public Property CatalogUniversalLoadDataPerPage As Boolean = False

    Public Property TrostStockEnabled As Boolean = False
    Public Property TrostStockPartnerID As Integer = -1

    Public Property HartStockEnabled As Boolean = False
    Public Property HartID As Integer = -1
    Public Property HartWebServiceLogin As String = String.Empty
    Public Property HartWebServicePassword As String = String.Empty
    ''' <summary>
    ''' Not stored in the object and not set by the loader: each read goes to the running
    ''' application's appSettings, so two configuration instances in one process always agree on
    ''' this value.
    ''' </summary>
    Public ReadOnly Property AudaconNewVersionTecRMI() As Boolean
        Get

            ' A missing key gives False. A present value goes through VB's CType string-to-Boolean
            ' conversion: "True" or "false" parse by name, numeric text like "1" gives True and
            ' "0" gives False, and other text such as "yes" throws InvalidCastException to the
            ' caller.
            If ConfigurationManager.AppSettings.Item("AudaconNewVersionTecRMI") IsNot Nothing Then
                Return CType(ConfigurationManager.AppSettings.Item("AudaconNewVersionTecRMI"), Boolean)
            Else
                Return False
            End If


        End Get
    End Property
    ''' <summary>
    ''' Backing field for HartStockTitle. The setter stores the value unchanged, including an empty
    ''' string or Nothing, and the substitution happens only on read.
    ''' </summary>
    Private _HartStockTitle As String = String.Empty
    Public Property HartStockTitle As String
        Set(value As String)
            _HartStockTitle = value
        End Set
        Get
            ' Any empty value reads back as the fixed title. Example: after HartStockTitle = ""
            ' the getter returns "HART", and after HartStockTitle = "Sklad" it returns "Sklad".
            Return IIf(String.IsNullOrEmpty(_HartStockTitle), "HART", _HartStockTitle)
        End Get
    End Property
    ''' <summary>
    ''' The initializer and the getter fallback use the same text, so an untouched instance and one
    ''' whose title was cleared both read "DS".
    ''' </summary>
    Private _DistributionStocksTitle = "DS"
    Public Property DistributionStocksTitle As String
        Set(value As String)
            _DistributionStocksTitle = value
        End Set
        Get
            Return IIf(String.IsNullOrEmpty(_DistributionStocksTitle), "DS", _DistributionStocksTitle)
        End Get
    End Property

    Public Property ToolsCatalogueEnabled As Boolean = False

    Public Property CatalogAllstarSource As Boolean = False
    Public Property CatalogAllstarAvailability As Enums.ModuleAvailability = Enums.ModuleAvailability.Nobody
    Public Property CatalogAllstarLogin As String = String.Empty
    Public Property CatalogAllstarPassword As String = String.Empty
    Public Property CatalogAllstarBrandID As Integer = 10002 'Allstar
    Public Property CatalogAllstarBrands As String = String.Empty

    ''' <summary>
    ''' All connection strings start empty, so an instance from GetDefaultConfiguration carries no
    ''' database connection until a loaded file or code assigns one.
    ''' </summary>
    Public Property DatabaseConnectionString As String = String.Empty
    Public Property DatabaseConnectionString2 As String = String.Empty 'konexiny string pro working data - storno, mazani dokladu
    Public Property DatabaseDistributedConnectionString As String = String.Empty
    Public Property DatabaseConnectionStringService As String = String.Empty

    Public Property UseDistribution As Boolean = False
    ''' <summary>
    ''' Starts at _NA together with UseDistribution = False. DistributedPartnerID likewise starts at
    ''' the -1 unset marker.
    ''' </summary>
    Public Property DistributionLevel As DistributionLevelEnum = DistributionLevelEnum._NA
    Public Property DistributedPartnerID As Integer = -1

    Public Property EshopID As Integer = -1
    Public Property EshopMainBranchID As Integer = -1
    Public Property EshopCustomName As String = String.Empty

    Public Property EshopMode As Enums.EshopMode = Enums.EshopMode.Running
    Public Property EshopMobile As Enums.EshopMobile = Enums.EshopMobile.NotMobile
    ''' <summary>
    ''' The version number also drives CmsEnabled: a value of 8 switches CMS on regardless of what
    ''' was assigned to CmsEnabled.
    ''' </summary>
    Public Property EshopVersion As Integer = 7
    Public Property EshopVersionsAllow As Boolean = False

    Public Property SupervisorPwd As String = "<supervisor-password>"
    Public Property PreferredMark As String = String.Empty

    Public Property SeoReadyVersion As Boolean = False
    Public Property EnableChildContacts As Boolean = False
    Public Property LoginPrefix As String = String.Empty
    Public Property EshopDeliveryTimeAddVIN As Boolean = False

    Public Property EshopFooterLinkTitle As String = "vendor.example"
    Public Property EshopFooterLinkValue As String = "http://www.vendor.example"
    Public Property EshopFooterTDLinkValue As String = "http://www.vendor.example/tecdoc"

    Public Property SearchBoxType As Enums.SearchBoxTypes = Enums.SearchBoxTypes.Both
    Public Property FullTextSearch As Boolean = False

    Public Property AllOrderTypes As Boolean = False
    Public Property MustSelectOrderType As Boolean = False 'podmínka na vyber objednávky		
    Public Property OrderTypeDefaultOrdinary As Boolean = False
    Public Property SuppressDatabaseOrders As Boolean = False

    Public Property FinishOrderButtonTextCode As String = String.Empty
    Public Property DifferentDeliveryAddressEnabled As Boolean = True

    Public Property ZboziKonverzeKod As String = String.Empty
    Public Property EshopTopListCode As String = String.Empty
    ''' <summary>
    ''' Defaults to Bottom. EshopTopListCode starts empty, so a default instance has no top-list
    ''' content to place.
    ''' </summary>
    Public Property EshopTopListPosition As TopListPosition = TopListPosition.Bottom

    Public Property IxlezaZpetneListy As Boolean = False
    Public Property IxlezaZpetneListyZobrazitDodavatele As Boolean = False

    Public Property PouzitiMarze As Boolean = False
    Public Property NepouzivatCenaCizi As Boolean = False
    Public Property ZobrazeniKoduProduktu As Boolean = False
    Public Property VystrahaNeuhrazenychFaktur As Boolean = False
    Public Property Kredity As Boolean = False
    Public Property ExportKosiku As Boolean = False
    Public Property ObjednavkaZpusobPlatby As Boolean = False
    Public Property ObjednavkaVzdyVybiratDopravu As Boolean = False
    Public Property ModulZavolameVam As Boolean = True
    Public Property IxlezaDokladyVynechatNulove As Boolean = False
    Public Property IxlezaTerminVyrizeni As Boolean = True
    Public Property IxlezaCreditBoxMode As Enums.EshopCreditBoxMode = Enums.EshopCreditBoxMode.NotSet
    Public Property NezobrazovatMOC As Boolean = False

    Public Property ShowTecDocCarTypeSelector As Boolean = True
    Public Property ShowTecDocVehicleDetails As Boolean = True

    Public Property BasketOnLeftSide As Boolean = False
    Public Property ShortcutsOnTop As Boolean = False
    Public Property TwoStatesDeliveryTimes As Boolean = False 'hide close delivery time in detailed view

    Public Property ShowOnStockOnlySwitch As Boolean = True
    Public Property ShowNotOnStockOrderSwitch As Boolean = True

    Public Property MultiplePrices As Boolean = False

    'verze pro VELVALOR distributora - zda zobrazovat menu cennik hodnot pro distribuce
    Public Property SpecialVelvalorRrpPartnerID As Integer = -1
    Public Property IgnoreVelvaLorTransportPrice As Boolean = False
    Public Property ShowReturnFormVelvaLor As Boolean = False
    Public Property ShowClaimFormVelvaLor As Boolean = False
    Public Property VelvalorStocksManyOn As Boolean = False 'seznam skladů velvalor v polozkách

    Public Property SendDistRegistrationToEmail As String = "" 'odeslat kodu distribuce na email (pokud je nastaven pouze jeden sklad u distribuce)

    Public Property DefaultIDStockGroup As Integer = 1

    Public Property DefaultParta As Integer = -1
    Public Property PrirazeniMenyPoRegistraci As Boolean = False

    Public Property ShowRegistrationMargin As Boolean = False
    Public Property FavoredAsPrioritized As Boolean = False
    Public Property MultiBaskets As Boolean = False

    ''' <summary>
    ''' The default grid ordering comes from the sort-mode enumeration declared on WebCatalogResult,
    ''' so a new sort option must be added there before it can be chosen here.
    ''' </summary>
    Public Property DefaultGridSortMode As InterfaceDefinition.RALMETEC.WebCatalogResult.WebCatalogItemSortMode = InterfaceDefinition.RALMETEC.WebCatalogResult.WebCatalogItemSortMode.Vychozi 'vychozi razeni v seznamu
    Public Property ShowItemsCountPreview As Boolean = True
    Public Property ShowOnlyOnStockStocks As Boolean = False
    Public Property ShowChildMOC As Boolean = False
    Public Property ShowStockTooltip As Boolean = True
    Public Property ShowTotalDSInDeliveryTimes As Boolean = False
    Public Property ShowOnlyOnStockDefault As Boolean = False

    Public Property ShowMarkInItemDescriptionOrderPDF As Boolean = True
    Public Property ShowInfoList As Boolean = True
    Public Property ShowCompanyInfoInOrderPDF As Boolean = False
    Public Property ShowDeliveryAddressSelect As Boolean = False
    Public Property ShowCopyCodeButton As Boolean = False

    Public Property ShowSystemSearchReplacementsDirect As Boolean = False 'v záložce nahrazení na výchozím katalogu zobrazena vždy i ACI

    Public Property EnableZasilkovnaDelivery As Boolean = False
    Public Property ShowDiscountDiffInPrice As Boolean = False 'zobrazovat rozdíl ceny mezi RRP a nákupem

    'CMSV7.5
    Public Property ShowAdditionalPaymentInGridPrice As Boolean = True
    Public Property ShowSystemItemsAfterSelectSpecificGroup As Boolean = True
    Public Property ShowModuleNotFoundContact As Boolean = True
    Public Property UseSystemNamesDefault As Boolean = False
    ''' <summary>
    ''' Typed as the language enumeration rather than a Boolean. The initial _NA selects no
    ''' language.
    ''' </summary>
    Public Property HideUniPartsAndService As Enums.Languages = Enums.Languages._NA
    Public Property ShowButtonHidePrices As Boolean = False
    Public Property ShowInfoMessageAboutePriceInGridAndDetail As Boolean = False
    Public Property ShowOnlyThisBrands As String = String.Empty

    Public Property IxvatroTree As Boolean = False
    Public Property LogoClickURL As String = String.Empty
    Public Property ShowNameExportToCSV As Boolean = False
    Public Property LogoByLang As Boolean = False

    Public Property HeadCode As String = ""
    Public Property BodyCode As String = ""
    Public Property ConversionCode As String = ""
    Public Property MetaDescription As String = ""
    Public Property MetaKeywords As String = ""

    Public Property EnableGPWebpay As Boolean = False
    ''' <summary>
    ''' -1 marks the merchant number as unset. GPRequestURL starts empty and EnableGPWebpay starts
    ''' False, so a default instance has no payment gateway settings.
    ''' </summary>
    Public Property GPMerchantNumber As Integer = -1 'Integer
    Public Property GPRequestURL As String = ""

    ''' <summary>
    ''' Part numbers and brands default to preferring the system's own data when present, while
    ''' names below default to always using the external catalogue. Each of the three can be set
    ''' independently.
    ''' </summary>
    Public Property InformationSourcePriorityNumbers As InterfaceDefinition.Enums.PriorizedInformationSources = InterfaceDefinition.Enums.PriorizedInformationSources.SystemIfExistElseTecDoc
    Public Property InformationSourcePriorityBrands As InterfaceDefinition.Enums.PriorizedInformationSources = InterfaceDefinition.Enums.PriorizedInformationSources.SystemIfExistElseTecDoc
    Public Property InformationSourcePriorityNames As InterfaceDefinition.Enums.PriorizedInformationSources = InterfaceDefinition.Enums.PriorizedInformationSources.TecDocAllways

    Public Property TecDocAvailability As Enums.ModuleAvailability = Enums.ModuleAvailability.Everybody
    Public Property TecDocProvider As Integer = -1
    Public Property TecDocLang As String = String.Empty
    'Tecdoc =======================================================================================
    Public Property TecDocCountry As String = String.Empty

    ''' <summary>
    ''' These seven flags are the only input to TecDocLanguages. TecDocLang and TecDocCountry above
    ''' are separate single strings that the list does not read.
    ''' </summary>
    Public Property TecDocCountryCZ As Boolean = False
    Public Property TecDocCountrySK As Boolean = False
    Public Property TecDocCountryPL As Boolean = False
    Public Property TecDocCountryGB As Boolean = False
    Public Property TecDocCountryFR As Boolean = False
    Public Property TecDocCountryDE As Boolean = False
    Public Property TecDocCountryNL As Boolean = False

    ''' <summary>
    ''' Builds a new list on every read, so adding to or removing from the result changes neither
    ''' the flags nor later reads.
    ''' </summary>
    Public ReadOnly Property TecDocLanguages As List(Of String)
        Get
            Dim countries As New List(Of String)

            ' Codes are added in this fixed order, not in the order the flags were set. Example:
            ' with only DE and SK enabled the result is {"SK", "DE"}, and with no flag set it is
            ' an empty list, not Nothing.
            If TecDocCountryCZ Then countries.Add("CZ")
            If TecDocCountrySK Then countries.Add("SK")
            If TecDocCountryPL Then countries.Add("PL")
            If TecDocCountryGB Then countries.Add("GB")
            If TecDocCountryFR Then countries.Add("FR")
            If TecDocCountryDE Then countries.Add("DE")
            If TecDocCountryNL Then countries.Add("NL")

            Return countries
        End Get
    End Property

    ''' <summary>
    ''' A comma-separated string kept apart from the flag-driven TecDocLanguages list. Nothing in
    ''' this class splits, parses or cross-checks it against the flags.
    ''' </summary>
    Public Property TecDocCountryGroup As String = String.Empty 'oddělené čárkou... - pro zobrazaní tecdocu u vozu
    Public Property TecDocURL As String = String.Empty 'ws url od tecdocu
    Public Property CountryGroupFlag As Boolean = False

    ''' <summary>
    ''' The As New initializer creates one LanguagesSetting per configuration instance. The object
    ''' is therefore not shared between instances, but repeated reads of the property on one
    ''' instance return the same object. The meaning of the positional arguments is defined by the
    ''' LanguagesSetting constructor.
    ''' </summary>
    Public Property LanguageSetting As New GlobalSettingClass.LanguagesSetting(Enums.Languages.CZ, Enums.TecDocLanguages.cs, False, False, Enums.TecDocLanguages.cs, False, Enums.TecDocLanguages.pl, False, Enums.TecDocLanguages.en, False, Enums.TecDocLanguages.de, False, Enums.TecDocLanguages.cs, False, Enums.TecDocLanguages.nl, False, Enums.TecDocLanguages.hu, False, Enums.TecDocLanguages.ru, False, Enums.TecDocLanguages.et, False, Enums.TecDocLanguages.lv, False, Enums.TecDocLanguages.lt)

    Public Property RegistrationContactGroupID As Integer = 0
    Public Property RegistrationDefaultDiscount As Integer = 0
    Public Property GoogleAnalyticsID As String = String.Empty
    Public Property GoogleAnalyticsDomain As String = String.Empty
    Public Property GoogleAnalyticsFullScript As String = String.Empty

    Public Property EshopTecDocGroup As String = String.Empty
    Public Property WSTecDocGroup As String = String.Empty
    Public Property WSTecDocGroupChildNodes As String = String.Empty

    Public Property CatalogCarBodyAvailability As Enums.ModuleAvailability = Enums.ModuleAvailability.Nobody
    Public Property CatalogCarBodyDisplayImages As Boolean = False

    Public Property CatalogAuDaConAvailability As Enums.ModuleAvailability = Enums.ModuleAvailability.Nobody
    Public Property CatalogAuDaConManufacturer As Integer = 37 'Audi
    Public Property CatalogAuDaConModel As Integer = 2034 '100
    Public Property CatalogAuDaConEngine As Integer = 10486 '1,8T (1781ccm, 110kW, 150PS)

    Public Property SendExceptionToEmail As Boolean = False 'posilat emailem chybu aplikace

    ''' <summary>
    ''' Backing field that holds the assigned value. The getter may ignore it, but the setter always
    ''' writes it, so the assigned value reappears once the overriding conditions stop holding.
    ''' </summary>
    Private _CmsEnabled As Boolean = False
    Public Property CmsEnabled As Boolean
        Get
            'CMS je nutne vsude
            If EshopVersion = 8 Or EshopVersionsAllow Then
                ' The override wins over the stored flag. Example: with EshopVersion 7,
                ' EshopVersionsAllow False and CmsEnabled set to False, the getter returns False.
                ' Changing EshopVersion to 8 makes it return True without touching the field, and
                ' changing back to 7 returns False again.
                Return True
            End If

            Return _CmsEnabled
        End Get
        Set(value As Boolean)
            _CmsEnabled = value
        End Set
    End Property
    Public Property GeneiEnabled As Boolean = False

    Public Property DealEnabled As Boolean = False
    Public Property StandaloneEnabled As Boolean = False
    Public Property MyServiceEnabled As Boolean = False

    Public Property IxlezaWATImportUNI As Enums.IxlezaWATImportUNIType = Enums.IxlezaWATImportUNIType.CatalogNumberAndBrandName
    Public Property StandaloneRabateCol As String = String.Empty

    Public Property WebDisplayIxlezaLogo As Enums.LogoType = Enums.LogoType.White
    Public Property WebDisplayTecDocLogo As Enums.LogoType = Enums.LogoType.White
    Public Property WebDisplayCopyright As Boolean = True
    Public Property WebDisplayCompanyInfo As Boolean = True
    Public Property WebDisplayRegistrationICDPH As Boolean = False

    Public Property WebPasswordChangeEnabled As Boolean = True
    Public Property WebServiceEnabled As Boolean = False
    Public Property WebServiceLogin As String = String.Empty
    Public Property WebServicePassword As String = String.Empty

    Public Property XmlFeedHeurekaGuid As String = String.Empty

    Public Property XmlFeedHeurekaInterval As Double = 4 '24 hodin/6 krát denně


    Public Property XmlFeedHeurekaDaily As Boolean = False 'default false - pro testy spousteni sluzby, pokud je true pak seqvence start stop nemá význam
    ''' <summary>
    ''' Has no initializer, so it starts as TimeSpan.Zero, the start of the day, until a loaded file
    ''' or code sets it.
    ''' </summary>
    Public Property XmlFeedHeurekaDailyTimeStart As TimeSpan

    ''' <summary>
    ''' Products per generated feed file. XmlFeedTotalAmountOfProducts below uses the -1 unset
    ''' marker.
    ''' </summary>
    Public Property XmlFeedAmountOfProductsPerFile As Integer = 50000
    Public Property XmlFeedTotalAmountOfProducts As Integer = -1

    Public Property HeurekaOverenoEnabled As Boolean = False
    Public Property HeurekaOverenoID As String = String.Empty
    Public Property HeurekaOverenoURL As String = String.Empty
    Public Property HeurekaOverenoResultCodeID As String = String.Empty

    Public Property NakupujBezpecneEnabled As Boolean = False
    Public Property NotOnStockItemNotAdded As Boolean = False
    Public Property SecuredBrowserMode As Boolean = False

    Public Property DefaultRegistrationChildParent As Integer = -1

    Public Property ViewTypePricesForChild As Boolean = False
    Public Property CustomChildEshop As Boolean = False

    Public Property WaitForNextOrder As Boolean = False

    Public Property ShowAdrInHeader As Boolean = False
    Public Property ShowStockControl As Boolean = False

    Public Property FakturyShowDatumSplatnosti As Boolean = False

    Public Property ShowOrderConfirmTradingTerms As Boolean = True 'default TRUE

    Public Property ShowBrandFiltrByDates As Boolean = True

    Public Property HidePDFDownloadInvoice As Boolean = False

    Public Property AutoConfirmRegistration As Boolean = False
    Public Property EshopHideBonusSystemInHome As Boolean = False
    Public Property CustomOrderID As Boolean = False

    Public Property BuyingWithoutLoggingDisable As Boolean = False
    Public Property EnforceZasilkovnaDelivery As Boolean = False 'nutnost vyberu zasilkovny

    Public Property ColoredItemsInBasket As Boolean = False

    Public Property DefaultLangByConfig As Boolean = False

    Public Property ShowCanceledOrder As Boolean = False

    Public Property DropdownLongDescription As Boolean = False

    Public Property AppRestartPassword As String = String.Empty

    Public Property ShowHideTransport As Boolean = False

    Public Property DefaultBranch As Integer = -1

    Public Property ZopimID As String = String.Empty

    Public Property WebServiceAndroidEnabled As Boolean = False

    Public Property TecDocCacheImages As Boolean = False
#End Region

#Region "Constructor"

    ''' <summary>
    ''' Empty on purpose: every default comes from the property and field initializers, which VB
    ''' runs before this body, so a parameterless New always yields the documented defaults.
    ''' </summary>
    Public Sub New()
    End Sub

#End Region

#Region "Shared Function"
    ''' <summary>
    ''' A parameterized read-only shared property that behaves like a factory: each access builds a
    ''' new object, so callers never share state through it.
    ''' </summary>
    Public Shared ReadOnly Property GetConfiguration(ConfigFile As String) As WEB2Configuration
        Get
            ' The default instance is created first so it can be returned unchanged when the file
            ' is absent. An empty path or a directory path also fails File.Exists and yields
            ' defaults without raising an error.
            Dim c As New WEB2Configuration
            If IO.File.Exists(ConfigFile) Then
                ' When the file exists, the loader's result replaces the default instance
                ' entirely. Any exception the loader raises reaches the caller, because nothing
                ' here catches it.
                c = Web2ConfigurationLoader.Load(ConfigFile)
            End If
            Return c
        End Get
    End Property

    ''' <summary>
    ''' Equivalent to calling New directly. A new instance is returned on each access, so changing
    ''' one caller's copy never alters another's.
    ''' </summary>
    Public Shared ReadOnly Property GetDefaultConfiguration() As WEB2Configuration
        Get
            Return New WEB2Configuration()
        End Get
    End Property
#End Region
End Class
