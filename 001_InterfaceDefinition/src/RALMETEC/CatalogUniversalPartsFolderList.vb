' Serializable collection of folders keyed by folder ID. Add skips any folder whose ID is already
' present, so the first one added wins.
Namespace RALMETEC
<Serializable> Public Class CatalogUniversalPartsFolderList

#Region "ATRIBUTES"
    Private iList As New Collection
#End Region

#Region "METHODS"
    Public Sub Add(ByVal Item As CatalogUniversalPartsFolder)
        If (iList.Contains(Item.ID.ToString & "_KEY") = False) Then
            iList.Add(Item, Item.ID.ToString & "_KEY")
        End If
    End Sub
#End Region

#Region "PROPERTIES"
    Default Public ReadOnly Property Item(ByVal index As Integer) As CatalogUniversalPartsFolder
        Get
            ' Index is 1-based, following the Visual Basic Collection.
            Return iList(index)
        End Get
    End Property

    Public ReadOnly Property Count
        Get
            Return iList.Count
        End Get
    End Property

#End Region

End Class
End Namespace
