' Serializable class with no members; its instances carry no data.
Namespace RALMETEC
<Serializable> Public Class CatalogItemResult

End Class
End Namespace
