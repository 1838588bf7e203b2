' Serializable pair of bonus amounts, both zero after construction.
Namespace RALMETEC
<Serializable()> Public Class BonusPair
    Public Property Bonus As Double
    Public Property BonusSDph As Double

    Sub New()
        Me.Bonus = 0
        Me.BonusSDph = 0
    End Sub
End Class
End Namespace
