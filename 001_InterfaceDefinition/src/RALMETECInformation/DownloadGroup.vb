' Describes downloadable files. DownloadsItem carries an ID, name, description, creation time,
' file name and URL, and DownloadsList collects such items. Once constructed, an item cannot be
' changed. Valid tells an item built from data apart from an empty one.
Namespace RALMETECInformation
    <Serializable()> Public Class DownloadsList
        Inherits Generic.List(Of DownloadsItem)
    End Class

    <Serializable()> Public Class DownloadsItem
        Private iID As String = ""
        Private iName As String = ""
        Private iDesc As String = ""
        ''' <summary>
        ''' Nothing here means DateTime.MinValue, which an item from the parameterless constructor
        ''' keeps.
        ''' </summary>
        Private iCreated As DateTime = Nothing
        Private iFileName As String = ""
        Private iFileURL As String = ""
        Private iValid As Boolean = False
        ''' <summary>
        ''' Marks the item valid whatever the arguments hold, even Nothing or empty strings.
        ''' </summary>
        Sub New(ByVal ID As String, ByVal Name As String, ByVal Desc As String, ByVal Created As DateTime, ByVal FileName As String, ByVal FileURL As String)
            iID = ID
            iName = Name
            iDesc = Desc
            iCreated = Created
            iFileName = FileName
            iFileURL = FileURL
            iValid = True
        End Sub
        ''' <summary>
        ''' Leaves every string empty and Created at DateTime.MinValue, so a caller can only tell
        ''' this placeholder apart by checking Valid.
        ''' </summary>
        Sub New()
            iValid = False
        End Sub
        ReadOnly Property ID() As String
            Get
                Return iID
            End Get
        End Property
        ReadOnly Property Name() As String
            Get
                Return iName
            End Get
        End Property
        ReadOnly Property Desc() As String
            Get
                Return iDesc
            End Get
        End Property
        ReadOnly Property Created() As DateTime
            Get
                Return iCreated
            End Get
        End Property
        ReadOnly Property FileURL() As String
            Get
                Return iFileURL
            End Get
        End Property
        ReadOnly Property FileName() As String
            Get
                Return iFileName
            End Get
        End Property
        ReadOnly Property Valid() As Boolean
            Get
                Return iValid
            End Get
        End Property

        Enum DownloadsItemType
            _Provider = 1
            _System = 9
        End Enum
    End Class
End Namespace
