' Serializable ID pair; the parameterless constructor sets both to -1, replacing the AccountID
' initializer of 1.
Namespace RALMETEC
<Serializable()> Public Class UserLogin2
    Public Property ID As Integer = -1
    Public Property AccountID As Integer = 1

    Sub New()
        Me.ID = -1
        Me.AccountID = -1
    End Sub

    Sub New(ByVal id As Integer, ByVal accountID As Integer)
        Me.ID = id
        Me.AccountID = accountID
    End Sub
End Class
End Namespace
