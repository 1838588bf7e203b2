' Holds one returnable item with a string ID, a name, and the delivery note and date it arrived
' with, all set by the constructor.
Namespace RALMETECInformation
    Public Class ReturnableItem
        Public Property ID As String
        Public Property Name As String
        Public Property DeliveryNote As String
        Public Property DeliveryDate As DateTime
        Public Sub New(id As String, name As String, deliveryNote As String, deliveryDate As DateTime)
            Me.ID = id
            Me.Name = name
            Me.DeliveryNote = deliveryNote
            Me.DeliveryDate = deliveryDate
        End Sub
    End Class
End Namespace
