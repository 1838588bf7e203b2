' Groups three optional header delivery times, each Nothing until a caller assigns it.
Namespace RALMETEC
Public Class ApplDeliveryTime
    Public Property HeaderDeliveryTimeFrom As Nullable(Of TimeSpan)
    Public Property HeaderDeliveryTimeHub As Nullable(Of TimeSpan)
    Public Property HeaderDeliveryTimeCd As Nullable(Of TimeSpan)
End Class
End Namespace
