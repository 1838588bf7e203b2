' Plain data classes whose code does nothing beyond construction: a name and URL breadcrumb, a
' vehicle record, a tree of group nodes, and categories held by LaximoGroup, each carrying a list
' of LaximoUnit. Constructors only copy their arguments and create empty lists, so new objects can
' take Add calls without a null check.
Namespace RALMETECLaximo
    Public Class Breadcrumb
        Public Property Name As String
        Public Property Url As String

        Public Sub New(ByVal name As String, ByVal url As String)
            Me.Name = name
            Me.Url = url
        End Sub
    End Class

    Public Class Vehicle
        Public Property VehicleId As Integer
        Public Property Brand As String
        Public Property Name As String
        Public Property Model As String
        Public Property Market As String
        Public Property DestinationRegion As String
        Public Property EngineCode As String
        Public Property ManufacturedYear As String
        Public Property InteriorColor As String
        Public Property Gearbox As String
        Public Property Color As String
        Public Property Catalog As String
        Public Property SSD As String
    End Class

    ''' <summary>
    ''' A node in a group tree. ChildNodes starts as an empty list, so a leaf has zero children
    ''' rather than Nothing, and callers can add children to it directly.
    ''' </summary>
    Public Class ConstGroupNode
        Public Property GroupId As Integer
        Public Property Name As String
        Public Property IsLink As Boolean
        Public Property ChildNodes As List(Of ConstGroupNode)

        Public Sub New(ByVal groupId As Integer, ByVal name As String, ByVal isLink As Boolean)
            Me.GroupId = groupId
            Me.Name = name
            Me.IsLink = isLink
            Me.ChildNodes = New List(Of ConstGroupNode)
        End Sub
    End Class

    Public Class LaximoGroup
        Public Property Categories As List(Of LaximoCategory)

        Public Sub New()
            Me.Categories = New List(Of LaximoCategory)
        End Sub

        ''' <summary>
        ''' True unless Categories has been set to Nothing. An empty list still counts as valid, so
        ''' Valid says nothing about whether any category was loaded.
        ''' </summary>
        Public ReadOnly Property Valid
            Get
                Return Not IsNothing(Me.Categories)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The four overloads fill different subsets of the properties. ParentID is set only by the
    ''' five-argument overload and stays 0 otherwise. SSD stays Nothing in the first overload, and
    ''' HasChildren stays False unless it is passed.
    ''' </summary>
    Public Class LaximoCategory
        Public Sub New(ByVal id As Integer, ByVal name As String, ByVal units As List(Of LaximoUnit))
            Me.ID = id
            Me.Name = name
            Me.Units = units
        End Sub

        Public Sub New(ByVal id As Integer, ByVal parentID As Integer, ByVal name As String, ByVal hasChildren As Boolean, ByVal ssd As String)
            Me.ID = id
            Me.ParentID = parentID
            Me.Name = name
            Me.SSD = ssd
            Me.HasChildren = hasChildren
        End Sub

        Public Sub New(ByVal id As Integer, ByVal name As String, ByVal ssd As String, ByVal units As List(Of LaximoUnit))
            Me.ID = id
            Me.Name = name
            Me.SSD = ssd
            Me.Units = units
        End Sub

        Public Sub New(ByVal id As Integer, ByVal name As String, ByVal ssd As String, ByVal hasChildren As Boolean)
            Me.ID = id
            Me.Name = name
            Me.SSD = ssd
            Me.HasChildren = hasChildren
        End Sub

        Public Property ID As Integer
        Public Property ParentID As Integer
        Public Property Name As String
        Public Property HasChildren As Boolean
        Public Property SSD As String
        ''' <summary>
        ''' The initializer runs before any constructor body. Overloads without a units argument
        ''' keep this empty list, while those with one replace it with the caller's list, which may
        ''' be Nothing.
        ''' </summary>
        Public Property Units As List(Of LaximoUnit) = New List(Of LaximoUnit)
    End Class

End Namespace
