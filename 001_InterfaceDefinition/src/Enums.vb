Namespace Enums
    ' The enums the library's classes share. Only the members the code uses are declared; where the
    ' code shows no number, members count from 0 in the order given, and _NA is -1 as in
    ' ClassesEL.ReponseStatus.

    Public Enum DruhObjednavky
        Bezna
    End Enum

    Public Enum ObjednavkaPlatba
        Faktura
    End Enum

    Public Enum EshopMode
        Running
    End Enum

    Public Enum TypeOfPriceInOrder
        ChildPrice
    End Enum

    Public Enum Languages
        _NA = -1
        CZ
    End Enum

    ''' <summary>
    ''' TecDoc catalogue languages as lower-case ISO codes. cs is the zero value, which the language
    ''' pairs without an initializer hold.
    ''' </summary>
    Public Enum TecDocLanguages
        cs
        pl
        en
        de
        nl
        hu
        ru
        et
        lv
        lt
    End Enum

    Public Enum StockControlTypes
        StocksControl
    End Enum

    Public Enum StockViewTypes
        SymbolImages
        ViewNone
        NumerTo5
        NumberTo10
        ViewAll
        UseGlobalSetting
    End Enum

    Public Enum WebKatalogShowAfterLogin
        WelcomePage
    End Enum

    Public Enum SearchModeNumbers
        ALL
    End Enum

    Public Enum SearchModeTextPosition
        StartsWith
        Contains
        EndsWith
        Equals
    End Enum

    ''' <summary>
    ''' No member is -1: the grid tab uses -1 as "not set".
    ''' </summary>
    Public Enum DetailMainSelectedTabID As Integer
        Description
    End Enum

    ''' <summary>
    ''' Stored in the settings as numbers separated by ";".
    ''' </summary>
    Public Enum EshopBasketImportType
        Semicolon_CodeAmount
        Semicolon_CodeManufacturerAmount
        Tabulator_CodeAmount
        Semicolon_IndexPrefixAmount
        Semicolon_EANAmount
    End Enum

    ''' <summary>
    ''' The member name is the type attribute of a feed property in the stored XML.
    ''' </summary>
    Public Enum XmlFeedType
        None
        Heureka
    End Enum

    Public Enum ElectroItemType
        OE
        Group
        Product
    End Enum

    Public Enum TypSlevy
        _Standardni
    End Enum

    Public Enum TecDocCriteriaType
        NA
        Alphanumeric
        Date_
        Key
        Numeric
        WithoutValue
    End Enum

    Public Enum PriorizedInformationSources
        SystemIfExistElseTecDoc
        TecDocAllways
    End Enum

    Public Enum ItemViewTypes
        DetailList
        ElectroProfi
    End Enum

    Public Enum PriceViewTypes
        View_End_Customer
        ViewEndPrice
    End Enum

    Public Enum SelectorLevel
        Item
    End Enum

    Public Enum StocksHeader As Integer
        _NA = -1
    End Enum

    Public Enum OrderDocumentAppl
        Invoice
    End Enum

    Public Enum AudaconProduct
        _NA = -1
    End Enum

    Public Enum MarketTypes
        B2B
    End Enum

    Public Enum ModuleAvailability
        Nobody
        Everybody
    End Enum

    Public Enum VehicleType
        Car
    End Enum

    Public Enum LaximoDefaultViewMode
        Images
    End Enum

    Public Enum EshopMobile
        NotMobile
    End Enum

    Public Enum SearchBoxTypes
        Both
    End Enum

    Public Enum EshopCreditBoxMode
        NotSet
    End Enum

    Public Enum IxlezaWATImportUNIType
        CatalogNumberAndBrandName
    End Enum

    Public Enum LogoType
        White
    End Enum
End Namespace

Namespace Produkty.Enums
    Public Enum UrovenSkladu
        _unknown
    End Enum

    Public Enum TypKarty
        Produkt
    End Enum
End Namespace

Namespace Marketing.Enums
    Public Enum SpecItemEvaluationTypes
        _NA = -1
    End Enum
End Namespace

Namespace DeliveryTerms.Enums
    ''' <summary>
    ''' Values of DeliveryTime.IDTyp, whose default 1 is a branch run.
    ''' </summary>
    Public Enum DeliveryTimeTypes
        Branch = 1
        Supplier = 2
    End Enum
End Namespace

' Connector the shop runs against; IxleZa is the default of WEB2Configuration.ConnectorType.
Public Enum ConnectorTypes
    IxleZa
    APSi
    IxlezaLiteAPPL
    IxlezaLiteMiveVex
End Enum
