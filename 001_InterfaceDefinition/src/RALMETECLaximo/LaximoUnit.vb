Namespace RALMETECLaximo
	''' <summary>
	''' Holds one unit's data, with its parts in Details and its picture regions in ImageMap, and
	''' normalises ImageUrl to https in both constructors.
	''' </summary>
	Public Class LaximoUnit
        Public Property ID As Int32
        Public Property Code As String
        Public Property Name As String
        Public Property Note As String
        Public Property ImageUrl As String
        Public Property SSD As String
        ''' <summary>
        ''' Details and ImageMap start as empty lists, so the five-argument constructor leaves them
        ''' empty for callers to fill rather than Nothing.
        ''' </summary>
        Public Property Details As New List(Of LaximoDetail)
        Public Property ImageMap As New List(Of LaximoImageMap)

        ''' <summary>
        ''' imageUrl must not be Nothing, because StartsWith is called on it unguarded.
        ''' </summary>
        Sub New(ByVal id As Int32, ByVal code As String, ByVal name As String, ByVal imageUrl As String, ByVal ssd As String)
            Me.ID = id
            Me.Code = code
            Me.Name = name
            Me.Note = Note
            If (imageUrl.StartsWith("https", StringComparison.OrdinalIgnoreCase)) Then
                Me.ImageUrl = imageUrl
            ElseIf (imageUrl.StartsWith("http", StringComparison.OrdinalIgnoreCase)) Then
                Me.ImageUrl = "https" & imageUrl.Substring(4)
            Else
                ' Values that start with neither scheme, such as relative paths, are stored
                ' unchanged.
                Me.ImageUrl = imageUrl
            End If
            Me.SSD = ssd
        End Sub

        Sub New(ByVal id As Int32, ByVal code As String, ByVal name As String, ByVal note As String,
                ByVal imageUrl As String, ByVal ssd As String,
                ByVal details As List(Of LaximoDetail), ByVal imageMap As List(Of LaximoImageMap))

            Me.ID = id
            Me.Code = code
            Me.Name = name
            Me.Note = note
            ' Applies the same https normalisation as the five-argument constructor.
            If (imageUrl.StartsWith("https", StringComparison.OrdinalIgnoreCase)) Then
                Me.ImageUrl = imageUrl
            ElseIf (imageUrl.StartsWith("http", StringComparison.OrdinalIgnoreCase)) Then
                Me.ImageUrl = "https" & imageUrl.Substring(4)
            Else
                Me.ImageUrl = imageUrl
            End If
            Me.SSD = ssd
            ' The given lists replace the empty defaults, so a Nothing argument leaves Details or
            ' ImageMap as Nothing.
            Me.Details = details
            Me.ImageMap = imageMap

        End Sub

	End Class

    ''' <summary>
    ''' Holds one part of a unit. Its CodeOnImage matches the CodeOnImage of the LaximoImageMap
    ''' regions that show it.
    ''' </summary>
    Public Class LaximoDetail
        Public Property ID As Int32
        Public Property Name As String
        Public Property Note As String
        Public Property OE As String
        Public Property CodeOnImage As String
        Public Property SSD As String

        Sub New(ByVal id As Int32, ByVal name As String, ByVal note As String, ByVal oe As String, ByVal codeOnImage As String, ByVal ssd As String)
            Me.ID = id
            Me.Name = name
            Me.Note = note
            Me.OE = oe
            Me.CodeOnImage = codeOnImage
            Me.SSD = ssd
        End Sub

    End Class

    ''' <summary>
    ''' A picture region for a part's CodeOnImage, bounded by FromX..ToX and FromY..ToY.
    ''' </summary>
    Public Class LaximoImageMap
        Public Property CodeOnImage As String
        ''' <summary>
        ''' The bounds are stored as given, and nothing checks that FromX is at most ToX or that
        ''' FromY is at most ToY.
        ''' </summary>
        Public Property FromX As Int32
        Public Property ToX As Int32
        Public Property FromY As Int32
        Public Property ToY As Int32

        ''' <summary>
        ''' Argument order is fromX, toX, fromY, toY, not x/y pairs.
        ''' </summary>
        Sub New(ByVal codeOnImage As String, ByVal fromX As Int32, ByVal toX As Int32, ByVal fromY As Int32, toY As Int32)
            Me.CodeOnImage = codeOnImage
            Me.FromX = fromX
            Me.ToX = toX
            Me.FromY = fromY
            Me.ToY = toY
        End Sub

    End Class
End Namespace
