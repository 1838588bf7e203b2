' Serializable, mostly read-only description of one folder of universal parts. The constructor
' takes every value at once, and afterwards only Name can change. The counts are stored as given,
' and HasSubFolders is worked out from the subfolder count rather than stored.
Namespace RALMETEC
<Serializable> Public Class CatalogUniversalPartsFolder

    ''' <summary>
    ''' These defaults are always replaced, since the single constructor sets every field.
    ''' </summary>
    Private iID As Integer = -1
    Private iName As String = ""
    Private iSubFoldersCount As Integer = 0
    Private iPartsCount As Integer = 0
    Private iDescription As String = ""
    Private iOnStockOnly As Boolean = False

    Public Sub New(ByVal ID As Integer, ByVal Name As String, ByVal PartsCount As Integer, ByVal SubfoldersCount As Integer, ByVal Description As String, ByVal onStockOnly As Boolean)
        iID = ID
        iName = Name
        iPartsCount = PartsCount
        iSubFoldersCount = SubfoldersCount
        iDescription = Description
        iOnStockOnly = onStockOnly
    End Sub

#Region "PROPERTIES"
    Public ReadOnly Property ID() As Integer
        Get
            Return iID
        End Get
    End Property

    ''' <summary>
    ''' The only writable property; ID, counts, description and the stock flag are fixed once the
    ''' object is constructed.
    ''' </summary>
    Public Property Name() As String
        Get
            Return iName
        End Get
        Set(ByVal value As String)
            iName = value
        End Set
    End Property

    Public ReadOnly Property PartsCount() As Integer
        Get
            Return iPartsCount
        End Get
    End Property

    Public ReadOnly Property SubfoldersCount() As Integer
        Get
            Return iSubFoldersCount
        End Get
    End Property

    Public ReadOnly Property Description() As String
        Get
            Return iDescription
        End Get
    End Property

    Public ReadOnly Property HasSubFolders() As Boolean
        Get
            ' Only a positive count means subfolders, so 3 gives True while 0 or a negative value
            ' gives False.
            If (iSubFoldersCount > 0) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Public ReadOnly Property OnStockOnly() As Boolean
        Get
            Return iOnStockOnly
        End Get
    End Property
#End Region
End Class
End Namespace
