' Pairs a Mnozstvi amount with a ReplIdSklad ID; the parameterless constructor yields 0 and -1.
Namespace RALMETEC
Public Class PotvrzeneSklady
    Public Property Mnozstvi As Double
    Public Property ReplIdSklad As Integer

    Public Sub New()
        Me.Mnozstvi = 0
        Me.ReplIdSklad = -1
    End Sub

    ''' <summary>
    ''' The ID argument comes first and the amount second.
    ''' </summary>
    Public Sub New(ByVal replIdSklad As Integer, ByVal mnozstvi As Double)
        Me.Mnozstvi = 0
        Me.ReplIdSklad = -1
        Me.Mnozstvi = mnozstvi
        Me.ReplIdSklad = replIdSklad
    End Sub
End Class
End Namespace
