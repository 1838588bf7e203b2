Namespace RALMETEC

    ''' <summary>
    ''' Kind of a search history entry. Its number is part of SearchHistoryItem.HistoryKey
    ''' ("HKEY_&lt;n&gt;_..."), so the values must not change.
    ''' </summary>
    Public Enum SearchHistoryType
        _NA = -1
        System_Number
        TecDoc_Application
        Universal
        Fulltext
        TecDoc_Number
        TecDoc_Number_OR_System_Number
        ACI
        AllstarCode
        AllstarOE
        CarBody
        Heureka
        AllstarFulltext
    End Enum

    Public Enum ResultStatus
        OK
    End Enum

    Public Enum WebCatalogType
        System
    End Enum

    Public Enum SEOType
        _NA = -1
    End Enum

    Public Enum PageMessageType
        _NA = -1
    End Enum

    Public Enum StockType
        Classic
    End Enum

    Public Enum TecDocTargetType
        NA
    End Enum

End Namespace
