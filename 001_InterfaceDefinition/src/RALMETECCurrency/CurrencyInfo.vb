Namespace RALMETECCurrency

    ''' <summary>
    ''' A currency as the basket XML shows it: ID, name, symbol and code.
    ''' </summary>
    <Serializable()>
    Public Class CurrencyInfo
        Public ID As Integer = -1
        Public Nazev As String = ""
        Public Symbol As String = ""
        Public Zkratka As String = ""
    End Class

    ''' <summary>
    ''' The customer's country (UserSettingClass.getCountryInfo / setCountryInfo).
    ''' </summary>
    <Serializable()>
    Public Class CountryInfo
    End Class

End Namespace
