' Status and error text carried by the response wrappers; the constructor overwrites both
' defaults, _NA and empty text.
Imports System.Runtime.Serialization

Namespace TecDocOffline
<DataContract> Public Class Response
    <DataMember> Public Status As ClassesEL.ReponseStatus = ClassesEL.ReponseStatus._NA
    <DataMember> Public ErrText As String = ""

    Sub New(Status As ClassesEL.ReponseStatus, ErrText As String)
        Me.Status = Status
        Me.ErrText = ErrText
    End Sub
End Class
End Namespace
