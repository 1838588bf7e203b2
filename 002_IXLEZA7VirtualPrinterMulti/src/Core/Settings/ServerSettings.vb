Namespace Core.Settings
''' <summary>
''' Print server settings. The only constructor fills every field except IxlezaConnections, which
''' starts empty.
''' </summary>
Public Class ServerSettings

    ''' <summary>
    ''' Every argument is positional and seven of the eleven are Boolean, so passing two flags in
    ''' the wrong order still compiles and silently swaps their values. Field initializers run
    ''' before this body, so each default such as TimerInterval's 5 is replaced by the argument.
    ''' </summary>
    Sub New(ByVal _StartMinimized As Boolean, ByVal _AutoCreateMappings As Boolean, ByVal _PrintCopySeparately As Boolean, ByVal _ServerDescription As String, ByVal _TimerInterval As Integer, ByVal _DataFolderPath As String, _
                   ByVal _SaveLogToFile As Boolean, ByVal _AlternativniIdentifikator As String, ByVal _SaveLastPrinter As Boolean, ByVal _LastPrinter As String, ByVal _SettingsLoaded As Boolean)
        iStartMinimized = _StartMinimized
        iAutoCreateMappings = _AutoCreateMappings
        iPrintCopySeparately = _PrintCopySeparately
        iServerDescription = _ServerDescription
        iTimerInterval = _TimerInterval
        iDataFolderPath = _DataFolderPath
        iSaveLogToFile = _SaveLogToFile
        iAlternativniIdentifikator = _AlternativniIdentifikator
        iSaveLastPrinter = _SaveLastPrinter
        iLastPrinter = _LastPrinter
        iSettingsLoaded = _SettingsLoaded
    End Sub


    ''' <summary>
    ''' No instance ever shows this default, because the constructor always assigns the field before
    ''' any caller can read it.
    ''' </summary>
    Private iStartMinimized As Boolean = False
    Public Property StartMinimized() As Boolean
        Get
            Return iStartMinimized
        End Get
        Set(ByVal Value As Boolean)
            iStartMinimized = Value
        End Set
    End Property

    Private iDataFolderPath As String = ""
    Public Property DataFolderPath() As String
        Get
            ' Blank or whitespace-only paths and folders that do not exist fall back to the
            ' application folder. The check runs on every read and the setter stores the value
            ' unchanged, so Get may return something other than what was set.
            If Trim(iDataFolderPath).Length = 0 Then Return My.Application.Info.DirectoryPath
            ' Directory.Exists returns False, and does not throw, for a path that names a file or
            ' that the process cannot access. For example, after setting "D:\Data" while that
            ' folder is missing, reads return the application folder. Once the folder is created,
            ' reads return "D:\Data" with no new assignment.
            If Not IO.Directory.Exists(iDataFolderPath) Then Return My.Application.Info.DirectoryPath
            Return iDataFolderPath
        End Get
        Set(ByVal Value As String)
            ' Nothing is stored as given. Trim in the getter turns Nothing into an empty string,
            ' so it also reads back as the application folder.
            iDataFolderPath = Value
        End Set
    End Property

    ''' <summary>
    ''' True by default, unlike the other flags; the constructor overwrites it.
    ''' </summary>
    Private iAutoCreateMappings As Boolean = True
    Public Property AutoCreateMappings() As Boolean
        Get
            Return iAutoCreateMappings
        End Get
        Set(ByVal Value As Boolean)
            iAutoCreateMappings = Value
        End Set
    End Property

    Private iPrintCopySeparately As Boolean = False
    Public Property PrintCopySeparately() As Boolean
        Get
            Return iPrintCopySeparately
        End Get
        Set(ByVal Value As Boolean)
            iPrintCopySeparately = Value
        End Set
    End Property

    ''' <summary>
    ''' The description is kept exactly as passed, with no trimming and no check for an empty value.
    ''' </summary>
    Private iServerDescription As String = ""
    Public Property ServerDescription() As String
        Get
            Return iServerDescription
        End Get
        Set(ByVal Value As String)
            iServerDescription = Value
        End Set
    End Property

    ''' <summary>
    ''' Any integer is accepted here, including zero and negative values. Whatever reads this
    ''' property must apply its own range.
    ''' </summary>
    Private iTimerInterval As Integer = 5
    Public Property TimerInterval() As Integer
        Get
            Return iTimerInterval
        End Get
        Set(ByVal Value As Integer)
            iTimerInterval = Value
        End Set
    End Property

    ''' <summary>
    ''' Each instance starts with its own new, empty connection set, which the constructor leaves
    ''' alone. The setter can replace it with Nothing, and the getter then returns Nothing instead
    ''' of an empty set.
    ''' </summary>
    Private iIxlezaConnections As New IxlezaConnections
    Public Property IxlezaConnections() As IxlezaConnections
        Get
            Return iIxlezaConnections
        End Get
        Set(ByVal Value As IxlezaConnections)
            iIxlezaConnections = Value
        End Set
    End Property

    Private iSettingsLoaded As Boolean = False
    ''' <summary>
    ''' Set only through the constructor, so it cannot change afterwards.
    ''' </summary>
    Public ReadOnly Property SettingsLoaded() As Boolean
        Get
            Return iSettingsLoaded
        End Get
    End Property

    Private iAlternativniIdentifikator As String = ""
    Public Property AlternativniIdentifikator() As String
        Get
            Return iAlternativniIdentifikator
        End Get
        Set(ByVal Value As String)
            iAlternativniIdentifikator = Value
        End Set
    End Property

    ''' <summary>
    ''' This is a plain flag. Nothing in this class acts on it or writes any log.
    ''' </summary>
    Private iSaveLogToFile As Boolean = False
    Public Property SaveLogToFile() As Boolean
        Get
            Return iSaveLogToFile
        End Get
        Set(ByVal Value As Boolean)
            iSaveLogToFile = Value
        End Set
    End Property

    Private iSaveLastPrinter As Boolean = False
    Public Property SaveLastPrinter() As Boolean
        Get
            Return iSaveLastPrinter
        End Get
        Set(ByVal Value As Boolean)
            iSaveLastPrinter = Value
        End Set
    End Property

    ''' <summary>
    ''' LastPrinter is stored whatever SaveLastPrinter holds, because nothing in this class links
    ''' the two values.
    ''' </summary>
    Private iLastPrinter As String = ""
    Public Property LastPrinter() As String
        Get
            Return iLastPrinter
        End Get
        Set(ByVal Value As String)
            iLastPrinter = Value
        End Set
    End Property

End Class
End Namespace
