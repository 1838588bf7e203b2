' Serializable holder of four public Double amounts, each starting at zero.
Namespace RALMETEC
<Serializable> Public Class AmountProductToDocument
    Public ClasicAmount As Double = 0
    Public InvoiceAmount As Double = 0
    Public FiskalAmount As Double = 0
    Public DeliveryDocumentAmount As Double = 0
End Class
End Namespace
