' Surcharge line items: PriplatkyPolozky is a plain list of them, and each PriplatekPolozka holds
' fixed values from its constructor plus a settable ExRate and RateDivide flag. CenaCizi and
' CenaCiziDph convert the stored net Value with ExRate, dividing when RateDivide is set and
' multiplying otherwise. Callers therefore set both properties before reading the converted
' prices. Qty is stored but not used in either price.
Namespace RALMETEC
<Serializable> Public Class PriplatkyPolozky
    Inherits List(Of PriplatekPolozka)

End Class

<Serializable> Public Class PriplatekPolozka

#Region "ATRIBUTY"
    Private iID As Integer = -1
    Private iKod As String = ""
    Private iName As String = ""
    Private iValue As Double = 0
    Private iValueIncTax As Double = 0
    Private iTax As Double = 0
    Private iQty As Double = 1

    Public Sub New(ByVal ID As Integer, ByVal Name As String, ByVal Kod As String, ByVal Value As Double, ByVal ValueIncTax As Double, ByVal Tax As Double, exRate As Double, Qty As Double)
        iID = ID
        iKod = Kod
        iName = Name
        iValue = Value
        iValueIncTax = ValueIncTax
        iTax = Tax
        iQty = Qty
        Me.ExRate = exRate
    End Sub


    ''' <summary>
    ''' Shorter form in which ExRate and Qty both default to 1, so the converted prices equal Value
    ''' until ExRate is changed.
    ''' </summary>
    Public Sub New(ByVal ID As Integer, ByVal Name As String, ByVal Kod As String, ByVal Value As Double, ByVal ValueIncTax As Double, ByVal Tax As Double)
        Me.New(ID, Name, Kod, Value, ValueIncTax, Tax, 1, 1)
    End Sub
#End Region

#Region "PROPERTIES"
    Public ReadOnly Property ID() As Integer
        Get
            Return iID
        End Get
    End Property
    Public ReadOnly Property Kod() As String
        Get
            Return iKod
        End Get
    End Property

    Public ReadOnly Property Name() As String
        Get
            Return iName
        End Get
    End Property

    Public ReadOnly Property Value() As Double
        Get
            Return iValue
        End Get
    End Property

    Public ReadOnly Property ValueIncTax() As Double
        Get
            Return iValueIncTax
        End Get
    End Property

    Public ReadOnly Property Tax() As Double
        Get
            Return iTax
        End Get
    End Property

    Public ReadOnly Property Qty() As Double
        Get
            Return iQty
        End Get
    End Property
    Public ReadOnly Property CenaCizi() As Double
        Get
            ' With Value 100 and ExRate 25, dividing gives 4 and multiplying gives 2500. An ExRate
            ' of 0 with RateDivide yields Infinity or NaN, since Double division does not throw.
            If RateDivide Then
                Return iValue / Me._ExRate
            Else
                Return iValue * Me._ExRate
            End If
        End Get
    End Property
    Public ReadOnly Property CenaCiziDph() As Double
        Get
            ' Tax is added to the net Value here, and ValueIncTax is not used. For example, Value
            ' 100 with Tax 21 and ExRate 25, dividing, gives 121 / 25 = 4.84.
            If RateDivide Then
                Return iValue * (1 + iTax / 100) / Me._ExRate
            Else
                Return iValue * (1 + iTax / 100) * Me._ExRate
            End If
        End Get
    End Property

    Public Property ExRate As Double = 1
    Public Property RateDivide As Boolean

#End Region

End Class

End Namespace
