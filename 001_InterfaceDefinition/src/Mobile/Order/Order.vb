' Models the order data returned for a user: ResponseOrderUserInfo holds the invoice address as
' separate text fields, plus the delivery branches and transport methods to choose from, which are
' BranchAdress and Transport records made of an ID and a name. Each class is marked Serializable
' and is filled only through its constructor. The lists are kept by reference, so changes the
' caller makes to them later also show up here.
Namespace Mobile.Order

    <Serializable()>
    Public Class ResponseOrderUserInfo
        Public Property InvoiceAddressName As String
        Public Property InvoiceAddressStreet As String
        Public Property InvoiceAddressCity As String
        Public Property InvoiceAddressPotCode As String
        Public Property InvoiceAddressState As String

        ''' <summary>
        ''' These are stored exactly as passed, so a Nothing argument stays Nothing. An empty list
        ''' means there is nothing to offer.
        ''' </summary>
        Public Property DeliveryAdresses As List(Of BranchAdress)
        Public Property Transports As List(Of Transport)

        Public Sub New(ByVal invoiceAddressName As String,
                       ByVal invoiceAddressStreet As String,
                       ByVal invoiceAddressCity As String,
                       ByVal invoiceAddressPotCode As String,
                       ByVal invoiceAddressState As String,
                       ByVal deliveryAdresses As List(Of BranchAdress),
                       ByVal transports As List(Of Transport))
            Me.InvoiceAddressName = invoiceAddressName
            Me.InvoiceAddressStreet = invoiceAddressStreet
            Me.InvoiceAddressCity = invoiceAddressCity
            Me.InvoiceAddressPotCode = invoiceAddressPotCode
            Me.InvoiceAddressState = invoiceAddressState
            ' Assignment copies only the list reference, so the caller and this object share the
            ' same list.
            Me.DeliveryAdresses = deliveryAdresses
            Me.Transports = transports
        End Sub
    End Class

    <Serializable()> Public Class BranchAdress
        Public Property ID As Integer
        Public Property Name As String

        Public Sub New(ByVal id As Integer,
                       ByVal name As String)

            Me.ID = id
            Me.Name = name
        End Sub
    End Class

    <Serializable()> Public Class Transport
        Public Property ID As Integer
        Public Property Name As String

        Public Sub New(ByVal id As Integer,
                       ByVal name As String)
            Me.ID = id
            Me.Name = name
        End Sub
    End Class
End Namespace
