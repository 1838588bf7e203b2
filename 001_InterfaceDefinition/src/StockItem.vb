''' <summary>
''' Trida pro sklad
''' </summary>
<Serializable()>
Public Class StockItem

#Region "Public Properties"
	Public Property IsMain As Boolean = False
	Public Property ID As Integer = (-1)
	Public Property IDBranch As Integer = (-1)
	Public Property Name As String = String.Empty
	Public Property NameShort As String = String.Empty
	Public Property EshopTooltip As String = String.Empty
	Public Property EshopView As Boolean = False
	Public Property FictiveStateShow As Boolean = False
	Public Property FictiveState As Integer = 0
	Public Property Distributive As Boolean = False
	Public Property IconsOnly As Boolean = False
	Public Property OldOrder As Integer = 0
	Public Property IsSeparated As Boolean = False
	''' <summary>
	''' Unlike the other strings, this has no initializer, so it stays Nothing after the
	''' parameterless constructor.
	''' </summary>
	Public Property Number As String
#End Region

#Region "Konstruktor"
	''' <summary>
	''' Keeps all initializer defaults. StockViewSetting.ItemByID returns such an instance when no
	''' item matches, so an ID of -1 there means the lookup found nothing.
	''' </summary>
	Public Sub New()
	End Sub

	''' <summary>
	''' Leaves NameShort empty and IsSeparated False; the fourteen-argument overload is the only one
	''' that sets those two.
	''' </summary>
	Public Sub New(isMain As Boolean, id As Integer, idBranch As Integer, number As String, name As String, tooltip As String, eshopView As Boolean, fictiveStateShow As Boolean, fictiveState As Integer, distributive As Boolean, iconsOnly As Boolean, oldOrder As Integer)
		Me.IsMain = isMain
		Me.ID = id
		Me.IDBranch = idBranch
		Me.Name = name
		Me.EshopTooltip = tooltip
		Me.EshopView = eshopView
		Me.FictiveStateShow = fictiveStateShow
		Me.FictiveState = fictiveState
		Me.Distributive = distributive
		Me.IconsOnly = iconsOnly
		Me.OldOrder = oldOrder
		Me.Number = number
	End Sub

	Public Sub New(isMain As Boolean, isSeparated As Boolean, id As Integer, idBranch As Integer, number As String, name As String, nameShort As String, tooltip As String, eshopView As Boolean, fictiveStateShow As Boolean, fictiveState As Integer, distributive As Boolean, iconsOnly As Boolean, oldOrder As Integer)
		Me.IsMain = isMain
		Me.IsSeparated = isSeparated
		Me.ID = id
		Me.IDBranch = idBranch
		Me.Name = name
		Me.NameShort = nameShort
		Me.EshopTooltip = tooltip
		Me.EshopView = eshopView
		Me.FictiveStateShow = fictiveStateShow
		Me.FictiveState = fictiveState
		Me.Distributive = distributive
		Me.IconsOnly = iconsOnly
		Me.OldOrder = oldOrder
		Me.Number = number
	End Sub

	''' <summary>
	''' Delegates with an empty Number, so Number is "" rather than Nothing.
	''' </summary>
	Public Sub New(isMain As Boolean, id As Integer, idBranch As Integer, name As String, tooltip As String, eshopView As Boolean, fictiveStateShow As Boolean, fictiveState As Integer, distributive As Boolean, iconsOnly As Boolean, oldOrder As Integer)
		Me.New(isMain, id, idBranch, "", name, tooltip, eshopView, fictiveStateShow, fictiveState, distributive, iconsOnly, oldOrder)
	End Sub
	''' <summary>
	''' Delegates with IsMain False, IDBranch -1, an empty tooltip, IconsOnly False and OldOrder 0.
	''' </summary>
	Public Sub New(id As Integer, number As String, name As String, eshopView As Boolean, fictiveStateShow As Boolean, fictiveState As Integer, distributive As Boolean)
		Me.New(False, id, -1, number, name, String.Empty, eshopView, fictiveStateShow, fictiveState, distributive, False, 0)
	End Sub
	''' <summary>
	''' Same as the previous overload, but Distributive is also passed as False.
	''' </summary>
	Public Sub New(id As Integer, number As String, name As String, eshopView As Boolean, fictiveStateShow As Boolean, fictiveState As Integer)
		Me.New(False, id, -1, number, name, String.Empty, eshopView, fictiveStateShow, fictiveState, False, False, 0)
	End Sub

#End Region

	''' <summary>
	''' A field reached through SetShortcut and GetShortcut rather than a property.
	''' StockViewSetting.SetShortcut writes the same value into every item whose ID matches, so
	''' duplicate IDs share a shortcut.
	''' </summary>
	Private _Shortcut As String = String.Empty

	Public Sub SetShortcut(ByVal value As String)
		_Shortcut = value
	End Sub

	Public Function GetShortcut() As String
		Return _Shortcut
	End Function

End Class
