' Holds a code pair string and a brand ID, which defaults to -1.
Namespace RALMETEC.Electro3
Public Class ElectroTecDocItem

	Public Property CodePair As String = String.Empty
	Public Property BrandID As Integer = -1

End Class
End Namespace
