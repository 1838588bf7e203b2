' Defines serializable product types: Stock names a stock location by ID, abbreviation and name,
' ProductStockInfo gives a product's stock count as text, ProductList collects ProductItem entries
' under a request GUID and sorts them in place, and TecdocParameter stores one name/value/unit
' parameter.
Namespace Mobile.Products
    <Serializable()> Public Class Stock
        Public Property ID As Integer
        Public Property Abbr As String
        Public Property Name As String

        ''' <summary>
        ''' The parameter order is name then abbr, which differs from the property order, so
        ''' positional callers must pass name before abbr.
        ''' </summary>
        Public Sub New(ByVal id As Integer, ByVal name As String, ByVal abbr As String)
            Me.ID = id
            Me.Name = name
            Me.Abbr = abbr
        End Sub
    End Class

    <Serializable()> Public Class ProductStockInfo
        Public Property ID As Integer
        Public Property IconsOnly As Boolean = False
        ''' <summary>
        ''' The count is held as a string rather than a number.
        ''' </summary>
        Public Property CountOnStock As String

        Public Sub New(ByVal id As Integer, ByVal iconsOnly As Boolean, ByVal countOnStock As String)
            Me.ID = id
            Me.IconsOnly = iconsOnly
            Me.CountOnStock = countOnStock
        End Sub

    End Class

    <Serializable()>
    Public Class ProductList
        Public Property RequestGuid As String
        Public Property Items As List(Of ProductItem)

        Public Sub New()

            Me.Items = New List(Of ProductItem)

        End Sub

        Public Sub Sort()
            ' List.Sort without a comparer uses Comparer(Of ProductItem).Default, which throws
            ' InvalidOperationException if ProductItem implements no IComparable. Equal items may
            ' change their relative order.
            Me.Items.Sort()
        End Sub

    End Class

    <Serializable()>
    Public Class TecdocParameter

        Public Sub New(ByVal Name As String, ByVal Value As String, ByVal Unit As String)
            ' Because VB is case-insensitive, the right-hand Name, Value and Unit refer to the
            ' parameters.
            Me.Name = Name
            Me.Value = Value
            Me.Unit = Unit
        End Sub

        Public Property Name As String
        Public Property Value As String
        Public Property Unit As String
    End Class
End Namespace
