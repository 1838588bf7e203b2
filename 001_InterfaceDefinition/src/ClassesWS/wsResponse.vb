Namespace ClassesWS

    ''' <summary>
    ''' Status object of every ws envelope (Value plus Status), shaped like ClassesEL.Response.
    ''' </summary>
    <Runtime.Serialization.DataContract()> Public Class wsResponse
        ''' <summary>
        ''' Both fields are DataMembers, so they are what the envelope carries. The constructor
        ''' copies its two arguments into them unchanged, including a Nothing ErrText.
        ''' </summary>
        <Runtime.Serialization.DataMember()> Public Status As ClassesEL.ReponseStatus = ClassesEL.ReponseStatus._NA
        <Runtime.Serialization.DataMember()> Public ErrText As String = String.Empty

        Public Sub New(ByVal Status As ClassesEL.ReponseStatus, ByVal ErrText As String)
            Me.Status = Status
            Me.ErrText = ErrText
        End Sub
    End Class

    ''' <summary>
    ''' Each of these three enums declares only _NA, -1, as its not-set value.
    ''' </summary>
    Public Enum wsOrderRequestNotAvailableItemsDecision
        _NA = -1
    End Enum

    Public Enum wsOrderItemVerification
        _NA = -1
    End Enum

    Public Enum wsOrderItemAvailability
        _NA = -1
    End Enum

End Namespace
