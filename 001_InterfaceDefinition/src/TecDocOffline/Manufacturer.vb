' DataContract manufacturer record of ID and name, plus a response that wraps a list of them with
' a Response status.
Imports System.Runtime.Serialization

Namespace TecDocOffline
<Serializable()> <DataContract> Public Class Manufacturer
    <DataMember> Public Property ID As Integer = -1
    <DataMember> Public Property Name As String = String.Empty

    Sub New(ByVal id As Integer, ByVal name As String)
        Me.ID = id
        Me.Name = name
    End Sub
End Class

''' <summary>
''' The constructor replaces the initial empty list with v, so Value is the very list passed in.
''' </summary>
<DataContract> Public Class ResponseManufacturers
    <DataMember> Public Value As List(Of Manufacturer) = New List(Of Manufacturer)
    <DataMember> Public Status As Response

    Sub New(v As List(Of Manufacturer), s As Response)
        Value = v
        Status = s
    End Sub
End Class
End Namespace
