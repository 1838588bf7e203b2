' Holds an automatic solution response whose enum properties start at _NA and whose IDDuvodVraceni
' defaults to -1.
Namespace RALMETEC.ZpetneListy
    Public Class AutoSolutionResponse
        Public Property Solution As Enums.Solution = Enums.Solution._NA
        Public Property Assessment As Enums.Assessment = Enums.Assessment._NA
        Public Property Fault As Enums.FaultDecision = Enums.FaultDecision._NA
        Public Property VratitDodavateli As Boolean = False
        Public Property IDDuvodVraceni As Integer = -1
    End Class
End Namespace
