Namespace Core.Settings
''' <summary>
''' Connections keyed by their GUID.
''' </summary>
Public Class IxlezaConnections
    Private iCollection As New Collection 'kolekce, pres kterou je tato trida implementovana


    ' Metoda Add
    ' Vetsi integritu si vynutime tim, ze prvek muzu pridat jen pomoci metody Add a ne primym pridavanim do kolekce
    ' A pridala i kontrolu, zda prvek uz v kolecke nahodou neni.

    Public Sub Add(ByVal SQLServer As IxlezaConnection)
        ' A connection whose GUID is already present is ignored and the first one kept.
        If Not iCollection.Contains(SQLServer.GUID) Then iCollection.Add(SQLServer, SQLServer.GUID)
    End Sub

    Public ReadOnly Property Pocet() As Integer
        Get
            Return iCollection.Count
        End Get
    End Property

    ''' <summary>
    ''' The default property returns a Boolean, so conns(guid) tests membership and does not fetch
    ''' the item.
    ''' </summary>
    Default Public ReadOnly Property Exists(ByVal GUID As String) As Boolean
        Get
            Return iCollection.Contains(GUID)
        End Get
    End Property

    Public Sub Remove(ByVal GUID As String)
        ' Removing an absent GUID does nothing.
        If iCollection.Contains(GUID) Then iCollection.Remove(GUID)
    End Sub

    Public ReadOnly Property IxlezaConnectionByIndex(ByVal INDEX As Integer) As IxlezaConnection
        Get
            ' Collection indexes are 1-based: index 1 is the first connection.
            Return iCollection.Item(INDEX)
        End Get
    End Property

    Public ReadOnly Property IxlezaConnectionByKey(ByVal GUID As String) As IxlezaConnection
        Get
            ' A GUID that is not present throws; check Exists first.
            Return iCollection.Item(GUID)
        End Get
    End Property

End Class
End Namespace
