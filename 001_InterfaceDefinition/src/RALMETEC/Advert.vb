' Holds an advert's numeric ID and the HTML markup to show for it.
Namespace RALMETEC
Public Class Advert
    Public Property ID As Integer
    Public Property HtmlContent As String

    Public Sub New()
    End Sub
End Class
End Namespace
