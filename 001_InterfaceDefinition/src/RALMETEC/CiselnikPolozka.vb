' Defines lookup items as ID and text pairs, plus Ciselnik, a serializable list of them; items are
' built with the two-argument constructor and added with the inherited List methods.
Namespace RALMETEC
#Region " Class CiselnikPolozka "
	''' <summary>
	''' Obsluhuje jeden radek z ciselniku
	''' </summary>
	''' <remarks></remarks>
	<Serializable()> Public Class CiselnikPolozka

#Region " ----CiselnikPolozka.Properties---- "

		Public Property ID As Integer
		Public Property Text As String

#End Region

#Region " ----CiselnikPolozka.Constructors---- "

		Public Sub New(ByVal id As Integer, ByVal text As String)
			Me.ID = id
			Me.Text = text
		End Sub

#End Region

	End Class
#End Region

#Region " Class Ciselnik "
	''' <summary>
	''' Obsluhuje cele ciselniky
	''' </summary>
	''' <remarks></remarks>
	<Serializable()> Public Class Ciselnik
		Inherits System.Collections.Generic.List(Of InterfaceDefinition.RALMETEC.CiselnikPolozka)

		''' <summary>
		''' The list starts empty, and List does not enforce unique IDs, so items with duplicate ID
		''' values can be added.
		''' </summary>
		Public Sub New()
			MyBase.New
		End Sub

	End Class
#End Region

End Namespace
