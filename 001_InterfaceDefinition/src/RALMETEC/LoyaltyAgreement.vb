' Serializable loyalty agreement record: an ID, a date range, a value and a realised amount.
Namespace RALMETEC
<Serializable()> Public Class LoyaltyAgreement
    Public Property ID As String
    Public Property DateFrom As Date
    Public Property DateTo As Date
    Public Property Value As Double
    Public Property Realised As Double

    Public Sub New(ByVal id As String, ByVal dateFrom As Date, ByVal dateTo As Date, ByVal value As Double, ByVal realised As Double)
        ' These defaults are replaced straight away by the arguments below.
        Me.ID = String.Empty
        Me.Value = 0
        Me.Realised = 0

        Me.ID = id
        Me.DateFrom = dateFrom
        Me.DateTo = dateTo
        Me.Value = value
        Me.Realised = realised
    End Sub
End Class
End Namespace
