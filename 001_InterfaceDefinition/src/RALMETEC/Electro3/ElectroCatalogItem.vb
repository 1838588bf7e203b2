' Bundles four related records for one catalog entry, each preset to a new instance rather than
' Nothing.
Namespace RALMETEC.Electro3
Public Class ElectroCatalogItem

	Public Property Item As ElectroItem					= New ElectroItem
	Public Property ItemDetail As ElectroItemDetail		= New ElectroItemDetail
	Public Property CrossItem As ElectroCrossItem		= New ElectroCrossItem
	Public Property TecDocItem As ElectroTecDocItem		= New ElectroTecDocItem

End Class
End Namespace
