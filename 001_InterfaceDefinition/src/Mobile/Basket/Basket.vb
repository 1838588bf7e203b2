' Holds the serializable shopping-basket model: BasketItem describes one line with its unit price,
' VAT and currency, BasketInfo carries the count and price totals, and BasketContent groups one
' BasketInfo with the list of lines. Nothing here derives the totals from the items, so whoever
' fills a BasketContent must keep Info consistent with Items.
Namespace Mobile.Basket

    <Serializable()>
    Public Class BasketInfo

        Public Property Count As Integer
        Public Property TotalPrice As Double
        Public Property TotalPriceVat As Double
        Public Property Currency As String

        Public Sub New()
            ' MyClass.New chains to this class's own four-argument overload, so an empty basket
            ' summary has zero count, zero totals and an empty currency.
            MyClass.New(0, 0.0, 0.0, String.Empty)
        End Sub

        Public Sub New(ByVal count As Integer, ByVal totalPrice As Double, ByVal totalPriceVat As Double, ByVal currency As String)
            Me.Count = count
            Me.TotalPrice = totalPrice
            Me.TotalPriceVat = totalPriceVat
            Me.Currency = currency
        End Sub
    End Class

    <Serializable()> Public Class BasketItem

        ''' <summary>
        ''' The only constructor assigns ID, so the -1 default is always replaced when the object is
        ''' built in code.
        ''' </summary>
        Public Property ID As Integer = -1
        Public Property Code As String
        Public Property Producer As String
        Public Property Name As String
        Public Property Quantity As Double
        Public Property UnitPrice As Double
        Public Property Vat As Double
        Public Property Currency As String

        Public Sub New(ByVal id As Integer, ByVal code As String, ByVal producer As String, ByVal name As String, ByVal quantity As Double, ByVal unitPrice As Double, ByVal vat As Double, ByVal currency As String)
            Me.ID = id
            Me.Code = code
            Me.Producer = producer
            Me.Name = name
            Me.Quantity = quantity
            Me.UnitPrice = unitPrice
            Me.Vat = vat
            Me.Currency = currency
        End Sub
    End Class

    <Serializable()>
    Public Class BasketContent

        Public Sub New()

            ' Both members are created here, so a new BasketContent never has Nothing in Info or
            ' Items until a caller assigns one.
            Me.Info = New BasketInfo
            Me.Items = New List(Of BasketItem)
        End Sub
        Public Property Info As BasketInfo
        Public Property Items As List(Of BasketItem)

    End Class
End Namespace
