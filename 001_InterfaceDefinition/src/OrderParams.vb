' Holds the data for one order as a flat set of public properties, filled in one step by a
' constructor whose parameters follow the property order. Nothing here checks or converts values,
' so callers read back exactly what they passed in.
Imports System.Xml.Serialization


''' <summary>
''' Marked Serializable so instances can go through .NET runtime serialization, which includes the
''' InvoiceInfo, DeliveryAddress and BasketItems objects they hold.
''' </summary>
<Serializable()> _
<System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2214:DoNotCallOverridableMethodsInConstructors")> _
Public Class OrderParams
    Public Property InvoiceInfo As InvoiceInfo

    Public Property DifferentDeliveryAddress As Integer

    Public Property DeliveryAddress As DeliveryAddress

    Public Property OrderNotOnStock As Boolean

    Public Property Stock As Integer

    Public Property ChangeDeliveryAllowed As Boolean

    Public Property Transport As Integer

    Public Property TransportName As String

    Public Property HTransportID As Integer

    Public Property Payment As Integer

    Public Property HasSelectedDate As Boolean

    ''' <summary>
    ''' Nullable, and set separately from HasSelectedDate. Nothing here makes the flag and the date
    ''' agree, so readers should check both.
    ''' </summary>
    Public Property SelectedDate As DateTime?

    Public Property TxtTerm As String

    Public Property Notes As String

    Public Property SendConfirmationEmail As Boolean

    Public Property ConfirmationEmailAddress As String

    Public Property OrderType As Integer

    Public Property BasicCurrency1 As String

    Public Property BasicCurrency2 As String

    ''' <summary>
    ''' Totals are kept as text, so no parsing or rounding happens here and their format is whatever
    ''' the caller supplied.
    ''' </summary>
    Public Property SumWithoutVAT As String

    Public Property SumWithVAT As String

    Public Property BasketItems As RALMETECBasket.BasketContent


    ''' <summary>
    ''' Copies each argument one to one into its property without any validation. Nothing passed for
    ''' a reference or nullable argument is stored unchanged.
    ''' </summary>
    Public Sub New(invoiceInfo As InvoiceInfo, differentDeliveryAddress As Integer, deliveryAdddress As DeliveryAddress, orderNotOnStock As Boolean,
                    stock As Integer, changeDeliveryAllowed As Boolean, transport As Integer, transportName As String, hTransportID As Integer,
                    payment As Integer, hasSelectedDate As Boolean, selectedDate As DateTime?, txtTerm As String, notes As String,
                    sendConfirmationEmail As Boolean, confirmationEmailAddress As String, orderType As Integer, basicCurrency1 As String,
                    basicCurrency2 As String, sumWithoutVAT As String, sumWithVAT As String, basketItems As RALMETECBasket.BasketContent)


        Me.InvoiceInfo = invoiceInfo
        Me.DifferentDeliveryAddress = differentDeliveryAddress
        Me.DeliveryAddress = deliveryAdddress
        Me.OrderNotOnStock = orderNotOnStock
        Me.Stock = stock
        Me.ChangeDeliveryAllowed = changeDeliveryAllowed
        Me.Transport = transport
        Me.TransportName = transportName
        Me.HTransportID = hTransportID
        Me.Payment = payment
        Me.HasSelectedDate = hasSelectedDate
        Me.SelectedDate = selectedDate
        Me.TxtTerm = txtTerm
        Me.Notes = notes
        Me.SendConfirmationEmail = sendConfirmationEmail
        Me.ConfirmationEmailAddress = confirmationEmailAddress
        Me.OrderType = orderType
        Me.BasicCurrency1 = basicCurrency1
        Me.BasicCurrency2 = basicCurrency2
        Me.SumWithoutVAT = sumWithoutVAT
        Me.SumWithVAT = sumWithVAT
        Me.BasketItems = basketItems
    End Sub
End Class
