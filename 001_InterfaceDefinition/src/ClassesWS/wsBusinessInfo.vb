' Serializable data-contract types that carry business figures out of a service. Currency
' settings, named turnover trends, credit and debt data, and price and payment terms are each
' built by a constructor and then nested into a wsBusinessInfo. wsBusinessInfoResponse pairs that
' aggregate with a wsResponse status. Only members marked DataMember are serialized.
' DataContractSerializer runs no constructors or initializers when reading, so members absent from
' incoming data stay at Nothing or 0 rather than the declared defaults.
Imports System.Runtime.Serialization

Namespace ClassesWS

''' <summary>
''' The -1 and empty-string initializers run before the constructor body, which then overwrites
''' every one of them, so a -1 or "" seen later was passed in by the caller.
''' </summary>
<DataContract()> _
Public Class wsPricesAndPayments

    <DataMember()> _
    Public Property PriceLevel As String = ""

    <DataMember()> _
    Public Property DueDate As Integer = -1

    <DataMember()> _
    Public Property PaymentType As String = ""

    <DataMember()> _
    Public Property InvoicingDocumentType As String = ""

    <DataMember()> _
    Public Property InvoicingInterval As Integer = -1

    <DataMember()> _
    Public Property InvoicingDay As Integer = -1

    <DataMember()> _
    Public Property InvoicingType As String = ""

    ''' <summary>
    ''' Copies the seven arguments straight into the properties with no range checks; for example, a
    ''' due_date of 0 or an invoicing_day of 40 is stored exactly as given.
    ''' </summary>
    Sub New(ByVal price_level As String, ByVal due_date As Integer, ByVal payment_type As String, _
            ByVal invoicing_document_type As String, ByVal invoicing_interval As Integer, ByVal invoicing_day As Integer, _
            ByVal invoicing_type As String)

        Me.PriceLevel = price_level
        Me.DueDate = due_date
        Me.PaymentType = payment_type
        Me.InvoicingDocumentType = invoicing_document_type
        Me.InvoicingInterval = invoicing_interval
        Me.InvoicingDay = invoicing_day
        Me.InvoicingType = invoicing_type

    End Sub

End Class

<DataContract()> _
Public Class wsTurnoverTrendList

    <DataMember()> _
    Public Property Name As String = ""

    <DataMember()> _
    Public Property Value As Double

    Sub New(ByVal name As String, ByVal value As Double)

        Me.Name = name
        Me.Value = value

    End Sub

End Class

<DataContract()> _
Public Class wsTurnoverTrend

    <DataMember()> _
    Public Property TrendName As String = ""

    ''' <summary>
    ''' TrendList keeps the caller's list reference rather than a copy, so later changes to that
    ''' list show up when the object is serialized; passing Nothing serializes as a null list.
    ''' </summary>
    <DataMember()> _
    Public Property TrendList As List(Of wsTurnoverTrendList)

    Sub New(ByVal trend_name As String, ByVal trend_list As List(Of wsTurnoverTrendList))

        Me.TrendName = trend_name
        Me.TrendList = trend_list

    End Sub

End Class

<DataContract()> _
Public Class wsCurrencyInfo

    <DataMember()> _
    Public Property IDCurrency As Integer = -1

    <DataMember()> _
    Public Property IDCurrencyDefault As Integer = -1

    <DataMember()> _
    Public Property CurrencyName As String = ""

    <DataMember()> _
    Public Property CurrencyDefaultName As String = ""

    <DataMember()> _
    Public Property ExchangeRateDivide As Boolean = False

    ''' <summary>
    ''' The constructor always replaces the 1.0 initializer, so a caller that wants a rate of 1.0
    ''' has to pass it explicitly.
    ''' </summary>
    <DataMember()> _
    Public Property ExchangeRate As Double = 1.0

    Sub New(ByVal id_currency As Integer, ByVal id_currency_default As Integer, ByVal currency_name As String, _
            ByVal currency_default_name As String, ByVal exchange_rate_divide As Boolean, ByVal exchange_rate As Double)

        Me.IDCurrency = id_currency
        Me.IDCurrencyDefault = id_currency_default
        Me.CurrencyName = currency_name
        Me.CurrencyDefaultName = currency_default_name
        Me.ExchangeRateDivide = exchange_rate_divide
        Me.ExchangeRate = exchange_rate

    End Sub

End Class

<DataContract()> _
Public Class wsBusinessInfo

    <DataMember()> _
    Public Property CurrencyInfo As wsCurrencyInfo

    <DataMember()> _
    Public Property TurnoverTrend As List(Of wsTurnoverTrend)

    <DataMember()> _
    Public Property CreditAndDebts As wsCreditAndDebts

    <DataMember()> _
    Public Property PricesAndPayments As wsPricesAndPayments

    ''' <summary>
    ''' Stores the four parts as given, and any of them may be Nothing, because no argument is
    ''' checked here.
    ''' </summary>
    Public Sub New(ByVal currency_info As wsCurrencyInfo, ByVal turnover_trend As List(Of wsTurnoverTrend), ByVal credit_and_debts As wsCreditAndDebts, ByVal prices_and_payments As wsPricesAndPayments)

        Me.CurrencyInfo = currency_info
        Me.TurnoverTrend = turnover_trend
        Me.CreditAndDebts = credit_and_debts
        Me.PricesAndPayments = prices_and_payments

    End Sub

End Class

<DataContract()> _
Public Class wsBusinessInfoResponse

    ''' <summary>
    ''' Value and Status are public fields rather than properties; DataMember serializes fields the
    ''' same way, and the member names become the element names.
    ''' </summary>
    <DataMember()> _
    Public Value As wsBusinessInfo

    <DataMember()> _
    Public Status As wsResponse

    Public Sub New(ByVal v As wsBusinessInfo, ByVal s As wsResponse)
        ' The colon joins both assignments on one line; neither argument is checked, so Value may
        ' be Nothing alongside a status.
        Value = v : Status = s
    End Sub

End Class

End Namespace
