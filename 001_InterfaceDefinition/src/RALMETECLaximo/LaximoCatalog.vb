' Plain data holder for one catalog entry: identity fields, a set of flags telling which search
' kinds the catalog supports, and a version string. Two constructors fill every property and
' differ only in whether an icon is passed. Icon starts as an empty string, so reading it never
' gives Nothing unless a caller passes or assigns Nothing.
Namespace RALMETECLaximo
    Public Class LaximoCatalog
        Public Property ID As Int32
        Public Property Code As String
        Public Property Name As String
        Public Property Icon As String = String.Empty

        Public Property FrameSearchEnabled As Boolean
        Public Property QuickGroupEnabled As Boolean
        Public Property VINSearchEnabled As Boolean
        Public Property ParameterSearchEnabled As Boolean
        Public Property Version As String

        ''' <summary>
        ''' Leaves Icon at its empty-string default.
        ''' </summary>
        Sub New(ByVal id As Int32, ByVal code As String, ByVal name As String, ByVal frameSearchEnabled As Boolean,
                ByVal quickGroupEnabled As Boolean, ByVal vinSearchEnabled As Boolean, ByVal parameterSearchEnabled As Boolean, ByVal version As String)
            Me.ID = id
            Me.Code = code
            Me.Name = name
            Me.FrameSearchEnabled = frameSearchEnabled
            Me.QuickGroupEnabled = quickGroupEnabled
            Me.VINSearchEnabled = vinSearchEnabled
            Me.ParameterSearchEnabled = parameterSearchEnabled
            Me.Version = version
        End Sub

        ''' <summary>
        ''' Same as the first constructor but also sets Icon, which becomes Nothing if Nothing is
        ''' passed.
        ''' </summary>
        Sub New(ByVal id As Int32, ByVal code As String, ByVal name As String, icon As String, ByVal frameSearchEnabled As Boolean,
                ByVal quickGroupEnabled As Boolean, ByVal vinSearchEnabled As Boolean, ByVal parameterSearchEnabled As Boolean, ByVal version As String)
            Me.ID = id
            Me.Code = code
            Me.Name = name
            Me.Icon = icon
            Me.FrameSearchEnabled = frameSearchEnabled
            Me.QuickGroupEnabled = quickGroupEnabled
            Me.VINSearchEnabled = vinSearchEnabled
            Me.ParameterSearchEnabled = parameterSearchEnabled
            Me.Version = version
        End Sub
    End Class
End Namespace
