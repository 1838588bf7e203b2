Namespace RALMETEC
    ''' <summary>
    ''' One entry of SpzHistoryList and EnhancedInfo_SPZ_HistoryList, which key it by ID.
    ''' </summary>
    <Serializable()>
    Public Class EnhancedInfo_SPZ_HistoryListItem
        Public Property ID As Integer = -1
    End Class
End Namespace
