' Holds a list of alias strings, optionally seeded with one name.
Namespace RALMETECLaximo
    Public Class LaximoAlias
        Public Property Aliases As New List(Of String)
        Public Sub New()
        End Sub

        Public Sub New(manuName As String)
            Aliases.Add(manuName)
        End Sub
    End Class

End Namespace
