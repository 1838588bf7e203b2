Namespace SolneTo
    ''' <summary>Outcome of creating a reclamation or a return</summary>
    Public Enum ReclRetCreateStatus
        _NA = -1
    End Enum
End Namespace
