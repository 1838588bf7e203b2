' Pairs a chosen WebCatalogItem with a selected count. The constructor sets both, and both remain
' writable afterwards.
Namespace RALMETEC
    Public Class SelectedProductIDAndCount
        Property SelectedProduct As WebCatalogItem
        Property SelectedCount As Integer
        Sub New(SelectedProduct As WebCatalogItem, SelectedCount As Integer)
            Me.SelectedProduct = SelectedProduct
            Me.SelectedCount = SelectedCount
        End Sub
    End Class
End Namespace
