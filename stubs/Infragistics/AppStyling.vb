' Stand-in for the Infragistics Win controls: InboxControlStyler (Infragistics.Win.AppStyling.Runtime); styling is not done, the settings are only accepted.
Namespace Infragistics.Win.AppStyling.Runtime

    Public Enum ApplyAppStyling
        [Default]
        Never
    End Enum

    Public Class InboxControlStyleSettings
        Public ReadOnly Property UseAppStyling As Global.Infragistics.Win.DefaultableBoolean

        Public Sub New(useAppStyling As Global.Infragistics.Win.DefaultableBoolean)
            Me.UseAppStyling = useAppStyling
        End Sub
    End Class

    Public Class InboxControlStyler
        Inherits Component
        Implements ISupportInitialize

        Public Property ApplyAppStyling As ApplyAppStyling

        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub

        ''' <summary>
        ''' Empty body: the settings are dropped, unlike the real styler, which restyles the
        ''' control.
        ''' </summary>
        Public Sub SetStyleSettings(control As Control, settings As InboxControlStyleSettings)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
