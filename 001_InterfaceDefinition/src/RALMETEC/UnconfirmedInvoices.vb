' Read-only pair of a days-over count and an invoice count; the constructors write the backing
' fields, and the parameterless one gives zeros.
Namespace RALMETEC
Public Class UnconfirmedInvoices
    Public ReadOnly Property DaysOver As Integer
    Public ReadOnly Property NumberInvoices As Integer

    Public Sub New()
        _DaysOver = 0
        _NumberInvoices = 0
    End Sub

    Public Sub New(daysOver As Integer, numberInvoices As Integer)
        _DaysOver = daysOver
        _NumberInvoices = numberInvoices
    End Sub
End Class
End Namespace
