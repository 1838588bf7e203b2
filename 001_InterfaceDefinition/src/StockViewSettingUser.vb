' Keeps a user's stock view settings: a group ID, a list of stock items, a flag for distribution
' stock and two integer-valued maps. The lookup properties scan Items again on every call.
' ToStockViewSetting builds a StockViewSetting from this state, and an IDStockGroup of -1 marks
' the settings as not valid.
#Region "Definice typů předávaných dat"

#Region "Nastavení zobrazení skladů uživatele"

<Serializable()>
Public Class StockViewSettingUser

    Sub New()
        IDStockGroup = -1
        Items = New List(Of StockItem)
        ViewDistributionStock = True
        Distributor2Stock = New SortedList(Of Integer, Integer)
        DistributorBranch2Stock = New SortedList(Of String, Integer)
    End Sub

    Public Property IDStockGroup As Integer

    Public ReadOnly Property Valid As Boolean
        Get
            Return Not (IDStockGroup = -1)
        End Get
    End Property

    Public Property Items As List(Of StockItem)

    ''' <summary>
    ''' Returns the first item flagged IsMain. It returns Nothing when no item is flagged, or when
    ''' enumeration fails, for example because Items is Nothing.
    ''' </summary>
    Public ReadOnly Property MainStock As StockItem
        Get
            Try
                For Each itm As StockItem In Items
                    If itm.IsMain Then Return itm
                Next
            Catch ex As Exception
                Return Nothing
            End Try
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' As the default property, settings(5) searches by ID. When no item has ID 5 it returns a new
    ''' empty StockItem rather than Nothing, so callers cannot detect a miss with a null check.
    ''' </summary>
    Default Public ReadOnly Property ItemByID(id As Integer) As StockItem
        Get
            Try
                For Each itm As StockItem In Items
                    If itm.ID = id Then Return itm
                Next
            Catch ex As Exception
                Return New StockItem()
            End Try
            Return New StockItem()
        End Get
    End Property

    Public ReadOnly Property ItemsNormal As List(Of StockItem)
        Get
            Dim lst As New List(Of StockItem)
            For Each itm As StockItem In Items
                If Not itm.Distributive Then lst.Add(itm)
            Next
            Return lst
        End Get
    End Property

    ''' <summary>
    ''' Keeps the items that match neither ID: with items 1, 3 and 7 and arguments 3 and 7, the
    ''' result holds only item 1.
    ''' </summary>
    Public ReadOnly Property ItemsOtherAts(id1 As Integer, id2 As Integer) As List(Of StockItem)
        Get
            Dim lst As New List(Of StockItem)
            For Each itm As StockItem In Items
                If Not itm.ID = id1 And Not itm.ID = id2 Then lst.Add(itm)
            Next
            Return lst
        End Get
    End Property

    Public ReadOnly Property ItemsDistributive As List(Of StockItem)
        Get
            Dim lst As New List(Of StockItem)
            For Each itm As StockItem In Items
                If itm.Distributive Then lst.Add(itm)
            Next
            Return lst
        End Get
    End Property

    ''' <summary>
    ''' Items are added by reference, not cloned, and both maps are assigned by reference, so later
    ''' changes to them show in both objects.
    ''' </summary>
    Public Function ToStockViewSetting()

        Dim stock As New StockViewSetting(True)
        For Each itm As StockItem In Items
            stock.Items.Add(itm)
        Next
        If Not MainStock Is Nothing Then stock.HlavniSkladID = MainStock.ID
        For Each itm As StockItem In ItemsDistributive
            stock.ItemsDistributive.Add(itm)
        Next
        stock.ViewDistributionStock = ViewDistributionStock
        stock.Distributor2Stock = Distributor2Stock
        stock.DistributorBranch2Stock = DistributorBranch2Stock

        Return stock
    End Function

    ''' <summary>
    ''' Only the group ID and the item list are cleared; ViewDistributionStock and both maps keep
    ''' their current values.
    ''' </summary>
    Public Sub Reset()
        IDStockGroup = -1
        Items = New List(Of StockItem)
    End Sub

    Public Property ViewDistributionStock As Boolean

    Public Property Distributor2Stock As SortedList(Of Integer, Integer)
    Public Property DistributorBranch2Stock As SortedList(Of String, Integer)

End Class

#End Region

#End Region
