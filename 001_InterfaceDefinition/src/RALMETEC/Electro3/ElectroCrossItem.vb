' Holds the cross-reference data for an item as four strings, each defaulting to empty.
Namespace RALMETEC.Electro3
Public Class ElectroCrossItem

	Public Property OEMID As String		= String.Empty
	Public Property OEMCode As String	= String.Empty
	Public Property Name As String		= String.Empty
	Public Property Mark As String		= String.Empty

End Class
End Namespace
