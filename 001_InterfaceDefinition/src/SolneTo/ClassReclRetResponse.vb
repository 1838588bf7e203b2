Namespace SolneTo

    Public Class ReclRetResponseItemStatus

        Property StatText As String = ""
        Property ItemGuid As String
        Property ProductID As Integer
        Property K2Kod As Integer ' PLU K2
        Property StornoValue As Double
        Property ReturnPrice As Double
        Property SentDate As Date

        ''' <summary>
        ''' ItemErrText replaces the "" default of StatText, so passing Nothing leaves StatText
        ''' Nothing.
        ''' </summary>
        Sub New(ByVal ItemErrText As String, ByVal ItemGuid As String, ByVal ProductID As Integer, ByVal K2Kod As Integer, ByVal StornoValue As Double,
                ByVal ReturnPrice As Double, ByVal SentDate As Date)
            Me.StatText = ItemErrText
            Me.ItemGuid = ItemGuid
            Me.ProductID = ProductID
            Me.K2Kod = K2Kod
            Me.StornoValue = StornoValue
            Me.ReturnPrice = ReturnPrice
            Me.SentDate = SentDate
        End Sub
    End Class

    ''' <summary>
    ''' itemStatuses has no initializer and stays Nothing until it is assigned, while DocumentUrls
    ''' starts as an empty list, so check itemStatuses before iterating.
    ''' </summary>
    Public Class ReclRetResponse

        ''' <summary>
        ''' Error indicator
        ''' </summary>
        Public Err As Boolean = False

        ''' <summary>
        ''' Error text
        ''' </summary>
        Public ErrText As String = ""

        ''' <summary>
        ''' PDA uname
        ''' </summary>
        Public Guid As String

        ''' <summary>
        ''' policy for all items stat
        ''' </summary>
        Public itemStatuses As List(Of ReclRetResponseItemStatus)

        Property DocumentUrls As New List(Of String)

    End Class

#Region "Create and return message"

    Public Class ReclamationCreateResponse
        Public ProdReclamation As ProductReclamation
        Public Status As ReclRetCreateStatus
    End Class

    Public Class ReturnCreateResponse
        Public ProdReturn As ProductReturn
        Public Status As ReclRetCreateStatus
    End Class

#End Region

    Public Class AddReclamationResponse

        ''' <summary>
        ''' 0 - no error
        ''' </summary>
        Public Err As Boolean = False
        ''' <summary>
        ''' Error text
        ''' </summary>
        Public ErrText As String = ""
        ''' <summary>
        ''' PDA uname
        ''' </summary>
        Public Guid As String

        Public CReclamation As String ' reclamation code

    End Class

    Public Class AddReturnResponse

        ''' <summary>
        ''' 0 - no error
        ''' </summary>
        Public Err As Boolean = False
        ''' <summary>
        ''' Error text
        ''' </summary>
        Public ErrText As String = ""
        ''' <summary>
        ''' PDA uname
        ''' </summary>
        Public Guid As String

        Public CReturn As String ' return code

    End Class

    Public Class ProductReturn

#Region "Header part"

        ''' <summary>
        ''' Each new return gets a fresh GUID, so a copy keeps the same identity only if this value
        ''' is copied explicitly.
        ''' </summary>
        Property ReturnGUID As Guid = Guid.NewGuid()
        Property IDReturn As Integer ' to be set during service execution
        Property IDPartner As Integer
        Property Datum As Date ' to be set from mobile
        Property DatumReal As Date
        Property NumOfPackages As Integer ' to be set from mobile

#End Region

#Region "Items part"

        Property Items As New List(Of ProductReturnItem)

#End Region
        ''' <summary>
        ''' DatumReal takes the creating machine's local clock, independent of the caller-supplied
        ''' Datum.
        ''' </summary>
        Public Sub New(ByVal IDPartner As Integer, ByVal Datum As Date, ByVal NumOfPackages As Integer)
            Me.IDPartner = IDPartner
            Me.Datum = Datum
            Me.NumOfPackages = NumOfPackages
            DatumReal = DateTime.Now
        End Sub
    End Class

    Public Class ProductReturnItem

        Property ReturnItemGUID As Guid = Guid.NewGuid()
        Property IDProduct As Integer
        Property IDProductK2 As Integer
        Property Amount As Integer
        Property AmountUnit As String ' to be set from mobile !!!
        Property Notice As String
        ''' <summary>
        ''' Nullable here, but SentDate in ReclRetResponseItemStatus is not, so an unset date needs
        ''' a substitute value there.
        ''' </summary>
        Property DateSent As Date?
        Property VariabSymbol As String ' Variabilní symbol
        Property IDSupply As String ''' id of supplier from chain ' to be set during service execution
        ''' <summary>
        ''' These are String here but Double in ReclRetResponseItemStatus, so the values must be
        ''' converted between the two.
        ''' </summary>
        Property StornoValue As String
        Property ReturnPrice As String

    End Class


    Public Class ProductReclamation

#Region "Header part"

        Property ReclamationGUID As Guid = Guid.NewGuid()
        Property IDReclamation As Integer ' to be set during service execution
        Property IDPartner As Integer
        Property Datum As Date ' to be set from mobile
        Property DatumReal As Date
        Property NumOfPackages As Integer ' to be set from mobile

#End Region

#Region "Items part"

        Property Items As New List(Of ProductReclamationItem)

#End Region
        ''' <summary>
        ''' As in ProductReturn, DatumReal takes the local clock at construction.
        ''' </summary>
        Public Sub New(ByVal IDPartner As Integer, ByVal Datum As Date, ByVal NumOfPackages As Integer)
            Me.IDPartner = IDPartner
            Me.Datum = Datum
            DatumReal = DateTime.Now
            Me.NumOfPackages = NumOfPackages
        End Sub
    End Class

End Namespace
