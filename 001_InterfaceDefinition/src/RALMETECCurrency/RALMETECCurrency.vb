' Holds currency data. ParentCurrency pairs an integer ID with a code string. ExchnageRate carries
' three rates (exRateSell, exRate and exRateBuy), each defaulting to 1.0. It also has Divide and
' CustomerPermanent flags, which are fixed at construction, and a Valid flag.
Namespace RALMETECCurrency

    Public Class ParentCurrency
        Public ID As Integer
        Public Zkratka As String
    End Class

    Public Class ExchnageRate

        Public Property exRateSell As Double = 1.0
        Public Property exRate As Double = 1.0
        Public Property exRateBuy As Double = 1.0

        Private iDivide As Boolean = False

        Public ReadOnly Property Divide() As Boolean
            Get
                Return iDivide
            End Get
        End Property
        Public Property Valid As Boolean = False
        Private iCustomerPermanent As Boolean = False

        Public ReadOnly Property CustomerPermanent() As Boolean
            Get
                Return iCustomerPermanent
            End Get
        End Property

        ''' <summary>
        ''' Property initializers run before this body, so all three rates are still 1.0 here and
        ''' Valid comes out True. Valid is not rechecked when a rate is later set to 0.
        ''' </summary>
        Public Sub New(ByVal Divide As Boolean, ByVal Permanent As Boolean)
            iDivide = Divide
            iCustomerPermanent = Permanent
            If exRate = 0.0 Or exRateBuy = 0.0 Or exRateSell = 0.0 Then
                Valid = False
            Else
                Valid = True
            End If
        End Sub

        ''' <summary>
        ''' Valid stays False here even though the rates already default to 1.0.
        ''' </summary>
        Public Sub New()
            Valid = False
        End Sub
    End Class

End Namespace
