' Holds four amounts split by age band plus a currency string, all supplied through the
' constructor and still settable afterwards.
Namespace RALMETECPartners

    Public Class PartnerDebtItem
        Public Property LessThan30Days As Double = 0
        Public Property LessThan90Days As Double = 0
        Public Property LessThan365Days As Double = 0
        Public Property MoreThan365Days As Double = 0
        Public Property Currency As String = String.Empty

        ''' <summary>
        ''' Each argument overwrites its property default, and no parameterless constructor is
        ''' declared.
        ''' </summary>
        Public Sub New(lessThan30Days As Double, lessThan90Days As Double, lessThan365Days As Double, moreThan365Days As Double, currency As String)
            Me.LessThan30Days = lessThan30Days
            Me.LessThan90Days = lessThan90Days
            Me.LessThan365Days = lessThan365Days
            Me.MoreThan365Days = moreThan365Days
            Me.Currency = currency
        End Sub
    End Class

End Namespace
