' Stand-in for Microsoft SQL Server: the TDS 7.4 token writer and message reader.
Imports System.IO
Imports System.Text

''' <summary>Builds a TDS token stream (little-endian, UTF-16 text).</summary>
Public Class TdsWriter
    Private ReadOnly ms As New MemoryStream()

    ' Latin1_General_CI_AS (LCID 0x0409, code page 1252). Text goes as UTF-16 types only.
    Public Shared ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}

    Public Sub B(v As Integer)
        ms.WriteByte(CByte(v And &HFF))
    End Sub

    Public Sub U16(v As Integer)
        B(v) : B(v >> 8)
    End Sub

    Public Sub I32(v As Integer)
        Bytes(BitConverter.GetBytes(v))
    End Sub

    Public Sub I64(v As Long)
        Bytes(BitConverter.GetBytes(v))
    End Sub

    Public Sub Bytes(v As Byte())
        ms.Write(v, 0, v.Length)
    End Sub

    ''' <summary>Byte count of characters, then the UTF-16 text.</summary>
    Public Sub BVarChar(s As String)
        B(s.Length) : Bytes(Encoding.Unicode.GetBytes(s))
    End Sub

    ''' <summary>UShort count of characters, then the UTF-16 text.</summary>
    Public Sub USVarChar(s As String)
        U16(s.Length) : Bytes(Encoding.Unicode.GetBytes(s))
    End Sub

    Public ReadOnly Property Length As Integer
        Get
            Return CInt(ms.Length)
        End Get
    End Property

    Public Function ToArray() As Byte()
        Return ms.ToArray()
    End Function

    ' ---- tokens ----

    Public Sub EnvChange(type As Integer, newValue As String, oldValue As String)
        B(&HE3) : U16(3 + 2 * (newValue.Length + oldValue.Length))
        B(type) : BVarChar(newValue) : BVarChar(oldValue)
    End Sub

    Public Sub EnvChangeCollation()
        B(&HE3) : U16(8) : B(7) : B(5) : Bytes(Collation) : B(0)
    End Sub

    Public Sub LoginAck()
        Dim prog As String = "Microsoft SQL Server"
        B(&HAD) : U16(1 + 4 + 1 + 2 * prog.Length + 4)
        B(1) ' SQL_TSQL
        Bytes({&H74, &H0, &H0, &H4}) ' TDS 7.4
        BVarChar(prog)
        Bytes({15, 0, &H7, &HD0}) ' 15.0.2000
    End Sub

    Public Sub [Error](number As Integer, state As Integer, cls As Integer, message As String, server As String, proc As String)
        B(&HAA) : U16(4 + 1 + 1 + 2 + 2 * message.Length + 1 + 2 * server.Length + 1 + 2 * proc.Length + 4)
        I32(number) : B(state) : B(cls)
        USVarChar(message) : BVarChar(server) : BVarChar(proc)
        I32(1) ' line number
    End Sub

    ''' <summary>DONE (0xFD), DONEPROC (0xFE) or DONEINPROC (0xFF). Status: 1 more, 2 error, 0x10 count, 0x20 attention.</summary>
    Public Sub Done(token As Integer, status As Integer, curCmd As Integer, count As Long)
        B(token) : U16(status) : U16(curCmd) : I64(count)
    End Sub

    Public Sub ReturnStatus(v As Integer)
        B(&H79) : I32(v)
    End Sub

    Public Sub ColMetadata(cols As List(Of ColInfo))
        B(&H81) : U16(cols.Count)
        For Each c As ColInfo In cols
            I32(0) ' user type
            U16(1) ' nullable
            Select Case c.Kind
                Case ColKind.Int : B(&H26) : B(4)
                Case ColKind.BigInt : B(&H26) : B(8)
                Case ColKind.Bit : B(&H68) : B(1)
                Case ColKind.DateTime : B(&H6F) : B(8)
                Case ColKind.Float : B(&H6D) : B(8)
                Case ColKind.NVarChar : B(&HE7) : U16(c.MaxLen * 2) : Bytes(Collation)
                Case ColKind.NVarCharMax : B(&HE7) : U16(&HFFFF) : Bytes(Collation)
                Case ColKind.NText : B(&H63) : I32(&H7FFFFFFE) : Bytes(Collation) : B(1) : USVarChar(c.Table)
                Case ColKind.Image : B(&H22) : I32(&H7FFFFFFF) : B(1) : USVarChar(c.Table)
                Case ColKind.VarBinary : B(&HA5) : U16(c.MaxLen)
                Case ColKind.VarBinaryMax : B(&HA5) : U16(&HFFFF)
            End Select
            BVarChar(c.Name)
        Next
    End Sub

    ''' <summary>One ROW token; the values are already converted to the column kinds (or DBNull).</summary>
    Public Sub Row(cols As List(Of ColInfo), values As Object())
        B(&HD1)
        For i As Integer = 0 To cols.Count - 1
            Dim v As Object = values(i)
            Dim isNull As Boolean = v Is Nothing OrElse TypeOf v Is DBNull
            Select Case cols(i).Kind
                Case ColKind.Int
                    If isNull Then B(0) Else B(4) : I32(CInt(v))
                Case ColKind.BigInt
                    If isNull Then B(0) Else B(8) : I64(CLng(v))
                Case ColKind.Bit
                    If isNull Then B(0) Else B(1) : B(If(CBool(v), 1, 0))
                Case ColKind.Float
                    If isNull Then B(0) Else B(8) : Bytes(BitConverter.GetBytes(CDbl(v)))
                Case ColKind.DateTime
                    If isNull Then
                        B(0)
                    Else
                        Dim d As Date = CDate(v)
                        Dim days As Integer = CInt((d.Date - New Date(1900, 1, 1)).TotalDays)
                        Dim ticks As Long = CLng(Math.Round(d.TimeOfDay.Ticks / 10000.0 * 0.3))
                        If ticks >= 25920000 Then days += 1 : ticks = 0
                        B(8) : I32(days) : I32(CInt(ticks))
                    End If
                Case ColKind.NVarChar, ColKind.VarBinary
                    If isNull Then
                        U16(&HFFFF)
                    Else
                        Dim data As Byte() = ValueBytes(v)
                        U16(data.Length) : Bytes(data)
                    End If
                Case ColKind.NVarCharMax, ColKind.VarBinaryMax
                    If isNull Then
                        I64(-1)
                    Else
                        Dim data As Byte() = ValueBytes(v)
                        I64(data.Length)
                        If data.Length > 0 Then I32(data.Length) : Bytes(data)
                        I32(0)
                    End If
                Case ColKind.NText, ColKind.Image
                    If isNull Then
                        B(0)
                    Else
                        Dim data As Byte() = ValueBytes(v)
                        B(16) : Bytes(New Byte(15) {}) ' text pointer
                        Bytes(New Byte(7) {}) ' timestamp
                        I32(data.Length) : Bytes(data)
                    End If
            End Select
        Next
    End Sub

    Private Shared Function ValueBytes(v As Object) As Byte()
        If TypeOf v Is Byte() Then Return DirectCast(v, Byte())
        Return Encoding.Unicode.GetBytes(CStr(v))
    End Function
End Class

''' <summary>Reads little-endian values from a received TDS message.</summary>
Public Class TdsReader
    Public ReadOnly Data As Byte()
    Public Pos As Integer

    Public Sub New(data As Byte(), pos As Integer)
        Me.Data = data : Me.Pos = pos
    End Sub

    Public ReadOnly Property AtEnd As Boolean
        Get
            Return Pos >= Data.Length
        End Get
    End Property

    Public Function B() As Integer
        Pos += 1
        Return Data(Pos - 1)
    End Function

    Public Function U16() As Integer
        Pos += 2
        Return BitConverter.ToUInt16(Data, Pos - 2)
    End Function

    Public Function I32() As Integer
        Pos += 4
        Return BitConverter.ToInt32(Data, Pos - 4)
    End Function

    Public Function I64() As Long
        Pos += 8
        Return BitConverter.ToInt64(Data, Pos - 8)
    End Function

    Public Function Bytes(n As Integer) As Byte()
        Dim r(n - 1) As Byte
        Array.Copy(Data, Pos, r, 0, n)
        Pos += n
        Return r
    End Function

    Public Function Chars(n As Integer) As String
        Pos += 2 * n
        Return Encoding.Unicode.GetString(Data, Pos - 2 * n, 2 * n)
    End Function

    ''' <summary>Reads a PLP body (total length, chunks, terminator); Nothing for the PLP null.</summary>
    Public Function Plp() As Byte()
        Dim total As Long = I64()
        If total = -1 Then Return Nothing
        Dim ms As New MemoryStream()
        Do
            Dim n As Integer = I32()
            If n = 0 Then Exit Do
            ms.Write(Data, Pos, n) : Pos += n
        Loop
        Return ms.ToArray()
    End Function

    ''' <summary>
    ''' Reads one RPC parameter's TYPE_INFO and value and gives the .NET value (DBNull for NULL):
    ''' the fixed and nullable numeric types, datetime, date and time types, (n)varchar and
    ''' varbinary with or without MAX, text, ntext and image.
    ''' </summary>
    Public Function ParamValue() As Object
        Dim t As Integer = B()
        Select Case t
            Case &H30 : Return B()                             ' INT1
            Case &H34 : Return CShort(U16())                   ' INT2
            Case &H38 : Return I32()                           ' INT4
            Case &H7F : Return I64()                           ' INT8
            Case &H32 : Return B() <> 0                        ' BIT
            Case &H3E : Pos += 8 : Return BitConverter.ToDouble(Data, Pos - 8) ' FLT8
            Case &H26, &H68, &H6D, &H6F, &H6E, &H24             ' INTN BITN FLTN DATETIMN MONEYN GUID
                B() ' max length
                Dim n As Integer = B()
                If n = 0 Then Return DBNull.Value
                Select Case t
                    Case &H26
                        Select Case n
                            Case 1 : Return B()
                            Case 2 : Return CShort(U16())
                            Case 4 : Return I32()
                            Case Else : Return I64()
                        End Select
                    Case &H68 : Return B() <> 0
                    Case &H6D
                        If n = 4 Then Pos += 4 : Return CDbl(BitConverter.ToSingle(Data, Pos - 4))
                        Pos += 8 : Return BitConverter.ToDouble(Data, Pos - 8)
                    Case &H6F
                        If n = 4 Then
                            Dim d As Integer = U16(), m As Integer = U16()
                            Return New Date(1900, 1, 1).AddDays(d).AddMinutes(m)
                        End If
                        Dim days As Integer = I32(), ticks As Integer = I32()
                        Return New Date(1900, 1, 1).AddDays(days).AddMilliseconds(Math.Round(ticks * 10.0 / 3.0))
                    Case &H6E
                        If n = 4 Then Return I32() / 10000D
                        Dim hi As Long = I32(), lo As Long = CLng(CUInt(I32() And &HFFFFFFFFL))
                        Return ((hi << 32) Or lo) / 10000D
                    Case Else
                        Return New Guid(Bytes(16))
                End Select
            Case &H6A, &H6C                                     ' DECIMALN NUMERICN
                B() : B() : Dim scale As Integer = B()
                Dim n As Integer = B()
                If n = 0 Then Return DBNull.Value
                Dim sign As Integer = B()
                Dim m(15) As Byte
                Array.Copy(Data, Pos, m, 0, n - 1) : Pos += n - 1
                Dim dec As New Decimal(BitConverter.ToInt32(m, 0), BitConverter.ToInt32(m, 4), BitConverter.ToInt32(m, 8), sign = 0, CByte(scale))
                Return dec
            Case &H28                                           ' DATE
                Dim n As Integer = B()
                If n = 0 Then Return DBNull.Value
                Return New Date(1, 1, 1).AddDays(B() Or (B() << 8) Or (B() << 16))
            Case &H29, &H2A, &H2B                               ' TIME DATETIME2 DATETIMEOFFSET
                Dim scale As Integer = B()
                Dim n As Integer = B()
                If n = 0 Then Return DBNull.Value
                Dim tlen As Integer = If(scale <= 2, 3, If(scale <= 4, 4, 5))
                Dim tb(7) As Byte
                Array.Copy(Data, Pos, tb, 0, tlen) : Pos += tlen
                Dim time As Long = BitConverter.ToInt64(tb, 0)
                For i As Integer = scale To 6 : time *= 10 : Next
                If t = &H29 Then Return New TimeSpan(time)
                Dim d As Date = New Date(1, 1, 1).AddDays(B() Or (B() << 8) Or (B() << 16)).AddTicks(time)
                If t = &H2B Then d = d.AddMinutes(CShort(U16()))
                Return d
            Case &HE7, &HEF, &HA7, &HAF, &HA5, &HAD            ' NVARCHAR NCHAR VARCHAR CHAR VARBINARY BINARY
                Dim maxLen As Integer = U16()
                If t = &HE7 OrElse t = &HEF OrElse t = &HA7 OrElse t = &HAF Then Pos += 5 ' collation
                Dim raw As Byte()
                If maxLen = &HFFFF Then
                    raw = Plp()
                Else
                    Dim n As Integer = U16()
                    raw = If(n = &HFFFF, Nothing, Bytes(n))
                End If
                If raw Is Nothing Then Return DBNull.Value
                If t = &HE7 OrElse t = &HEF Then Return Encoding.Unicode.GetString(raw)
                If t = &HA7 OrElse t = &HAF Then Return Encoding.GetEncoding(1252).GetString(raw)
                Return raw
            Case &H63, &H23, &H22                               ' NTEXT TEXT IMAGE
                I32() ' max length
                If t <> &H22 Then Pos += 5 ' collation
                Dim n As Integer = I32()
                If n = -1 Then Return DBNull.Value
                Dim raw As Byte() = Bytes(n)
                If t = &H63 Then Return Encoding.Unicode.GetString(raw)
                If t = &H23 Then Return Encoding.GetEncoding(1252).GetString(raw)
                Return raw
            Case Else
                Throw New NotSupportedException("Parameter type 0x" & t.ToString("X2") & " is not supported by this server.")
        End Select
    End Function
End Class
