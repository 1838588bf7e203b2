' Keyed, serializable collection of CatalogItemPrice entries, each filed under its IDProdukt. Add
' stamps every newly added item with the result's CurrencyDigits, so all prices in one result
' share the precision passed to the constructor.
Namespace RALMETEC
<Serializable> Public Class CatalogItemPriceResult

#Region "ATRIBUTES"
    Private iList As New Collection
    Public Property CurrencyDigits As Integer = 2
#End Region

#Region "METHODS"
    Public Sub Clear()
        iList.Clear()
    End Sub
    Public Sub New(ByVal CurrencyDigits As Integer)
        Me.CurrencyDigits = CurrencyDigits
    End Sub
    Public Sub Add(ByVal Item As CatalogItemPrice)
        ' A repeated IDProdukt is ignored; the earlier item stays and is not restamped.
        If (iList.Contains(Item.IDProdukt.ToString & "_KEY") = False) Then
            Item.CurrencyDigits = Me.CurrencyDigits
            iList.Add(Item, Item.IDProdukt.ToString & "_KEY")
        End If
    End Sub
#End Region

#Region "PROPERTIES"
    ''' <summary>
    ''' Index is 1-based, following the Visual Basic Collection.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal index As Integer) As CatalogItemPrice
        Get
            Return iList(index)
        End Get
    End Property
    Public ReadOnly Property ItemByIDProdukt(ByVal IDProdukt As Integer) As CatalogItemPrice
        Get
            If (iList.Contains(IDProdukt.ToString & "_KEY") = True) Then
                Return iList(IDProdukt.ToString & "_KEY")
            Else
                ' A missing ID gives a new CatalogItemPrice built with -1, not Nothing.
                Return New CatalogItemPrice(-1)
            End If
        End Get
    End Property

    Public ReadOnly Property Count
        Get
            Return iList.Count
        End Get
    End Property
    Public ReadOnly Property ToCollection As Collection
        Get
            ' Returns the internal collection itself, so items added through it skip the duplicate
            ' check and the CurrencyDigits stamp.
            Return iList
        End Get
    End Property
#End Region

End Class
End Namespace
