' Holds one message text and its PageMessageType, both set together through the constructor.
Namespace RALMETEC
    Public Class PageMessage
        Public Property Text As String
        Public Property Type As PageMessageType

        Public Sub New(text As String, type As PageMessageType)
            Me.Text = text
            Me.Type = type
        End Sub
    End Class
End Namespace
