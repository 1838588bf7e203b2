' Holds an ID, a name and an image string for a user group shortcut, all set by the constructor
' and still writable afterwards.
Namespace RALMETEC

    Public Class TecDocUserGroupShortcut
        Public Property ID As String
        Public Property Name As String
        Public Property Image As String

        Public Sub New(id As String, name As String, image As String)
            Me.ID = id
            Me.Name = name
            Me.Image = image
        End Sub
    End Class

End Namespace
