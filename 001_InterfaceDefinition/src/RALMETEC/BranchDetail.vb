' Plain holder of a branch's phone and address parts, all set together by its single four-argument
' constructor.
Namespace RALMETEC
Public Class BranchDetail
    Public Phone As String
    Public Street As String
    Public City As String
    Public ZIP As String
    Public Sub New(phone As String, street As String, city As String, zip As String)
        Me.Phone = phone
        Me.Street = street
        Me.City = city
        Me.ZIP = zip
    End Sub
End Class
End Namespace
