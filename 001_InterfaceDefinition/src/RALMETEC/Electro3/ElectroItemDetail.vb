' Holds the group and product identifiers and a stock display flag; strings default to empty and
' the flag defaults to False.
Namespace RALMETEC.Electro3
Public Class ElectroItemDetail

	Public Property GroupID As String		= String.Empty
	Public Property ProductID As String		= String.Empty
	Public Property ProductCode As String	= String.Empty
	Public Property ProductMark As String	= String.Empty
	Public Property HideNotOnStock As Boolean = False

End Class
End Namespace
