' Entries sorted by string key; adding an existing key throws.
Namespace RALMETEC
<Serializable> Public Class UniversalRootList
    Inherits SortedList(Of String, UniversalRoot)
End Class
End Namespace
