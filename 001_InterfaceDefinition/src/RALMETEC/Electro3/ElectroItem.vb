' Carries the group, product, name, note and ordering attributes of one catalog item as settable
' properties. String properties default to empty, and StateInfo defaults to the _NA option.
Namespace RALMETEC.Electro3
Public Class ElectroItem

	Public Property GroupID As String		= String.Empty
	Public Property GroupCode As String		= String.Empty
	Public Property GroupCode2 As String	= String.Empty
	Public Property HideGroupNumber As String = String.Empty

	Public Property ProductID As String		= String.Empty
	Public Property ProductCode As String	= String.Empty
	Public Property ProductName As String	= String.Empty

	Public Property Name As String			= String.Empty
	Public Property Name2 As String		= String.Empty
	Public Property Note As String			= String.Empty
	Public Property Note2 As String		= String.Empty

	Public Property Mark As String			= String.Empty
	''' <summary>
	''' MinimumOrder, VATRate and VATRateID start at -1 rather than zero until they are assigned.
	''' </summary>
	Public Property MinimumOrder As Double	= -1
	Public Property VATRate As Integer		= -1
	Public Property VATRateID As Integer	= -1

	Public Property StateInfo As CatalogItem.ItemStateInfoOptions	= CatalogItem.ItemStateInfoOptions._NA

End Class
End Namespace
