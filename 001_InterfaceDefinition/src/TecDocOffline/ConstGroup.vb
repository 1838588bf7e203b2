' DataContract types for ConstGroup records and a response that returns a list of them with a
' status. Each ConstGroup carries its own ID, a ParentID, Level, Path, picture and map fields and
' a HasArticles flag. ResponseConstGroups wraps such a list with a Response.
Imports System.Runtime.Serialization

Namespace TecDocOffline
<Serializable()> <DataContract> Public Class ConstGroup
    <DataMember> Public Property ID As Integer = -1
    <DataMember> Public Property ParentID As Integer = -1
    <DataMember> Public Property Name As String = String.Empty
    <DataMember> Public Property Level As Integer = 1
    <DataMember> Public Property Path As String = String.Empty
    <DataMember> Public Property MapPicture As String = String.Empty
    <DataMember> Public Property MapCoordinates As String = String.Empty
    <DataMember> Public Property Picture As String = String.Empty
    <DataMember> Public Property HasArticles As Boolean = False

    ''' <summary>
    ''' Every initializer above is overwritten here; when DataContractSerializer deserializes,
    ''' neither the constructor nor the initializers run, so absent members take type defaults such
    ''' as 0 and Nothing.
    ''' </summary>
    Public Sub New(ByVal id As Integer, ByVal parentID As Integer, ByVal name As String, ByVal level As Integer, ByVal path As String, ByVal mapPicture As String, ByVal mapCoordinates As String, ByVal picture As String, ByVal hasArticles As Boolean)
        Me.ID = id
        Me.ParentID = parentID
        Me.Name = name
        Me.Level = level
        Me.Path = path
        Me.MapPicture = mapPicture
        Me.MapCoordinates = mapCoordinates
        Me.Picture = picture
        Me.HasArticles = hasArticles
    End Sub

End Class

''' <summary>
''' Value starts as an empty list, but the constructor replaces it with v, so passing Nothing leaves
''' Value Nothing.
''' </summary>
<DataContract> Public Class ResponseConstGroups
    <DataMember> Public Value As List(Of ConstGroup) = New List(Of ConstGroup)
    <DataMember> Public Status As Response

    Sub New(v As List(Of ConstGroup), s As Response)
        Value = v
        Status = s
    End Sub
End Class
End Namespace
