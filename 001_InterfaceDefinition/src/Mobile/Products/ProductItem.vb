' A serializable product record holding identifiers, prices, a discount, VAT, currency, three
' stock snapshots and an image URL, all filled by the constructor. Description, Tecdoc parameters
' and image paths are set separately after construction. Sorting a list of these items orders them
' by Code in descending order.
Namespace Mobile.Products

    <Serializable()> _
    Public Class ProductItem
        Implements IComparable

        Property WCRID As String
        Property GroupID As Integer
        Property ProductID As Integer
        Property Code As String
        Property Name As String
        Property Brand As String
        Property MinUnit As Double
        Property RetailPrice As Double
        Property CustomerPrice As Double
        Property PercentDiscount As Double
        Property VAT As Double
        Property Currency As String
        Property StockMainInfo As ProductStockInfo
        Property StocksOthersSumInfo As ProductStockInfo
        Property StockDistributorInfo As ProductStockInfo
        Property ImgUrl As String

        ''' <summary>
        ''' Copies each argument into its property; Description stays Nothing until assigned.
        ''' </summary>
        Sub New(ByVal wcrID As String, ByVal groupID As Integer, ByVal productId As Integer, ByVal code As String, ByVal name As String, ByVal brand As String, ByVal minUnit As Double,
                ByVal retailPrice As Double, ByVal customerPrice As Double, ByVal percentDiscount As Double, ByVal vat As Double, ByVal currency As String,
                ByVal stockMainInfo As ProductStockInfo, ByVal stocksOthersSumInfo As ProductStockInfo, ByVal stockDistributorInfo As ProductStockInfo, ByVal imgUrl As String)
            Me.WCRID = wcrID
            Me.GroupID = groupID
            Me.ProductID = productId
            Me.Code = code
            Me.Name = name
            Me.Brand = brand
            Me.MinUnit = minUnit
            Me.RetailPrice = retailPrice
            Me.CustomerPrice = customerPrice
            Me.PercentDiscount = percentDiscount
            Me.VAT = vat
            Me.Currency = currency
            Me.StockMainInfo = stockMainInfo
            Me.StocksOthersSumInfo = stocksOthersSumInfo
            Me.StockDistributorInfo = stockDistributorInfo
            Me.ImgUrl = imgUrl
        End Sub

        Property Description As String
        ''' <summary>
        ''' As New creates this list, and ImagesPaths, with each instance, so they start empty
        ''' rather than Nothing.
        ''' </summary>
        Property TecdocParameters As New List(Of TecdocParameter)
        Property ImagesPaths As New List(Of String)

        ''' <summary>
        ''' The return values are inverted, so sorting is descending: with codes "B" and "A", "B"
        ''' &gt; "A" returns -1 and "B" sorts first. DirectCast throws for any argument that is not
        ''' a ProductItem.
        ''' </summary>
        Public Function CompareTo(ByVal o As Object) As Integer Implements System.IComparable.CompareTo
            Dim c As ProductItem = DirectCast(o, ProductItem)
            If Me.Code < c.Code Then Return 1
            If Me.Code > c.Code Then Return -1
            Return 0
        End Function
    End Class

End Namespace
