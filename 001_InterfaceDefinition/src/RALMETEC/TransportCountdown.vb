' Serializable countdown snapshot: the current transport's name and remaining time, plus the next
' transport's name and time.
Namespace RALMETEC
<Serializable> Public Class TransportCountdown
    Public Property CurrentTransport As String
    Public Property CurrentTransportRemaining As TimeSpan
    Public Property NextTransport As String
    Public Property NextTransportTime As DateTime

    Public Sub New(ByVal currentTransport As String, currentTransportRemaining As TimeSpan, nextTransport As String, nextTransportTime As DateTime)
        ' The empty-string defaults are replaced straight away, so a Nothing argument leaves the
        ' property Nothing.
        Me.CurrentTransport = String.Empty
        Me.NextTransport = String.Empty

        Me.CurrentTransport = currentTransport
        Me.CurrentTransportRemaining = currentTransportRemaining
        Me.NextTransport = nextTransport
        Me.NextTransportTime = nextTransportTime
    End Sub
End Class
End Namespace
