' Describes a wizard as a list of conditions, each with an id, a name, the currently selected text
' and a list of key/value options. These objects are only built and stored; nothing here checks
' that SelectedText matches one of the options.
Namespace RALMETECLaximo
	Public Class LaximoWizard
        Public Property Conditions As List(Of LaximoWizardCondition)

        ''' <summary>
        ''' Leaves Conditions as Nothing, so callers must assign a list before iterating it.
        ''' </summary>
        Sub New()

        End Sub

        Sub New(ByVal conditons As List(Of LaximoWizardCondition))
            Me.Conditions = conditons
        End Sub
    End Class

    Public Class LaximoWizardCondition
        Public Property ID As Int32
        Public Property Name As String
        Public Property SelectedText As String
        Public Property Options As List(Of LaximoWizardConditionOption)

        Sub New(ByVal id As Int32, ByVal name As String, selectedText As String, ByVal options As List(Of LaximoWizardConditionOption))
            Me.ID = id
            Me.Name = name
            Me.SelectedText = selectedText
            Me.Options = options
        End Sub

    End Class

    Public Class LaximoWizardConditionOption

        Public Property Key As String
        Public Property Value As String

        Sub New(ByVal key As String, ByVal value As String)
            Me.Key = key
            Me.Value = value
        End Sub

    End Class

End Namespace
