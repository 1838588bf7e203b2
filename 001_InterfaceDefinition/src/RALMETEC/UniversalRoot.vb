' Serializable pair of an integer ID and a title, both settable after construction.
Namespace RALMETEC
<Serializable> Public Class UniversalRoot
    Public Property [ID] As Integer = -1
    Public Property Title As String = String.Empty


    Public Sub New(ByVal id As Integer, ByVal title As String)
        Me.ID = id
        Me.Title = title
    End Sub
End Class
End Namespace
