' A serializable tree node that holds an ID, a name and a flag saying whether children exist, all
' set at construction.
Namespace RALMETEC
  <Serializable()> Public Class TecDocTreeNode

    Public Property ID As Long = -1
    Public Property Name As String = String.Empty
    Public Property HasChildren As Boolean = False

    Public Sub New(id As Long, name As String, hasChildren As Boolean)
      MyBase.New()
      Me.ID = id
      Me.Name = name
      Me.HasChildren = hasChildren
    End Sub

  End Class
End Namespace
