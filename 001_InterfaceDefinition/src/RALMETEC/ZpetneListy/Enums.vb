Namespace RALMETEC.ZpetneListy.Enums
    Public Enum Rights
        None
    End Enum

    ''' <summary>
    ''' Values are the ids of table LIST_OF_SOLUTIONS; -1 is no solution.
    ''' </summary>
    Public Enum Solution
        _NA = -1
    End Enum

    Public Enum State
        _NA = -1
    End Enum

    Public Enum Assessment
        _NA = -1
    End Enum

    Public Enum FaultDecision
        _NA = -1
    End Enum
End Namespace
