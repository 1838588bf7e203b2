' Defines plain data types for reservations and partner credit. Each Reservation gets all its
' values from its constructor, and ReservationList holds many of them as one serializable
' collection. PartnerCreditInfo fixes only its validity flag at construction. Callers set its
' credit and debt amounts through properties afterwards, and the class turns those amounts into
' whole-number percentages.
Namespace RALMETECInformation
    ''' <summary>
    ''' Marked Serializable so that ReservationList, which inherits List, can serialize its items.
    ''' DeliveryTime is kept as free text, not as a DateTime.
    ''' </summary>
    <Serializable()> Public Class Reservation
        Public Property ReservationNumber As String
        Public Property DateOfReservation As DateTime
        Public Property ProductID As Integer
        Public Property ProductCode As String
        Public Property ProductName As String
        Public Property ProductCount As Integer
        Public Property DeliveryTime As String

        Public Sub New(ReservationNumber As String, DateOfReservation As Date, ProductID As Integer,
                      ProductCode As String, ProductName As String, ProductCount As Integer, DeliveryTime As String)
            Me.ReservationNumber = ReservationNumber
            Me.DateOfReservation = DateOfReservation
            Me.ProductID = ProductID
            Me.ProductCode = ProductCode
            Me.ProductName = ProductName
            Me.ProductCount = ProductCount
            Me.DeliveryTime = DeliveryTime
        End Sub
    End Class

    ''' <summary>
    ''' Adds no members; it exists so a reservation list can be passed and serialized as one named
    ''' type.
    ''' </summary>
    <Serializable()> Public Class ReservationList
        Inherits System.Collections.Generic.List(Of Reservation)
    End Class

    Public Class PartnerCreditInfo
        Private iCreditTotal As Double = 0
        Private iCreditTotalVat As Double = 0
        Private iCreditAfter As Double = 0
        Private iDebtsBefore As Double = 0
        Private iDebtsAfter As Double = 0
        Private iDebstWOInvoice As Double = 0
        ''' <summary>
        ''' Only the constructor sets this flag, and Valid exposes it read-only; the amounts all
        ''' start at zero until set.
        ''' </summary>
        Private iValid As Boolean = False

        Public Sub New(Valid As Boolean)
            iValid = Valid
        End Sub

        Public Property CreditAfter() As Double
            Get
                Return iCreditAfter
            End Get
            Set(value As Double)
                iCreditAfter = value
            End Set
        End Property

        Public Property CreditTotalVat() As Double
            Get
                Return iCreditTotalVat
            End Get
            Set(value As Double)
                iCreditTotalVat = value
            End Set
        End Property

        Public Property CreditTotal() As Double
            Get
                Return iCreditTotal
            End Get
            Set(value As Double)
                iCreditTotal = value
            End Set
        End Property

        Public Property DebtsBefore() As Double
            Get
                Return iDebtsBefore
            End Get
            Set(value As Double)
                iDebtsBefore = value
            End Set
        End Property

        Public Property DebtsAfter() As Double
            Get
                Return iDebtsAfter
            End Get
            Set(value As Double)
                iDebtsAfter = value
            End Set
        End Property

        Public Property DebstWOInvoice() As Double
            Get
                Return iDebstWOInvoice
            End Get
            Set(value As Double)
                iDebstWOInvoice = value
            End Set
        End Property

        Public ReadOnly Property PercentageDebts() As Integer
            Get
                ' Adds the three debt amounts and gives their share of CreditTotal in percent,
                ' rounded to an Integer. For example, a total of 2000 with debts 300 + 200 + 100
                ' gives 100 / 2000 * 600 = 30.
                Return Val(100 / CreditTotal * (iDebtsBefore + iDebtsAfter + iDebstWOInvoice))
            End Get
        End Property

        Public ReadOnly Property PercentageDebtsAfter() As Integer
            Get
                ' Uses only the after-values: a CreditAfter of 800 with DebtsAfter of 200 gives
                ' 100 / 800 * 200 = 25.
                Return Val(100 / iCreditAfter * iDebtsAfter)
            End Get
        End Property

        Public ReadOnly Property Valid() As Boolean
            Get
                Return iValid
            End Get
        End Property

    End Class
End Namespace
