' Serializable holder of two DateTime values, with no check that they relate.
Namespace RALMETEC
	<Serializable()> Public Class TimePair
		Property StartTime As DateTime
		Property DeliveryTime As DateTime
	End Class
End Namespace
