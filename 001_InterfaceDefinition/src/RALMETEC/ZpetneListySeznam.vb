' Serializable list of ZpetnyList items with a linear lookup by IDPolozka.
Namespace RALMETEC
	<Serializable()> Public Class ZpetneListySeznam
		Inherits System.Collections.Generic.List(Of ZpetnyList)

		Public Sub New()
			MyBase.New
		End Sub

		''' <summary>
		''' Returns the first item whose IDPolozka matches, or Nothing when no item matches or an
		''' exception occurs.
		''' </summary>
		Public Function ItemByIDPolozka(ByVal idPolozka As Integer)
			Try
				For Each i As ZpetnyList In Me
					If i.IDPolozka = idPolozka Then Return i
				Next

				Return Nothing
			Catch ex As Exception
				Return Nothing
			End Try
		End Function
	End Class

End Namespace
