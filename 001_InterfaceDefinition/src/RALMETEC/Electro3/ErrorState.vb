' Pairs a numeric code with text; the parameterless constructor leaves them at 0 and "OK".
Namespace RALMETEC.Electro3
Public Class ErrorState

	Public Property Code As Integer	= 0
	Public Property Text As String	= "OK"

	Public Sub New()
		'Do nothing
	End Sub

	Public Sub New(ByVal code As Integer, ByVal text As String)
		Me.Code = code
		Me.Text = text
	End Sub

End Class
End Namespace
