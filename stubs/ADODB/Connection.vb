' Stand-in for ADODB.Connection (the ADO COM library): opens the SQL Server of its OLE DB connection string through System.Data.SqlClient.
Imports System.Data.Common
Imports System.Data.SqlClient

Namespace ADODB

    Public Class Connection

        Private iConnection As SqlConnection

        ''' <summary>Seconds to wait for Open.</summary>
        Public Property ConnectionTimeout As Integer = 15

        ''' <summary>1 (adStateOpen) while open, else 0 (adStateClosed).</summary>
        Public ReadOnly Property State As Integer
            Get
                If iConnection IsNot Nothing AndAlso iConnection.State = ConnectionState.Open Then Return 1
                Return 0
            End Get
        End Property

        ''' <summary>
        ''' Takes Data Source, Initial Catalog, User ID and Password from the OLE DB string; a
        ''' non-empty UserID or Password given here overrides the string's. Failures throw.
        ''' </summary>
        Public Sub Open(Optional ByVal ConnectionString As String = "", Optional ByVal UserID As String = "", Optional ByVal Password As String = "", Optional ByVal Options As Integer = -1)
            Dim ole As New DbConnectionStringBuilder
            ole.ConnectionString = ConnectionString

            Dim sql As New SqlConnectionStringBuilder
            sql.DataSource = OleValue(ole, "Data Source")
            sql.InitialCatalog = OleValue(ole, "Initial Catalog")
            sql.UserID = If(String.IsNullOrEmpty(UserID), OleValue(ole, "User ID"), UserID)
            sql.Password = If(String.IsNullOrEmpty(Password), OleValue(ole, "Password"), Password)
            sql.ConnectTimeout = ConnectionTimeout
            sql.Pooling = False

            Dim con As New SqlConnection(sql.ConnectionString)
            con.Open()
            iConnection = con
        End Sub

        Public Sub Close()
            If iConnection IsNot Nothing Then
                iConnection.Close()
                iConnection.Dispose()
                iConnection = Nothing
            End If
        End Sub

        Private Shared Function OleValue(ByVal builder As DbConnectionStringBuilder, ByVal key As String) As String
            Dim value As Object = Nothing
            If builder.TryGetValue(key, value) AndAlso value IsNot Nothing Then Return value.ToString()
            Return ""
        End Function

    End Class

End Namespace
