Namespace RALMETEC
    ''' <summary>
    ''' A price tag of CatalogItemPrice.CenyIndividualni; the list is keyed by a Decimal.
    ''' </summary>
    <Serializable()>
    Public Class IndividualPrice
    End Class
End Namespace
