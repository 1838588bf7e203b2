Namespace ClassesEL
    ''' <summary>Status of an elResponse</summary>
    Public Enum elReponseStatus
        _NA = -1
    End Enum
End Namespace

Namespace ClassesM
    ''' <summary>Status of an mResponse</summary>
    Public Enum mReponseStatus
        _NA = -1
    End Enum
End Namespace
