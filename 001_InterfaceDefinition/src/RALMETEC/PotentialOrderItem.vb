' Serializable potential order line: IDProdukt, IDSklad, a quantity and two flags, Original and
' GlobalPricing.
Namespace RALMETEC
<Serializable()> Public Class PotentialOrderItem
    Public Property Original As Boolean
    Public Property IDProdukt As Integer
    Public Property IDSklad As Integer
    Public Property Quantity As Double
    Public Property GlobalPricing As Boolean

    ''' <summary>
    ''' quantity arrives as Integer and widens into the Double property, so a fractional amount can
    ''' only be set through the property afterwards.
    ''' </summary>
    Public Sub New(ByVal original As Boolean, ByVal idProdukt As Integer, ByVal idSklad As Integer, ByVal quantity As Integer, ByVal globalPricing As Boolean)
        Me.Original = False
        Me.IDProdukt = -1
        Me.IDSklad = -1
        Me.Quantity = 0
        Me.GlobalPricing = False

        Me.Original = original
        Me.IDProdukt = idProdukt
        Me.IDSklad = idSklad
        Me.Quantity = quantity
        Me.GlobalPricing = globalPricing
    End Sub
End Class
End Namespace
