Namespace Core.Enums
''' <summary>
''' Typ parametru
''' </summary>
Public Enum QryType
    Cislo = 1
    Text = 2
    Datum = 3
    Vychozi = 9
    ''' <summary>
    ''' Negative so it can never match any of the positive type codes above.
    ''' </summary>
    Testovaci = -99
End Enum

End Namespace
