' DataContract article record of GenArtNr, ArtNr, name, and brand ID and name, all set by its one
' constructor, which overwrites every initializer. DataContractSerializer runs neither when
' deserializing, so absent members take type defaults.
Imports System.Runtime.Serialization

Namespace TecDocOffline
<Serializable()> <DataContract> Public Class Article
    <DataMember> Public Property GenArtNr As Integer = -1
    <DataMember> Public Property ArtNr As String = String.Empty
    <DataMember> Public Property ArtName As String = String.Empty
    <DataMember> Public Property BrandID As Integer = -1
    <DataMember> Public Property BrandName As String = String.Empty

    Public Sub New(ByVal genArtNr As Integer, ByVal artNr As String, ByVal artName As String, ByVal brandID As Integer, ByVal brandName As String)
        Me.GenArtNr = genArtNr
        Me.ArtNr = artNr
        Me.ArtName = artName
        Me.BrandID = brandID
        Me.BrandName = brandName
    End Sub

End Class
End Namespace
