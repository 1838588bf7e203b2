' Builds SQL Server connection strings from an IxlezaConnection's data or files settings, then
' opens a connection and checks it with a quick query, retrying before returning Nothing.
' Connections are handed back open, so callers close them, either directly or through the Close
' overloads, which also dispose the command's transaction. NewID uses such a connection to insert
' a row and return its ID, retrying when it fails. CorrectSQLString escapes strings that callers
' put into SQL text.
Imports System.Security.Cryptography
Imports System.Threading
Imports System.Data.SqlClient
Imports System.Deployment
Imports Microsoft.Win32
Imports IXLEZA._7.VirtualPrinterMulti.Core.Settings

Namespace Core
''' <summary>
''' Opens SQL Server connections for a IxlezaConnection, allocates record IDs and prepares strings
''' for embedding in SQL text.
''' </summary>
Public Class Database

    Public Shared ReadOnly Property Connection(ByVal Ixleza As IxlezaConnection) As SqlConnection
        Get
            Return Connection(0, Ixleza)
        End Get
    End Property

    Public Shared ReadOnly Property ConnectionFiles(ByVal Ixleza As IxlezaConnection) As SqlConnection
        Get
            Return ConnectionFiles(0, Ixleza)
        End Get
    End Property

    ''' <summary>
    ''' Each failure with Attempt below 5 recurses with Attempt + 1, so a call that starts at 0
    ''' makes at most six tries. The connection is returned only after SELECT GetDate() answers
    ''' within three seconds, not just after Open succeeds.
    ''' </summary>
    Public Shared ReadOnly Property Connection(ByVal Attempt As Integer, ByVal Ixleza As IxlezaConnection) As SqlConnection
        Get
            Dim cnIxleza As New SqlConnection(ConnectionString(Ixleza))
            Try
                cnIxleza.Open()
                Dim Command As New SqlCommand("SELECT GetDate() ", cnIxleza)
                Command.CommandTimeout = 3
                Dim dc As Date = Command.ExecuteScalar
                dc = Nothing
                Command.Dispose()
                Return cnIxleza
            Catch ex As Exception
                cnIxleza.Close()
                If Attempt < 5 Then
                    Return Connection(Attempt + 1, Ixleza)
                End If
                ' After the last try both branches return Nothing; the connection-problem event is
                ' raised only when the SSL flag is set.
                If Ixleza.SQLUseIxlezaSSL Then
                    GlobalEventing.RaiseConnectionProblem()
                    Return Nothing
                Else
                    Return Nothing
                End If
            End Try


        End Get
    End Property

    ''' <summary>
    ''' Same retry and check as Connection, but it uses the files connection string.
    ''' </summary>
    Public Shared ReadOnly Property ConnectionFiles(ByVal Attempt As Integer, ByVal Ixleza As IxlezaConnection) As SqlConnection
        Get
            Dim cnIxleza As New SqlConnection(ConnectionStringFiles(Ixleza))
            Try
                cnIxleza.Open()
                Dim Command As New SqlCommand("SELECT GetDate() ", cnIxleza)
                Command.CommandTimeout = 3
                Dim dc As Date = Command.ExecuteScalar
                dc = Nothing
                Command.Dispose()
                Return cnIxleza
            Catch ex As Exception
                cnIxleza.Close()
                If Attempt < 5 Then
                    Return ConnectionFiles(Attempt + 1, Ixleza)
                End If
                ' Uses the files SSL flag, not SQLUseIxlezaSSL.
                If Ixleza.SQLFilesUseIxlezaSSL Then
                    GlobalEventing.RaiseConnectionProblem()
                    Return Nothing
                Else
                    Return Nothing
                End If
            End Try


        End Get
    End Property

    Private Shared ReadOnly Property ConnectionString(ByVal Ixleza As IxlezaConnection) As String
        Get
            ' A port of zero or less falls back to 1433, so server "db1" with port 0 gives
            ' "server=db1,1433;".
            Dim Port As Integer = 1433
            If Ixleza.Con_SQLServerPort > 0 Then Port = Ixleza.Con_SQLServerPort
            Return "server=" & Ixleza.Con_SQLServer & "," & Port & ";" & "Database=" & Ixleza.SQLDatabase & ";" & "User ID=" & Ixleza.SQLUser & ";password=" & Ixleza.SQLPass & ";Pooling=True;Min Pool Size=0;Max Pool Size=" & Ixleza.SQLPoolMaximumSize & ";Application Name=IxlezaVirtualPrinter;Connection Timeout=30 "
        End Get
    End Property

    Private Shared ReadOnly Property ConnectionStringFiles(ByVal Ixleza As IxlezaConnection) As String
        Get
            ' When the files share the data database, the data string is reused; otherwise the
            ' files server, port, database and login are used with the same pool limit.
            If Ixleza.SQLFilesSameasDataDB Then Return ConnectionString(Ixleza)
            Dim Port As Integer = 1433
            If Ixleza.Con_SQLServerFilesPort > 0 Then Port = Ixleza.Con_SQLServerFilesPort
            Return "server=" & Ixleza.Con_SQLServerFiles & "," & Port & ";" & "Database=" & Ixleza.SQLFilesDatabase & ";" & "User ID=" & Ixleza.SQLFilesUser & ";password=" & Ixleza.SQLFilesPass & ";Pooling=True;Min Pool Size=0;Max Pool Size=" & Ixleza.SQLPoolMaximumSize & ";Application Name=IxlezaVirtualPrinter;Connection Timeout=30 "
        End Get
    End Property


    ''' <summary>
    ''' cm must not be Nothing, because its Transaction is read without a check.
    ''' </summary>
    Public Shared Sub Close(ByVal rd As SqlDataReader, ByVal cm As Sqlcommand)
        If rd IsNot Nothing Then
            rd.Close()
        End If
        If cm.Transaction IsNot Nothing Then
            cm.Transaction.Dispose()
        End If
        If Not cm.Connection Is Nothing Then
            cm.Connection.Close()
        End If
    End Sub

    Public Shared Sub close(ByVal cm As Sqlcommand)
        If cm.Transaction IsNot Nothing Then
            cm.Transaction.Dispose()
        End If
        If Not cm.Connection Is Nothing Then
            cm.Connection.Close()
        End If

    End Sub

    ''' <summary>
    ''' If any level is Nothing, the call returns without doing anything.
    ''' </summary>
    Public Shared sub close(da as Sqldataadapter)
        If da is nothing then
            exit sub
        else
            if da.SelectCommand is nothing then
                exit sub
            else
                if da.SelectCommand.Connection is nothing then
                    exit sub
                else
                    if da.SelectCommand.Transaction isnot nothing then da.SelectCommand.Transaction.Dispose()
                    da.SelectCommand.Connection.close()
                end if
            end if
        end if
    End sub

    ''' <summary>
    ''' -1 marks a failed inner call, which is retried while Attempt is below 5. That makes at most
    ''' six calls, and the last result, possibly -1, is returned.
    ''' </summary>
    Public Shared Function NewID(ByVal Table As String, ByVal Ixleza As IxlezaConnection) As Integer
        Dim ID As Integer
        Dim Attempt As Integer = 0
        Do
            ID = NewID(Table, Attempt, Ixleza)
            If Not (ID = -1 And Attempt < 5) Then Exit Do
            Attempt += 1
        Loop
        Return ID
    End Function

    Private Shared Function NewID(ByVal Table As String, ByVal Attempt As Integer, ByVal Ixleza As IxlezaConnection) As Integer
        Dim cm As SqlCommand
        ' If this is Nothing, ExecuteScalar throws and the Catch returns -1.
        Dim cnIxleza As SqlConnection = Connection(Ixleza)
        Try
            Try
                ' Doubling ] keeps the name inside the [ ] delimiters. The raw name goes
                ' separately as @Table to the INFORMATION_SCHEMA lookup.
                Dim SafeTable As String = Table.Replace("]", "]]")
                ' Without an identity column, the new ID is Max(ID)+1 (1 on an empty table) and
                ' only that ID is inserted. With one, a default row is inserted and Max(ID) is
                ' returned.
                Dim SQL As String = "DECLARE @IndentON int " & _
                                    "SELECT @IndentON = (SELECT CASE WHEN isnull((SELECT count(*) FROM INFORMATION_SCHEMA.COLUMNS WHERE TABLE_SCHEMA = 'dbo' and COLUMNPROPERTY(object_id(TABLE_NAME), COLUMN_NAME, 'IsIdentity') = 1  and table_name=@Table),0) > 0 THEN 1 ELSE 0 END ) " & _
                                    "IF @IndentON = 0    " & _
                                    "BEGIN " & vbTab & vbTab & _
                                    "DECLARE @ID int ; SET @ID = isnull((SELECT Max(ID) FROM [" & SafeTable & "]),0) + 1 ; INSERT INTO [" & SafeTable & "] (ID) SELECT @ID ; SELECT @ID    " & _
                                    "END ELSE    " & _
                                    "BEGIN " & vbTab & vbTab & _
                                    "INSERT INTO [" & SafeTable & "] Default Values ; SELECT Max(ID) from [" & SafeTable & "]" & vbTab & _
                                    "    END "
                cm = New SqlCommand(SQL, cnIxleza)
                cm.Parameters.AddWithValue("@Table", Table)

                Return CInt(cm.ExecuteScalar)
            Catch
                Return -1
            End Try
        Finally
            ' Runs on success and on failure, so each attempt closes its own connection.
            If cnIxleza IsNot Nothing Then cnIxleza.Close()
        End Try
    End Function

    Public Shared Function CorrectSQLString(s As String) As String
        Return CorrectSQLString(s, 0)
    End Function

    Public Shared Function CorrectSQLString(s As String, MaxLen As Integer) As String
        Return CorrectSQLString(s, MaxLen, False)
    End Function

        ''' <summary>
        ''' A MaxLen of 0 or less means no limit. The cut is made after quotes are doubled, and if
        ''' the cut leaves an odd number of trailing quotes, one more character is dropped. For
        ''' example, "O'Brien" becomes "O''Brien", MaxLen 2 gives "O'", and the single trailing
        ''' quote means "O" is returned.
        ''' </summary>
        Public Shared Function CorrectSQLString(s As String, MaxLen As Integer, ExtractUnsupportedChars As Boolean) As String
        If s Is Nothing Then Return ""
        If s.Length = 0 Then Return s
        if ExtractUnsupportedChars then s = Replace(Replace(Replace(Replace(Replace(s, " ", ""), ".", ""), ",", ""), "-", ""), "_", "")
        s = Replace(Replace(Replace(s, "'", "''"), "[", ""), "]", "")
        If s.Length > MaxLen And MaxLen > 0 Then
            s = Left(s, MaxLen)
            If (s.Length - s.TrimEnd("'"c).Length) Mod 2 = 1 Then s = Left(s, s.Length - 1)
        End If
        Return s
    End Function


End Class
End Namespace
