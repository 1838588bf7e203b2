' Carries database connection settings; the constructor sets all four strings to empty so none
' starts as Nothing.
Namespace RALMETEC
Public Class ConnectionParams
    Public Property Server As String
    Public Property Database As String
    Public Property Login As String
    Public Property Pwd As String

    Public Sub New()
        Me.Server = String.Empty
        Me.Database = String.Empty
        Me.Login = String.Empty
        Me.Pwd = String.Empty
    End Sub
End Class
End Namespace
