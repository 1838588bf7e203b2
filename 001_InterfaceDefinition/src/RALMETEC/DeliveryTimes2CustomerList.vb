' Serializable list of customer delivery times with one lookup: for a delivery ID and a moment, it
' returns the matching entry that starts soonest after that moment, or else the earliest-starting
' matching entry.
Namespace RALMETEC
<Serializable>
Public Class DeliveryTimes2CustomerList
    Inherits List(Of DeliveryTime2Customer)

    ''' <summary>Returns my delivery</summary>    
    Public Function MyDelivery(ByVal idDelivery As Integer, ByVal cas As DateTime) As DeliveryTime2Customer
        Dim first As DeliveryTime2Customer = Nothing
        Dim closest As DeliveryTime2Customer = Nothing

        For Each sDelivery As DeliveryTime2Customer In Me
            If sDelivery.IDDoprava <> idDelivery Then Continue For

            Dim sTime As DateTime = sDelivery.GetFirstValidStartStop(cas).StartTime

            If first Is Nothing Then
                first = sDelivery
            ElseIf sTime.AddHours(sDelivery.TimeOnHour).AddMinutes(sDelivery.TimeOnMinute) < first.GetFirstValidStartStop(cas).StartTime Then
                first = sDelivery
            End If

            If closest Is Nothing Then
                If cas < sTime Then
                    closest = sDelivery
                End If
            Else
                ' Example with zero offsets and start times 08:00, 12:00 and 14:00: cas 10:00
                ' picks 12:00, while cas 15:00 finds none and falls back to 08:00.
                If cas < sTime AndAlso sTime < closest.GetFirstValidStartStop(cas).StartTime Then
                    closest = sDelivery
                End If
            End If
        Next

        ' With no entry for idDelivery, both stay Nothing and Nothing is returned.
        If closest Is Nothing Then closest = first

        Return closest
    End Function

End Class
End Namespace
