' Groups download items under a name. DownloadGroupsList is a SortedList keyed by string, so
' groups enumerate in key order, and adding a key that is already present throws.
Namespace RALMETECInformation
    <Serializable()> Public Class DownloadGroupsList
        Inherits Generic.SortedList(Of String, DownloadGroup)
    End Class

    <Serializable()> Public Class DownloadGroup
        Private _name As String = String.Empty
        Public Property Name() As String
            Get
                Return _name
            End Get
            Set(ByVal value As String)
                _name = value
            End Set
        End Property
        Private _items As New DownloadsList
        ''' <summary>
        ''' The setter can swap in another list or Nothing, and later readers then get that value.
        ''' </summary>
        Public Property Items() As DownloadsList
            Get
                Return _items
            End Get
            Set(ByVal value As DownloadsList)
                _items = value
            End Set
        End Property
        ''' <summary>
        ''' Replaces the list made by the field initializer with a fresh empty one.
        ''' </summary>
        Sub New(ByVal name As String)
            _name = name
            _items = New DownloadsList
        End Sub

    End Class

End Namespace
