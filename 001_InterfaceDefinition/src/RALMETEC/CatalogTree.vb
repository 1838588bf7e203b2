' Holds a catalog as a list of top-level nodes, each carrying its own child list, a dash-separated
' path, and child counts that are stored separately from the child lists themselves. A node's
' depth is computed from its path rather than from where it sits in the tree.
Namespace RALMETEC

    Public Class CatalogTree
        Property Nodes As List(Of CatalogNode)

        Public Sub New()
            Nodes = New List(Of CatalogNode)
        End Sub

        ''' <summary>
        ''' Nodes ends up as the passed list itself, not a copy, so changes made through either
        ''' reference are shared, and passing Nothing leaves Nodes as Nothing.
        ''' </summary>
        Public Sub New(nodes As List(Of CatalogNode))
            Me.Nodes = New List(Of CatalogNode)

            Me.Nodes = nodes
        End Sub
    End Class


    Public Class CatalogNode
        Property ID As String
        Property Name As String
        Property Expanded As Boolean
        Property Selected As Boolean
        Property Path As String
        Property ChildNodes As List(Of CatalogNode)
        Property ChildNodesCount As Integer
        Property ChildItemsCount As Integer
        Property IsLink As Boolean

        ''' <summary>
        ''' Counts the dashes in Path, so "3-7-12" gives 2 and a path with no dash gives 0; a
        ''' Nothing Path throws.
        ''' </summary>
        ReadOnly Property Level As Integer
            Get
                Return Path.Split("-").Length - 1
            End Get
        End Property

        Public Sub New()
            ChildNodes = New List(Of CatalogNode)
        End Sub

        ''' <summary>
        ''' The counts are taken as given and are not derived from ChildNodes, which starts empty.
        ''' IsLink keeps its default of False.
        ''' </summary>
        Public Sub New(id As String, name As String, path As String, childNodesCount As Integer, childItemsCount As Integer)
            ChildNodes = New List(Of CatalogNode)

            Me.ID = id
            Me.Name = name
            Me.Expanded = False
            Me.Selected = False
            Me.Path = path
            Me.ChildNodesCount = childNodesCount
            Me.ChildItemsCount = childItemsCount
        End Sub
    End Class

End Namespace
