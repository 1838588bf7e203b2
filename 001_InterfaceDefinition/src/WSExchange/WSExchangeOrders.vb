' Data shapes for exchanging purchase orders between a customer system and a supplier web service.
' An OrderRequest keeps a name, group and date that are fixed when it is built, plus a list of
' items. Each item's ItemState starts at _NA and is set by outside code; ItemsImported and
' ItemsNonImported split the list on whether that state is OK. OrderRequestResponse and
' OrderRequestResponse3 return the original request together with one or several supplier order
' numbers, a status and error text. OrderInfo reports per-item quantities, prices and statuses.
' Every nested class except OrderItem5 is marked Serializable.
Namespace WSExchange

    Public Class WSExchangeOrders

        ''' <summary>
        ''' Wraps a list of OrderRequestItem. The constructor creates an empty list, so Items is
        ''' never Nothing unless a caller assigns it.
        ''' </summary>
        <Serializable()> _
        Public Class OrderItemsValidation
            Public Property Items As List(Of OrderRequest.OrderRequestItem)
            Public Sub New()
                Items = New List(Of OrderRequest.OrderRequestItem)
            End Sub
        End Class

        ''' <summary>
        ''' Same wrapper as OrderItemsValidation, but for the OrderRequestItem2 shape.
        ''' </summary>
        <Serializable()> _
        Public Class OrderItemsValidation2
            Public Property Items As List(Of OrderRequest.OrderRequestItem2)
            Public Sub New()
                Items = New List(Of OrderRequest.OrderRequestItem2)
            End Sub
        End Class

        ''' <summary>
        ''' Wrapper whose items also carry CustomerCurrency. The list starts empty, as in the other
        ''' validation wrappers.
        ''' </summary>
        <Serializable()> _
        Public Class OrderItemsValidationWithSuppliersAndPrices
            Public Property Items As List(Of OrderRequestItemWithSuppliersAndPrices)
            Public Sub New()
                Items = New List(Of OrderRequestItemWithSuppliersAndPrices)
            End Sub
        End Class

        ''' <summary>
        ''' Adds CustomerCurrency to OrderRequestItem2. The constructor forwards all nine arguments
        ''' unchanged and in the same order. CustomerCurrency has no initializer, so it stays
        ''' Nothing until it is set.
        ''' </summary>
        <Serializable()> _
        Public Class OrderRequestItemWithSuppliersAndPrices
            Inherits OrderRequest.OrderRequestItem2
            Public Property CustomerCurrency As String
            Public Sub New(CustomerItemID As Integer, SupplierProductCode As String, SupplierBrandName As String, iQty As Double, CustomerOrderNum As String, CustomerBranch As String, CustomerDepo As String, CustomerProductCode As String, CustomerProductBrand As String)
                MyBase.New(CustomerItemID, SupplierProductCode, SupplierBrandName, iQty, CustomerOrderNum, CustomerBranch, CustomerDepo, CustomerProductCode, CustomerProductBrand)
            End Sub
        End Class

        <Serializable()> _
        Public Class OrderRequest

            ''' <summary>
            ''' Backing list for Items, created empty so a new request has zero items. If the Items
            ''' setter stores Nothing, both filtered properties below throw when they loop over it.
            ''' </summary>
            Private iItems As New List(Of OrderRequestItem)
            ''' <summary>
            ''' Builds a new list on every read, holding only the items whose ItemState is OK.
            ''' Adding to or removing from the result leaves Items unchanged, but the item objects
            ''' are shared. For example, items in states OK, _NA and NotFound give one item here and
            ''' two in ItemsNonImported.
            ''' </summary>
            Public ReadOnly Property ItemsImported As List(Of OrderRequestItem)
                Get
                    Dim FF As New List(Of OrderRequestItem)
                    For Each I As OrderRequestItem In Items
                        If (I.ItemState = OrderRequestItem.ItemStates.OK) Then
                            FF.Add(I)
                        End If
                    Next
                    Return FF
                End Get
            End Property
            ''' <summary>
            ''' Complement of ItemsImported. It includes items still at _NA, so items not yet
            ''' processed count as non-imported. Each item in Items lands in exactly one of the two
            ''' lists.
            ''' </summary>
            Public ReadOnly Property ItemsNonImported As List(Of OrderRequestItem)
                Get
                    Dim FF As New List(Of OrderRequestItem)
                    For Each I As OrderRequestItem In Items
                        If (I.ItemState <> OrderRequestItem.ItemStates.OK) Then
                            FF.Add(I)
                        End If
                    Next
                    Return FF
                End Get
            End Property

            ''' <summary>
            ''' One line of a customer order, combining the supplier's product code and brand with
            ''' the customer's own codes, branch and depot.
            ''' </summary>
            <Serializable()> _
            Public Class OrderRequestItem

                Public Property SupplierProductCode As String = ""
                Public Property SupplierBrandName As String = ""
                ''' <summary>
                ''' The committed price and quantity, and the two own-price fields, are not set by
                ''' the constructor. They keep these defaults until outside code fills them.
                ''' </summary>
                Public Property SupplierCommitedPrice As Double = 0
                Public Property SupplierCommitedQty As Double = 0
                Public Property Qty As Double = 0

                Public Property CustomerItemID As Integer = -1
                Public Property CustomerOrderNum As String = ""

                Public Property CustomerBranch As String = ""
                Public Property CustomerDepo As String = ""
                Public Property CustomerProductCode As String = ""
                Public Property CustomerProductBrand As String = ""
                Public Property CustomerOwnUnitPrice As Double = 0
                Public Property CustomerOwnPrice As Boolean = False

                ''' <summary>
                ''' The argument order differs from the property order: CustomerItemID comes first
                ''' and iQty is stored in Qty. Callers that swap the string arguments get no compile
                ''' error, because most of them are String.
                ''' </summary>
                Public Sub New(CustomerItemID As Integer, SupplierProductCode As String, SupplierBrandName As String, iQty As Double, CustomerOrderNum As String, CustomerBranch As String, CustomerDepo As String, CustomerProductCode As String, CustomerProductBrand As String)
                    Me.SupplierProductCode = SupplierProductCode
                    Me.SupplierBrandName = SupplierBrandName
                    Me.Qty = iQty
                    Me.CustomerItemID = CustomerItemID
                    Me.CustomerOrderNum = CustomerOrderNum
                    Me.CustomerBranch = CustomerBranch
                    Me.CustomerDepo = CustomerDepo
                    Me.CustomerProductCode = CustomerProductCode
                    Me.CustomerProductBrand = CustomerProductBrand
                End Sub

                ''' <summary>
                ''' The numbers are not in order and include negatives. Only OK (1) makes an item
                ''' count as imported; every other value, including _NA, puts it in
                ''' ItemsNonImported.
                ''' </summary>
                Enum ItemStates
                    _NA = -1
                    NotSupported = -99
                    OK = 1
                    NotSupplier = 8
                    NotFound = 9
                    InvalidItemCode = 13
                    ItemUnavaibleForSale = 14
                    WrongOrderQuantity = 11
                    OrderFromStockAmountZero = 12
                    IncorrectMinOrderSize = 10
                    WSSessionError = -100
                End Enum
                ''' <summary>
                ''' The default _NA keeps a freshly built item out of ItemsImported until something
                ''' sets ItemState to OK.
                ''' </summary>
                Private iItemState As ItemStates = ItemStates._NA
                Public Property ItemState As ItemStates
                    Get
                        Return iItemState
                    End Get
                    Set(ByVal value As ItemStates)
                        iItemState = value
                    End Set
                End Property
            End Class

            ''' <summary>
            ''' Parallel item shape that splits the committed quantity into Main and Others and adds
            ''' QtyRespOthers. QtyRespOthers has no initializer, so it starts at the Double default
            ''' of 0. Its ItemStates enum is a separate type with only four members.
            ''' </summary>
            <Serializable()> _
            Public Class OrderRequestItem2
                Public Property SupplierProductCode As String = ""
                Public Property SupplierBrandName As String = ""
                Public Property SupplierCommitedPrice As Double = 0
                Public Property SupplierCommitedQtyMain As Double = 0
                Public Property SupplierCommitedQtyOthers As Double = 0
                Public Property Qty As Double = 0
                Public Property QtyRespOthers As Double

                Public Property CustomerItemID As Integer = -1
                Public Property CustomerOrderNum As String = ""

                Public Property CustomerBranch As String = ""
                Public Property CustomerDepo As String = ""
                Public Property CustomerProductCode As String = ""
                Public Property CustomerProductBrand As String = ""
                Public Property CustomerOwnUnitPrice As Double = 0
                Public Property CustomerOwnPrice As Boolean = False

                ''' <summary>
                ''' The argument order matches OrderRequestItem, so the derived
                ''' OrderRequestItemWithSuppliersAndPrices can pass its arguments straight through.
                ''' </summary>
                Public Sub New(CustomerItemID As Integer, SupplierProductCode As String, SupplierBrandName As String, iQty As Double, CustomerOrderNum As String, CustomerBranch As String, CustomerDepo As String, CustomerProductCode As String, CustomerProductBrand As String)
                    Me.SupplierProductCode = SupplierProductCode
                    Me.SupplierBrandName = SupplierBrandName
                    Me.Qty = iQty
                    Me.CustomerItemID = CustomerItemID
                    Me.CustomerOrderNum = CustomerOrderNum
                    Me.CustomerBranch = CustomerBranch
                    Me.CustomerDepo = CustomerDepo
                    Me.CustomerProductCode = CustomerProductCode
                    Me.CustomerProductBrand = CustomerProductBrand
                End Sub

                ''' <summary>
                ''' Shares the numbers of its matching names with OrderRequestItem.ItemStates (OK =
                ''' 1, NotSupplier = 8, NotFound = 9). Because the two are different enum types,
                ''' moving a value between them takes an explicit conversion.
                ''' </summary>
                Enum ItemStates
                    _NA = -1
                    OK = 1
                    NotSupplier = 8
                    NotFound = 9
                End Enum
                Private iItemState As ItemStates = ItemStates._NA
                Public Property ItemState As ItemStates
                    Get
                        Return iItemState
                    End Get
                    Set(ByVal value As ItemStates)
                        iItemState = value
                    End Set
                End Property
            End Class

            ''' <summary>
            ''' Has the same fields as OrderRequestItem but no ItemState and no constructor, so it
            ''' is built with the default parameterless constructor and then filled by property. It
            ''' is the one nested class without the Serializable attribute.
            ''' </summary>
            Public Class OrderItem5
                Public Property SupplierProductCode As String = ""
                Public Property SupplierBrandName As String = ""
                Public Property SupplierCommitedPrice As Double = 0
                Public Property SupplierCommitedQty As Double = 0
                Public Property Qty As Double = 0

                Public Property CustomerItemID As Integer = -1
                Public Property CustomerOrderNum As String = ""

                Public Property CustomerBranch As String = ""
                Public Property CustomerDepo As String = ""
                Public Property CustomerProductCode As String = ""
                Public Property CustomerProductBrand As String = ""
                Public Property CustomerOwnUnitPrice As Double = 0
                Public Property CustomerOwnPrice As Boolean = False
            End Class


            ''' <summary>
            ''' Result of placing a request that produced a single supplier order. CustomerRequest
            ''' points back to the request, so a caller can read ItemsImported and ItemsNonImported
            ''' from the response.
            ''' </summary>
            <Serializable()> _
            Public Class OrderRequestResponse
                Public Enum OrderRequestResponseStatus
                    _NA = -1
                    _Created = 1
                    _Err = 9
                    _NotAllowed = -2
                End Enum

                ''' <summary>
                ''' Stays _NA unless the constructor is given another value. _Created is 1 and
                ''' _NotAllowed is negative.
                ''' </summary>
                Public Property SupplierOrderStatus As OrderRequestResponseStatus = OrderRequestResponseStatus._NA
                Public Property SupplierOrderNo As String = ""
                Public Property SupplierOrderID As Integer = -1
                Public Property CustomerRequest As OrderRequest = Nothing
                ''' <summary>
                ''' ErrDesc is a public field, not a property like the members around it.
                ''' </summary>
                Public ErrDesc As String = ""
                ''' <summary>
                ''' Arguments run ID, number, status, request, error text, which is a different
                ''' order from the property declarations.
                ''' </summary>
                Public Sub New(SupplierOrderID As Integer, SupplierOrderNo As String, SupplierOrderStatus As OrderRequestResponseStatus, CustomerRequest As OrderRequest, iErrDesc As String)
                    Me.SupplierOrderID = SupplierOrderID
                    Me.SupplierOrderNo = SupplierOrderNo
                    Me.SupplierOrderStatus = SupplierOrderStatus
                    Me.CustomerRequest = CustomerRequest
                    ErrDesc = iErrDesc
                End Sub
            End Class


            ''' <summary>
            ''' Pairs one supplier order's numeric ID with its order number, for responses that
            ''' carry several orders.
            ''' </summary>
            <Serializable()> _
            Public Class SupplierOrder3
                Public Property SupplierOrderID As Integer = -1
                Public Property SupplierOrderNo As String = ""

                Public Sub New(supplierOrderID As Integer, supplierOrderNo As String)
                    Me.SupplierOrderID = supplierOrderID
                    Me.SupplierOrderNo = supplierOrderNo
                End Sub

            End Class
            ''' <summary>
            ''' Multi-order form of OrderRequestResponse. Its status enum repeats the same names and
            ''' numbers but is a distinct type, so the two statuses cannot be assigned to each other
            ''' without conversion.
            ''' </summary>
            <Serializable()> _
            Public Class OrderRequestResponse3
                Public Enum OrderRequestResponseStatus
                    _NA = -1
                    _Created = 1
                    _Err = 9
                    _NotAllowed = -2
                End Enum

                Public Property CustomerRequest As OrderRequest = Nothing
                Public Property SupplierOrderStatus As OrderRequestResponseStatus = OrderRequestResponseStatus._NA
                ''' <summary>
                ''' The empty-list initializer is replaced by the constructor argument. Passing
                ''' Nothing leaves SupplierOrders as Nothing, not empty.
                ''' </summary>
                Public Property SupplierOrders As New List(Of SupplierOrder3)

                Public ErrDesc As String = ""
                Public Sub New(supplierOrders As List(Of SupplierOrder3), supplierOrderStatus As OrderRequestResponseStatus, customerRequest As OrderRequest, errDesc As String)
                    Me.SupplierOrders = supplierOrders
                    Me.SupplierOrderStatus = supplierOrderStatus
                    Me.CustomerRequest = customerRequest
                    Me.ErrDesc = errDesc
                End Sub
            End Class

            ''' <summary>
            ''' Stores the header values once. The properties that expose them have no setters, so
            ''' they cannot change afterwards. OrderDate is kept as a plain string and is never
            ''' parsed. Items starts as the empty list from iItems.
            ''' </summary>
            Public Sub New(OrderName As String, OrderGroup As String, OrderDate As String)
                iOrderName = OrderName
                iOrderGroup = OrderGroup
                iOrderDate = OrderDate
            End Sub

            ''' <summary>
            ''' Returns the backing list itself, so adding to Items changes the request directly.
            ''' ItemsImported and ItemsNonImported read from this same list.
            ''' </summary>
            Public Property Items As List(Of OrderRequestItem)
                Get
                    Return iItems
                End Get
                Set(ByVal value As List(Of OrderRequestItem))
                    iItems = value
                End Set
            End Property

            Private iOrderName As String = ""
            Public ReadOnly Property OrderName As String
                Get
                    Return iOrderName
                End Get
            End Property

            Private iOrderGroup As String = ""
            Public ReadOnly Property OrderGroup As String
                Get
                    Return iOrderGroup
                End Get
            End Property

            Private iOrderDate As String = ""
            Public ReadOnly Property OrderDate As String
                Get
                    Return iOrderDate
                End Get
            End Property

        End Class

        ''' <summary>
        ''' Reply to an order status query. The constructor sets only the ID, status and error text.
        ''' Items starts empty and must be filled by the caller.
        ''' </summary>
        <Serializable()> _
        Public Class OrderInfo

            ''' <summary>
            ''' Stays -1 until the constructor assigns it. OrderID, Status, ErrDesc and Items are
            ''' public fields, not properties.
            ''' </summary>
            Public OrderID As Integer = -1
            Public Status As OrderInfoResponseStatus = OrderInfoResponseStatus._NA
            Public ErrDesc As String = ""
            Public Items As New List(Of OrderInfoItem)

            Public Sub New(iOrderID As Integer, iStatus As OrderInfoResponseStatus, iErrDesc As String)
                Me.OrderID = iOrderID
                Me.Status = iStatus
                Me.ErrDesc = iErrDesc
            End Sub

            <Serializable()> _
            Public Class OrderInfoItem
                ' connection (made on the native system of the Customer which requests supply, so objects are stored as: SUP_ORDERS, SUP_ORDER_ITEMS - related to the objects of the Supplier)
                Public ItemID As Integer = -1                   ' all ID numbers are ID numbers of the objects stored on the Suplier's system (e.g. Supplier's item id in table SUP_ORDER_ITEMS

                Public InternalProductID As Integer = -1        ' Product ID of the product in the internal list (SUP_ITEMS on the Supplier's Native system) which is being requested by the Customer
                ' exchanged info about the product requested
                Public InternalGroupID As Integer = -1
                ''' <summary>
                ''' GroupCode through ProductName are plain text with no checks. An empty string
                ''' means the value was not supplied.
                ''' </summary>
                Public GroupCode As String = ""
                Public ProductCode As String = ""
                Public ProductBrand As String = ""
                Public ProductName As String = ""
                ' quantities relevant to the item requested
                Public Qty As Double = 0
                Public Qty_Expedited As Double = 0
                Public Qty_Finished As Double = 0
                Public Qty_Rejected As Double = 0
                ' exchange info about the prices of the requested products
                Public UnitPriceSupplier As Double = 0
                Public UnitPriceCustomer As Double = 0
                Public UnitPriceEndUser As Double = 0
                Public UnitPriceConfirmed As Double = 0
                ' IDs of the products of THEM - Supplier and THEM - Customer
                Public SupplierName As String = ""
                ''' <summary>
                ''' SupplierIDExternal and SupplierIDInternal both default to -1, which marks them
                ''' as unset.
                ''' </summary>
                Public SupplierIDExternal As Integer = -1
                Public SupplierIDInternal As Integer = -1
                ' status of the PO on the Supplier's side
                Public Status As OrderItemStatus = OrderItemStatus._NA
                ' other info
                Public CustomerInfo1 As String = ""
                Public CustomerInfo2 As String = ""
                Public CustomerInfo3 As String = ""
                Public CustomerCode As String = ""
                Public CustomerCodeBrand As String = ""

                ''' <summary>
                ''' Created through Rejected run 1 to 5, then Finished jumps to 20. Code that
                ''' compares these by number should not assume the values are consecutive.
                ''' </summary>
                Public Enum OrderItemStatus
                    _NA = -1
                    Created = 1
                    Ordered = 2
                    Received = 3
                    Expedited = 4
                    Rejected = 5
                    Finished = 20
                End Enum
            End Class

            ''' <summary>
            ''' Outcome of the info request stored in OrderInfo.Status. _OK is 1 and _Err is 9,
            ''' matching the error numbers of the response enums above.
            ''' </summary>
            Public Enum OrderInfoResponseStatus
                _NA = -1
                _OK = 1
                _Err = 9
            End Enum

            ''' <summary>
            ''' Order-level stages, apart from the per-item OrderItemStatus. They run from
            ''' ReceivedBySystem (1) to Finished (3).
            ''' </summary>
            Public Enum OrderState
                _NA = -1
                ReceivedBySystem = 1
                PartialFinished = 2
                Finished = 3
            End Enum

        End Class

    End Class

End Namespace
