' Stand-in for Microsoft SQL Server: the SQLite side (schema, T-SQL rewrites, execution).
Imports System.Globalization
Imports System.IO
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Public Enum ColKind
    Int
    BigInt
    Bit
    DateTime
    Float
    NVarChar
    NVarCharMax
    NText
    Image
    VarBinary
    VarBinaryMax
End Enum

''' <summary>A result column: its name, the TDS type it is sent as, and for NVarChar/VarBinary its length.</summary>
Public Class ColInfo
    Public Name As String
    Public Kind As ColKind
    Public MaxLen As Integer
    Public Table As String = ""

    Public Function Clone() As ColInfo
        Return DirectCast(MemberwiseClone(), ColInfo)
    End Function
End Class

''' <summary>The outcome of one statement: a result set (Columns not Nothing) or a count of changed rows.</summary>
Public Class StatementResult
    Public Columns As List(Of ColInfo)
    Public Rows As New List(Of Object())
    Public RowsAffected As Integer
    Public CurCmd As Integer
End Class

''' <summary>An error reported to the client as a SQL Server ERROR token.</summary>
Public Class TSqlException
    Inherits Exception
    Public Number As Integer
    Public [Class] As Integer

    Public Sub New(number As Integer, cls As Integer, message As String)
        MyBase.New(message)
        Me.Number = number : Me.Class = cls
    End Sub
End Class

Public Class Backend
    Private ReadOnly conn As SqliteConnection
    ' table -> column -> declared T-SQL type, from the schema file
    Private ReadOnly tables As New Dictionary(Of String, Dictionary(Of String, ColInfo))(StringComparer.OrdinalIgnoreCase)
    Private ReadOnly gate As New Object()

    Private Const NowExpr As String = "strftime('%Y-%m-%d %H:%M:%f','now','localtime')"
    Private Shared ReadOnly DateFormats As String() = {"yyyy-MM-dd HH:mm:ss.fff", "yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd HH:mm", "yyyy-MM-dd", "yyyy-MM-ddTHH:mm:ss.fff", "yyyy-MM-ddTHH:mm:ss", "yyyy-MM-dd HH:mm:ss.FFFFFFF"}

    Public Sub New(dbFile As String, schemaFile As String)
        Dim ddl As List(Of String) = ReadSchema(File.ReadAllText(schemaFile))
        Dim isNew As Boolean = Not File.Exists(dbFile) OrElse New FileInfo(dbFile).Length = 0
        conn = New SqliteConnection("Data Source=" & dbFile & ";Version=3;")
        conn.Open()
        If isNew Then
            For Each s As String In ddl
                Using cmd As New SqliteCommand(s, conn)
                    cmd.ExecuteNonQuery()
                End Using
            Next
            Console.WriteLine("Created " & dbFile & " with " & ddl.Count & " tables from " & schemaFile)
        End If
    End Sub

    ' ---- schema ----

    ''' <summary>
    ''' Reads the CREATE TABLE statements: fills the type map and returns the SQLite DDL
    ''' (int IDENTITY becomes INTEGER PRIMARY KEY AUTOINCREMENT; int, bigint and bit INTEGER;
    ''' float REAL; image and varbinary BLOB; character types TEXT COLLATE NOCASE; dates TEXT,
    ''' stored as 'yyyy-MM-dd HH:mm:ss.fff').
    ''' </summary>
    Private Function ReadSchema(text As String) As List(Of String)
        text = Regex.Replace(text, "--[^\n]*", "")
        text = Regex.Replace(text, "/\*.*?\*/", "", RegexOptions.Singleline)
        Dim result As New List(Of String)
        For Each m As Match In Regex.Matches(text, "CREATE\s+TABLE\s+(?:\[?dbo\]?\.)?\[?(\w+)\]?\s*\(", RegexOptions.IgnoreCase)
            Dim table As String = m.Groups(1).Value
            ' the body runs to the matching parenthesis; split it on top-level commas
            Dim depth As Integer = 1, i As Integer = m.Index + m.Length, start As Integer = i
            Dim parts As New List(Of String)
            While depth > 0 AndAlso i < text.Length
                Dim c As Char = text(i)
                If c = "("c Then depth += 1
                If c = ")"c Then depth -= 1
                If (c = ","c AndAlso depth = 1) OrElse depth = 0 Then parts.Add(text.Substring(start, i - start)) : start = i + 1
                i += 1
            End While
            Dim cols As New Dictionary(Of String, ColInfo)(StringComparer.OrdinalIgnoreCase)
            Dim defs As New List(Of String)
            For Each p As String In parts
                Dim cm As Match = Regex.Match(p.Trim(), "^\[?(\w+)\]?\s+\[?(\w+)\]?\s*(?:\(\s*(\w+)\s*(?:,\s*\d+\s*)?\))?(.*)$", RegexOptions.Singleline)
                If Not cm.Success OrElse Regex.IsMatch(cm.Groups(1).Value, "^(CONSTRAINT|PRIMARY|UNIQUE|FOREIGN|CHECK|INDEX)$", RegexOptions.IgnoreCase) Then Continue For
                Dim name As String = cm.Groups(1).Value, type As String = cm.Groups(2).Value.ToLowerInvariant(), size As String = cm.Groups(3).Value
                Dim ci As New ColInfo With {.Name = name, .Table = table}
                Dim sqliteType As String = "TEXT"
                Select Case type
                    ' smallint and tinyint are sent as int. Below, date, datetime2 and
                    ' smalldatetime are sent as datetime, text and xml as ntext, and binary as
                    ' varbinary, where SQL Server would report the declared type.
                    Case "int", "integer", "smallint", "tinyint" : ci.Kind = ColKind.Int : sqliteType = "INTEGER"
                    Case "bigint" : ci.Kind = ColKind.BigInt : sqliteType = "INTEGER"
                    Case "bit" : ci.Kind = ColKind.Bit : sqliteType = "INTEGER"
                    Case "datetime", "smalldatetime", "datetime2", "date" : ci.Kind = ColKind.DateTime
                    ' decimal, numeric and money are stored as REAL and sent as float, where SQL
                    ' Server returns exact decimal or money values, so fractional amounts can pick
                    ' up binary rounding.
                    Case "float", "real", "decimal", "numeric", "money" : ci.Kind = ColKind.Float : sqliteType = "REAL"
                    Case "ntext", "text", "xml" : ci.Kind = ColKind.NText
                    Case "image" : ci.Kind = ColKind.Image : sqliteType = "BLOB"
                    Case "varbinary", "binary"
                        sqliteType = "BLOB"
                        ' A varbinary or binary declared with no length becomes varbinary(max)
                        ' here, while SQL Server gives such a column a length of 1.
                        If size.Equals("max", StringComparison.OrdinalIgnoreCase) OrElse size = "" Then ci.Kind = ColKind.VarBinaryMax Else ci.Kind = ColKind.VarBinary : ci.MaxLen = CInt(size)
                    ' A uniqueidentifier is stored and sent as 36-character text, not as the
                    ' 16-byte uniqueidentifier type that SQL Server returns.
                    Case "uniqueidentifier" : ci.Kind = ColKind.NVarChar : ci.MaxLen = 36
                    Case Else ' nvarchar, varchar, nchar, char
                        If size.Equals("max", StringComparison.OrdinalIgnoreCase) Then
                            ci.Kind = ColKind.NVarCharMax
                        Else
                            ci.Kind = ColKind.NVarChar : ci.MaxLen = If(size = "", 1, Math.Min(CInt(size), 4000))
                        End If
                End Select
                ' text compares case-insensitively, as under SQL Server's default CI collations (ASCII letters only)
                If ci.Kind = ColKind.NVarChar OrElse ci.Kind = ColKind.NVarCharMax OrElse ci.Kind = ColKind.NText Then sqliteType = "TEXT COLLATE NOCASE"
                If Regex.IsMatch(cm.Groups(4).Value, "\bIDENTITY\b", RegexOptions.IgnoreCase) Then sqliteType = "INTEGER PRIMARY KEY AUTOINCREMENT"
                cols(name) = ci
                defs.Add("""" & name & """ " & sqliteType)
            Next
            tables(table) = cols
            result.Add("CREATE TABLE """ & table & """ (" & String.Join(", ", defs) & ")")
        Next
        Return result
    End Function

    ' ---- T-SQL rewrites ----

    ''' <summary>
    ''' The small set of rewrites that turns the T-SQL the program sends into SQLite: WITH (NOLOCK)
    ''' dropped, isnull to ifnull, LTRIM(RTRIM(x)) compared without case, DATEADD(unit,n,GetDate())
    ''' and GetDate() to strftime text, dd.MM.yyyy [HH:mm[:ss]] literals to ISO text, N'...' to
    ''' '...', SELECT TOP n to LIMIT n. ORDER BY and [bracketed] names are SQLite already.
    ''' </summary>
    Public Shared Function Translate(sql As String) As String
        Dim s As String = sql.Trim()
        s = Regex.Replace(s, "\s*\bWITH\s*\(\s*NOLOCK\s*\)", " ", RegexOptions.IgnoreCase)
        s = Regex.Replace(s, "\bisnull\s*\(", "ifnull(", RegexOptions.IgnoreCase)
        ' a trimmed column keeps the column's case-insensitive comparison
        s = Regex.Replace(s, "\bLTRIM\s*\(\s*RTRIM\s*\(([^()]*)\)\s*\)", "LTRIM(RTRIM($1)) COLLATE NOCASE", RegexOptions.IgnoreCase)
        ' Only DATEADD applied to GETDATE() is rewritten. DATEADD on a column or on any other date
        ' reaches SQLite unchanged, and SQLite has no such function.
        s = Regex.Replace(s, "\bDATEADD\s*\(\s*(\w+)\s*,\s*([-+]?\d+)\s*,\s*GETDATE\s*\(\s*\)\s*\)",
                          Function(m) "strftime('%Y-%m-%d %H:%M:%f','now','localtime','" & CLng(m.Groups(2).Value).ToString("+0;-0") & " " & DateUnit(m.Groups(1).Value) & "')",
                          RegexOptions.IgnoreCase)
        s = Regex.Replace(s, "\bGETDATE\s*\(\s*\)", NowExpr, RegexOptions.IgnoreCase)
        s = Regex.Replace(s, "'(\d{1,2})\.(\d{1,2})\.(\d{4})(?:\s+(\d{1,2}):(\d{2})(?::(\d{2}))?)?'",
                          Function(m) "'" & New Date(CInt(m.Groups(3).Value), CInt(m.Groups(2).Value), CInt(m.Groups(1).Value),
                                                     CInt("0" & m.Groups(4).Value), CInt("0" & m.Groups(5).Value), CInt("0" & m.Groups(6).Value)).ToString("yyyy-MM-dd HH:mm:ss.fff", CultureInfo.InvariantCulture) & "'")
        s = Regex.Replace(s, "(?<![\w'])N'", "'")
        ' Only a TOP at the very start of the statement becomes LIMIT. A TOP inside a subquery or
        ' after a leading clause reaches SQLite unchanged, and SQLite rejects it.
        Dim top As Match = Regex.Match(s, "^SELECT\s+TOP\s*\(?\s*(\d+)\s*\)?\s", RegexOptions.IgnoreCase)
        If top.Success Then s = "SELECT " & s.Substring(top.Length).TrimEnd(";"c, " "c) & " LIMIT " & top.Groups(1).Value
        Return s
    End Function

    Private Shared Function DateUnit(u As String) As String
        Select Case u.ToLowerInvariant()
            Case "second", "ss", "s" : Return "seconds"
            Case "minute", "mi", "n" : Return "minutes"
            Case "hour", "hh" : Return "hours"
            Case "day", "dd", "d", "dayofyear", "dy", "y" : Return "days"
            Case "month", "mm", "m" : Return "months"
            Case "year", "yy", "yyyy" : Return "years"
            ' Units that SQL Server also accepts, such as week, quarter or millisecond, raise
            ' error 155 here.
            Case Else : Throw New TSqlException(155, 15, "'" & u & "' is not a recognized dateadd option.")
        End Select
    End Function

    ' ---- execution ----

    ''' <summary>
    ''' Runs one batch (SQL Batch text, or sp_executesql's @stmt with its parameters). IF [NOT]
    ''' EXISTS (...) BEGIN ... END [ELSE ...] is decided here and the chosen branch is run.
    ''' </summary>
    Public Function Execute(sql As String, params As Dictionary(Of String, Object)) As List(Of StatementResult)
        ' Every batch runs on the single SQLite connection, one at a time under this lock, where
        ' SQL Server would run separate sessions side by side.
        SyncLock gate
            Try
                ' This IF [NOT] EXISTS ... BEGIN ... END [ELSE ...] shape is the only control flow
                ' recognised. Other IF forms, WHILE or DECLARE go through Translate to SQLite as
                ' they are.
                Dim ifm As Match = Regex.Match(sql, "^\s*IF\s+(NOT\s+)?EXISTS\s*\((.*?)\)\s*BEGIN\b(.*?)\bEND\b(?:\s*ELSE\b(.*))?\s*;?\s*$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
                If ifm.Success Then
                    Dim found As Boolean = CLng(Run("SELECT EXISTS(" & Translate(ifm.Groups(2).Value) & ")", sql, params)(0).Rows(0)(0)) <> 0
                    If ifm.Groups(1).Success Then found = Not found
                    Dim branch As String = If(found, ifm.Groups(3).Value, ifm.Groups(4).Value)
                    Dim be As Match = Regex.Match(branch, "^\s*BEGIN\b(.*)\bEND\s*;?\s*$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
                    If be.Success Then branch = be.Groups(1).Value
                    If branch.Trim() = "" Then Return New List(Of StatementResult)
                    Return Run(Translate(branch), branch, params)
                End If
                Return Run(Translate(sql), sql, params)
            Catch ex As TSqlException
                Throw
            Catch ex As SqliteException
                Throw MapError(ex)
            End Try
        End SyncLock
    End Function

    Private Function Run(sqlite As String, original As String, params As Dictionary(Of String, Object)) As List(Of StatementResult)
        Dim results As New List(Of StatementResult)
        Using cmd As New SqliteCommand(sqlite, conn)
            If params IsNot Nothing Then
                For Each kv As KeyValuePair(Of String, Object) In params
                    If Regex.IsMatch(sqlite, Regex.Escape(kv.Key) & "(?!\w)", RegexOptions.IgnoreCase) Then cmd.Parameters.Add(New SqliteParameter(kv.Key, ToSqlite(kv.Value)))
                Next
            End If
            Using r As SqliteDataReader = cmd.ExecuteReader()
                Do
                    If r.FieldCount > 0 Then
                        Dim res As New StatementResult With {.CurCmd = &HC1}
                        While r.Read()
                            Dim values(r.FieldCount - 1) As Object
                            r.GetValues(values)
                            res.Rows.Add(values)
                        End While
                        res.Columns = Describe(r, res.Rows, original)
                        res.RowsAffected = res.Rows.Count
                        results.Add(res)
                    End If
                Loop While r.NextResult()
                If results.Count = 0 Then
                    Dim verb As String = Regex.Match(sqlite, "^\s*(\w+)").Groups(1).Value.ToUpperInvariant()
                    results.Add(New StatementResult With {.RowsAffected = Math.Max(r.RecordsAffected, 0),
                                                          .CurCmd = If(verb = "INSERT", &HC3, If(verb = "DELETE", &HC4, If(verb = "UPDATE", &HC5, &HC1)))})
                End If
            End Using
        End Using
        Return results
    End Function

    ''' <summary>
    ''' Types the result columns: a column name found in a table the statement names (else in any
    ''' table of the schema) takes its declared type; other expressions are typed from their
    ''' values (whole numbers int or bigint, reals float, bytes varbinary(max), ISO date text
    ''' datetime, other text nvarchar). Unnamed expressions are sent with an empty name, as
    ''' SQL Server does. The row values are converted to the chosen types in place.
    ''' </summary>
    Private Function Describe(r As SqliteDataReader, rows As List(Of Object()), original As String) As List(Of ColInfo)
        Dim named As New List(Of String)
        For Each m As Match In Regex.Matches(original, "\b(?:FROM|JOIN|INTO|UPDATE)\s+(?:\[?dbo\]?\.)?\[?(\w+)", RegexOptions.IgnoreCase)
            named.Add(m.Groups(1).Value)
        Next
        Dim cols As New List(Of ColInfo)
        For i As Integer = 0 To r.FieldCount - 1
            Dim name As String = r.GetName(i)
            Dim ci As ColInfo = Nothing
            For Each t As String In named.Concat(tables.Keys)
                If tables.ContainsKey(t) AndAlso tables(t).ContainsKey(name) Then ci = tables(t)(name).Clone() : Exit For
            Next
            If ci Is Nothing Then ci = Infer(rows, i)
            ci.Name = If(Regex.IsMatch(name, "^[A-Za-z_@#][\w@#$]*$"), name, "")
            For Each row As Object() In rows
                row(i) = ConvertValue(row(i), ci.Kind)
                ' SQLite does not enforce lengths: a longer text goes as nvarchar(max)
                If ci.Kind = ColKind.NVarChar AndAlso TypeOf row(i) Is String AndAlso CStr(row(i)).Length > ci.MaxLen Then ci.Kind = ColKind.NVarCharMax
                If ci.Kind = ColKind.VarBinary AndAlso TypeOf row(i) Is Byte() AndAlso DirectCast(row(i), Byte()).Length > ci.MaxLen Then ci.Kind = ColKind.VarBinaryMax
            Next
            cols.Add(ci)
        Next
        Return cols
    End Function

    Private Shared Function Infer(rows As List(Of Object()), i As Integer) As ColInfo
        ' An expression column whose values are all null, or that has no rows, stays int whatever
        ' SQL Server would have typed it as. For example, max(Name) over an empty table is sent as
        ' int, not nvarchar.
        Dim ci As New ColInfo With {.Kind = ColKind.Int}
        Dim first As Boolean = True
        For Each row As Object() In rows
            Dim v As Object = row(i)
            If v Is Nothing OrElse TypeOf v Is DBNull Then Continue For
            Dim k As ColKind
            If TypeOf v Is Long OrElse TypeOf v Is Integer Then
                k = If(CLng(v) > Integer.MaxValue OrElse CLng(v) < Integer.MinValue, ColKind.BigInt, ColKind.Int)
            ElseIf TypeOf v Is Double Then
                k = ColKind.Float
            ElseIf TypeOf v Is Byte() Then
                k = ColKind.VarBinaryMax
            ElseIf Regex.IsMatch(CStr(v), "^\d{4}-\d{2}-\d{2}( \d{2}:\d{2}(:\d{2}(\.\d+)?)?)?$") Then
                k = ColKind.DateTime
            Else
                k = ColKind.NVarChar
            End If
            If first Then
                ci.Kind = k : first = False
            ElseIf k <> ci.Kind Then
                ' mixed values: widen to a type that holds them all
                If (k = ColKind.BigInt AndAlso ci.Kind = ColKind.Int) OrElse (k = ColKind.Int AndAlso ci.Kind = ColKind.BigInt) Then
                    ci.Kind = ColKind.BigInt
                ElseIf (k = ColKind.Float OrElse ci.Kind = ColKind.Float) AndAlso k <> ColKind.NVarChar AndAlso ci.Kind <> ColKind.NVarChar AndAlso k <> ColKind.DateTime AndAlso ci.Kind <> ColKind.DateTime AndAlso k <> ColKind.VarBinaryMax AndAlso ci.Kind <> ColKind.VarBinaryMax Then
                    ci.Kind = ColKind.Float
                Else
                    ci.Kind = ColKind.NVarChar
                End If
            End If
        Next
        If ci.Kind = ColKind.NVarChar Then ci.MaxLen = 4000
        Return ci
    End Function

    Private Shared Function ConvertValue(v As Object, kind As ColKind) As Object
        If v Is Nothing OrElse TypeOf v Is DBNull Then Return DBNull.Value
        Try
            Select Case kind
                Case ColKind.Int : Return Convert.ToInt32(v, CultureInfo.InvariantCulture)
                Case ColKind.BigInt : Return Convert.ToInt64(v, CultureInfo.InvariantCulture)
                Case ColKind.Bit : Return Convert.ToInt64(v, CultureInfo.InvariantCulture) <> 0
                Case ColKind.Float : Return Convert.ToDouble(v, CultureInfo.InvariantCulture)
                Case ColKind.DateTime
                    If TypeOf v Is Date Then Return v
                    Return ParseDate(CStr(v))
                Case ColKind.Image, ColKind.VarBinary, ColKind.VarBinaryMax
                    If TypeOf v Is Byte() Then Return v
                    Return Text.Encoding.UTF8.GetBytes(Convert.ToString(v, CultureInfo.InvariantCulture))
                Case Else
                    If TypeOf v Is Byte() Then Return Text.Encoding.UTF8.GetString(DirectCast(v, Byte()))
                    Return Convert.ToString(v, CultureInfo.InvariantCulture)
            End Select
        Catch ex As TSqlException
            Throw
        Catch ex As Exception
            Throw New TSqlException(245, 16, "Conversion failed when converting the value '" & Convert.ToString(v, CultureInfo.InvariantCulture) & "' to data type " & kind.ToString().ToLowerInvariant() & ".")
        End Try
    End Function

    Private Shared Function ParseDate(s As String) As Date
        Dim d As Date
        If Date.TryParseExact(s.Trim(), DateFormats, CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then Return d
        If Date.TryParse(s, CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then Return d
        Throw New TSqlException(241, 16, "Conversion failed when converting date and/or time from character string.")
    End Function

    ''' <summary>Parameter values as SQLite stores them: dates as ISO text, bits as 0/1.</summary>
    Private Shared Function ToSqlite(v As Object) As Object
        If TypeOf v Is Date Then Return DirectCast(v, Date).ToString("yyyy-MM-dd HH:mm:ss.fff", CultureInfo.InvariantCulture)
        If TypeOf v Is Boolean Then Return If(CBool(v), 1L, 0L)
        If TypeOf v Is Decimal Then Return CDbl(v)
        If TypeOf v Is Guid Then Return v.ToString()
        If TypeOf v Is TimeSpan Then Return v.ToString()
        Return v
    End Function

    ''' <summary>SQLite messages as the SQL Server errors a caller would see.</summary>
    Private Shared Function MapError(ex As SqliteException) As TSqlException
        Dim msg As String = ex.Message
        Dim m As Match = Regex.Match(msg, "no such table:\s*(?:main\.)?(\S+)")
        If m.Success Then Return New TSqlException(208, 16, "Invalid object name '" & m.Groups(1).Value & "'.")
        m = Regex.Match(msg, "no such column:\s*(\S+)")
        If m.Success Then Return New TSqlException(207, 16, "Invalid column name '" & m.Groups(1).Value & "'.")
        m = Regex.Match(msg, "near ""([^""]*)"": syntax error")
        If m.Success Then Return New TSqlException(102, 15, "Incorrect syntax near '" & m.Groups(1).Value & "'.")
        ' A SQLite error not matched above keeps SQLite's own text under number 50000, instead of
        ' the specific error number that SQL Server would report.
        Return New TSqlException(50000, 16, msg.Replace(Environment.NewLine, " "))
    End Function
End Class
