' Stand-in for Microsoft SQL Server: the TDS (tabular data stream) encoding it speaks to SqlClient.
' Only the part of MS-TDS 7.4 that System.Data.SqlClient (as in Mono 6.8) uses: packet framing,
' the tokens of a reply, and the data types of parameters and columns.
Imports System.Globalization
Imports System.IO
Imports System.Text

''' <summary>The TDS type of a column, a returned value or a received parameter.</summary>
Public Class TdsColumn
    Public Const INTN As Byte = &H26, BITN As Byte = &H68, FLTN As Byte = &H6D, DATETIMN As Byte = &H6F
    Public Const GUIDN As Byte = &H24, DECIMALN As Byte = &H6A, NVARCHAR As Byte = &HE7, VARBINARY As Byte = &HA5
    Public Const MAX As Integer = &HFFFF

    Public Name As String = ""
    Public Type As Byte
    Public Size As Integer      ' bytes; MAX for nvarchar(max)/varbinary(max)
    Public Scale As Byte

    Public Sub New(type As Byte, size As Integer, Optional scale As Byte = 0)
        Me.Type = type : Me.Size = size : Me.Scale = scale
    End Sub

    ''' <summary>The TDS type for a MariaDB column as MySqlConnector hands it over.</summary>
    Public Shared Function ForField(name As String, t As Type, columnSize As Integer, scale As Integer) As TdsColumn
        Dim c As TdsColumn
        If t Is GetType(Boolean) Then
            c = New TdsColumn(BITN, 1)
        ElseIf t Is GetType(SByte) OrElse t Is GetType(Byte) OrElse t Is GetType(Short) OrElse t Is GetType(UShort) OrElse t Is GetType(Integer) Then
            c = New TdsColumn(INTN, 4)
        ElseIf t Is GetType(UInteger) OrElse t Is GetType(Long) OrElse t Is GetType(ULong) Then
            c = New TdsColumn(INTN, 8)
        ElseIf t Is GetType(Single) OrElse t Is GetType(Double) Then
            c = New TdsColumn(FLTN, 8)
        ElseIf t Is GetType(Decimal) Then
            c = New TdsColumn(DECIMALN, 17, CByte(Math.Min(Math.Max(scale, 0), 28)))
        ElseIf t Is GetType(DateTime) OrElse t Is GetType(DateTimeOffset) Then
            c = New TdsColumn(DATETIMN, 8)
        ElseIf t Is GetType(Guid) Then
            c = New TdsColumn(GUIDN, 16)
        ElseIf t Is GetType(Byte()) Then
            c = New TdsColumn(VARBINARY, MAX)
        Else
            c = New TdsColumn(NVARCHAR, If(columnSize > 0 AndAlso columnSize <= 4000, columnSize * 2, MAX))
        End If
        c.Name = name
        Return c
    End Function

    ''' <summary>The type to answer an output parameter with: the family the client declared it in.</summary>
    Public Shared Function ForClientType(type As Byte, size As Integer, scale As Byte) As TdsColumn
        Select Case type
            Case &H30 : Return New TdsColumn(INTN, 1)
            Case &H34 : Return New TdsColumn(INTN, 2)
            Case &H38 : Return New TdsColumn(INTN, 4)
            Case &H7F : Return New TdsColumn(INTN, 8)
            Case INTN : Return New TdsColumn(INTN, size)
            Case &H32, BITN : Return New TdsColumn(BITN, 1)
            Case &H3B : Return New TdsColumn(FLTN, 4)
            Case &H3E : Return New TdsColumn(FLTN, 8)
            Case FLTN : Return New TdsColumn(FLTN, size)
            Case &H3A, &H3D, DATETIMN : Return New TdsColumn(DATETIMN, 8)
            Case &H3C, &H7A, &H6E : Return New TdsColumn(DECIMALN, 17, 4)
            Case DECIMALN, &H6C : Return New TdsColumn(DECIMALN, 17, scale)
            Case GUIDN : Return New TdsColumn(GUIDN, 16)
            Case NVARCHAR, &HEF : Return New TdsColumn(NVARCHAR, size)
            Case VARBINARY, &HAD, &H22 : Return New TdsColumn(VARBINARY, MAX)
            Case Else : Return New TdsColumn(NVARCHAR, MAX)
        End Select
    End Function
End Class

''' <summary>Reads the payload of a client message.</summary>
Public Class TdsReader
    Private ReadOnly mvarData As Byte()
    Public Pos As Integer

    Public Sub New(data As Byte())
        mvarData = data
    End Sub

    Public ReadOnly Property Remaining As Integer
        Get
            Return mvarData.Length - Pos
        End Get
    End Property

    Public Function Peek() As Byte
        Return mvarData(Pos)
    End Function

    Public Function Bytes(n As Integer) As Byte()
        Dim b(n - 1) As Byte
        Buffer.BlockCopy(mvarData, Pos, b, 0, n)
        Pos += n
        Return b
    End Function

    Public Function U8() As Byte
        Pos += 1
        Return mvarData(Pos - 1)
    End Function

    Public Function U16() As Integer
        Pos += 2
        Return BitConverter.ToUInt16(mvarData, Pos - 2)
    End Function

    Public Function I32() As Integer
        Pos += 4
        Return BitConverter.ToInt32(mvarData, Pos - 4)
    End Function

    Public Function I64() As Long
        Pos += 8
        Return BitConverter.ToInt64(mvarData, Pos - 8)
    End Function

    Public Function Unicode(chars As Integer) As String
        Pos += chars * 2
        Return Encoding.Unicode.GetString(mvarData, Pos - chars * 2, chars * 2)
    End Function

    Public Function BVarChar() As String
        Return Unicode(U8())
    End Function

    ''' <summary>Skips ALL_HEADERS (transaction descriptor etc.) at the start of a batch, RPC or TM request.</summary>
    Public Sub SkipAllHeaders()
        Pos += BitConverter.ToInt32(mvarData, Pos)
    End Sub

    ''' <summary>A partially length-prefixed value (the max types): null or the joined chunks.</summary>
    Private Function Plp() As Byte()
        If I64() = -1 Then Return Nothing
        Dim ms As New MemoryStream
        Do
            Dim n = I32()
            If n = 0 Then Exit Do
            ms.Write(mvarData, Pos, n)
            Pos += n
        Loop
        Return ms.ToArray()
    End Function

    ''' <summary>Reads TYPE_INFO and the value of an RPC parameter; col gets the declared type.</summary>
    Public Function TypedValue(ByRef col As TdsColumn) As Object
        Dim t = U8()
        col = New TdsColumn(t, 0)
        Select Case t
            Case &H1F : Return DBNull.Value
            Case &H30 : Return CInt(U8())
            Case &H32 : Return U8() <> 0
            Case &H34 : Return CInt(BitConverter.ToInt16(Bytes(2), 0))
            Case &H38 : Return I32()
            Case &H7F : Return I64()
            Case &H3B : Return CDbl(BitConverter.ToSingle(Bytes(4), 0))
            Case &H3E : Return BitConverter.ToDouble(Bytes(8), 0)
            Case &H3A, &H3C, &H3D, &H7A : Return Fixed(t, If(t = &H3D OrElse t = &H3C, 8, 4))
            Case TdsColumn.INTN, TdsColumn.BITN, TdsColumn.FLTN, &H6E, TdsColumn.DATETIMN, TdsColumn.GUIDN
                col.Size = U8()
                Dim n = U8()
                If n = 0 Then Return DBNull.Value
                Return Fixed(t, n)
            Case TdsColumn.DECIMALN, &H6C
                col.Size = U8() : U8() : col.Scale = U8()
                Dim n = U8()
                If n = 0 Then Return DBNull.Value
                Dim positive = U8() = 1
                Dim m = Bytes(n - 1)
                ReDim Preserve m(11)
                Return New Decimal(BitConverter.ToInt32(m, 0), BitConverter.ToInt32(m, 4), BitConverter.ToInt32(m, 8), Not positive, col.Scale)
            Case TdsColumn.VARBINARY, &HA7, &HAD, &HAF, TdsColumn.NVARCHAR, &HEF
                col.Size = U16()
                If t = &HA7 OrElse t = &HAF OrElse t = TdsColumn.NVARCHAR OrElse t = &HEF Then Pos += 5 ' collation
                Dim b As Byte()
                If col.Size = TdsColumn.MAX Then
                    b = Plp()
                Else
                    Dim n = U16()
                    b = If(n = &HFFFF, Nothing, Bytes(n))
                End If
                Return Decode(t, b)
            Case &H22, &H23, &H63 ' image, text, ntext
                col.Size = I32()
                If t <> &H22 Then Pos += 5
                Dim n = I32()
                Return Decode(t, If(n = -1, Nothing, Bytes(n)))
            Case Else
                ' Parameters of types such as date, time, datetime2, datetimeoffset, xml and
                ' table-valued parameters are refused here, though SQL Server accepts them.
                Throw New NotSupportedException("TDS type 0x" & Hex(t) & " is not supported by the stand-in")
        End Select
    End Function

    Private Function Fixed(t As Byte, n As Integer) As Object
        Select Case t
            Case TdsColumn.INTN
                Select Case n
                    Case 1 : Return CInt(U8())
                    Case 2 : Return CInt(BitConverter.ToInt16(Bytes(2), 0))
                    Case 4 : Return I32()
                    Case Else : Return I64()
                End Select
            Case TdsColumn.BITN : Return U8() <> 0
            Case TdsColumn.FLTN : Return If(n = 4, CDbl(BitConverter.ToSingle(Bytes(4), 0)), BitConverter.ToDouble(Bytes(8), 0))
            Case TdsColumn.GUIDN : Return New Guid(Bytes(16))
            Case &H3C, &H7A, &H6E ' money
                If n = 4 Then Return I32() / 10000D
                Dim hi As Long = I32()
                Dim lo As Long = BitConverter.ToUInt32(Bytes(4), 0)
                Return ((hi << 32) Or lo) / 10000D
            Case Else ' datetime, smalldatetime
                If n = 4 Then Return New DateTime(1900, 1, 1).AddDays(U16()).AddMinutes(U16())
                Dim days = I32()
                Return New DateTime(1900, 1, 1).AddDays(days).AddTicks(CLng(BitConverter.ToUInt32(Bytes(4), 0)) * TimeSpan.TicksPerSecond \ 300)
        End Select
    End Function

    Private Shared Function Decode(t As Byte, b As Byte()) As Object
        If b Is Nothing Then Return DBNull.Value
        Select Case t
            Case TdsColumn.NVARCHAR, &HEF, &H63 : Return Encoding.Unicode.GetString(b)
            ' Varchar and text are always read as code page 1252, ignoring the collation bytes
            ' skipped above, whereas SQL Server decodes them in the collation the client sent.
            Case &HA7, &HAF, &H23 : Return Encoding.GetEncoding(1252).GetString(b)
            Case Else : Return b
        End Select
    End Function
End Class

''' <summary>Builds the tokens of a reply to the client.</summary>
Public Class TdsWriter
    Public Const TOKEN_DONE As Byte = &HFD, TOKEN_DONEPROC As Byte = &HFE, TOKEN_DONEINPROC As Byte = &HFF
    Public Const DONE_MORE As Integer = &H1, DONE_ERROR As Integer = &H2, DONE_COUNT As Integer = &H10, DONE_ATTN As Integer = &H20
    ' SQL_Latin1_General_CP1_CI_AS
    Public Shared ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}
    Private Shared ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture

    Private ReadOnly mvarBuf As New MemoryStream

    Public Function ToArray() As Byte()
        Return mvarBuf.ToArray()
    End Function

    Public Sub Raw(b As Byte())
        mvarBuf.Write(b, 0, b.Length)
    End Sub

    Public Sub U8(v As Integer)
        mvarBuf.WriteByte(CByte(v And &HFF))
    End Sub

    Public Sub U16(v As Integer)
        U8(v) : U8(v >> 8)
    End Sub

    Public Sub I32(v As Integer)
        Raw(BitConverter.GetBytes(v))
    End Sub

    Public Sub I64(v As Long)
        Raw(BitConverter.GetBytes(v))
    End Sub

    Public Sub BVarChar(s As String)
        If s.Length > 255 Then s = s.Substring(0, 255)
        U8(s.Length) : Raw(Encoding.Unicode.GetBytes(s))
    End Sub

    Public Sub UsVarChar(s As String)
        U16(s.Length) : Raw(Encoding.Unicode.GetBytes(s))
    End Sub

    ''' <summary>A token with a USHORT length: the body is built by the caller on a writer of its own.</summary>
    Public Sub Token(tok As Byte, body As TdsWriter)
        Dim b = body.ToArray()
        U8(tok) : U16(b.Length) : Raw(b)
    End Sub

    Public Sub Done(tok As Byte, status As Integer, curCmd As Integer, count As Long)
        U8(tok) : U16(status) : U16(curCmd) : I64(count)
    End Sub

    Public Sub ErrorToken(number As Integer, cls As Integer, message As String)
        Dim b As New TdsWriter
        ' State and line number are always 1 and the server and procedure names are empty, whereas
        ' SQL Server sends the error's real state, its own server name and the procedure and line
        ' where the error arose.
        b.I32(number) : b.U8(1) : b.U8(cls) : b.UsVarChar(message) : b.BVarChar("") : b.BVarChar("") : b.I32(1)
        Token(&HAA, b)
    End Sub

    Public Sub EnvChange(type As Integer, newValue As String, oldValue As String)
        Dim b As New TdsWriter
        b.U8(type) : b.BVarChar(newValue) : b.BVarChar(oldValue)
        Token(&HE3, b)
    End Sub

    Public Sub EnvChange(type As Integer, newValue As Byte(), oldValue As Byte())
        Dim b As New TdsWriter
        b.U8(type) : b.U8(newValue.Length) : b.Raw(newValue) : b.U8(oldValue.Length) : b.Raw(oldValue)
        Token(&HE3, b)
    End Sub

    Public Sub LoginAck()
        Dim b As New TdsWriter
        ' The interface, the TDS version 7.4 and the server name and version bytes are fixed here,
        ' whereas SQL Server answers with its own version and the TDS version agreed at login.
        b.U8(1) : b.Raw({&H74, 0, 0, 4}) : b.BVarChar("Microsoft SQL Server") : b.Raw({11, 0, &H8, &H34})
        Token(&HAD, b)
    End Sub

    Public Sub ColMetadata(cols As IList(Of TdsColumn))
        U8(&H81) : U16(cols.Count)
        For Each c In cols
            ' Each column gets user type 0 and only the nullable flag, whereas SQL Server sets the
            ' identity, updatable and nullability flags for each column.
            I32(0) : U16(1) ' user type; flags: nullable
            TypeInfo(c)
            BVarChar(c.Name)
        Next
    End Sub

    Public Sub Row(cols As IList(Of TdsColumn), values As Object())
        U8(&HD1)
        For i = 0 To cols.Count - 1
            Value(cols(i), values(i))
        Next
    End Sub

    Public Sub ReturnValue(ordinal As Integer, name As String, c As TdsColumn, v As Object)
        U8(&HAC) : U16(ordinal) : BVarChar(name) : U8(1) : I32(0) : U16(1)
        TypeInfo(c)
        Value(c, v)
    End Sub

    Public Sub TypeInfo(c As TdsColumn)
        U8(c.Type)
        Select Case c.Type
            ' Length 17 and precision 38 are always written, whereas SQL Server sends the column's
            ' declared precision and the length that precision needs.
            Case TdsColumn.DECIMALN : U8(17) : U8(38) : U8(c.Scale)
            ' Every nvarchar column is described with this one fixed collation, whereas SQL Server
            ' sends each column's own.
            Case TdsColumn.NVARCHAR : U16(c.Size) : Raw(Collation)
            Case TdsColumn.VARBINARY : U16(c.Size)
            Case Else : U8(c.Size)
        End Select
    End Sub

    ''' <summary>Writes a value in the column's type, converting what MariaDB handed over.</summary>
    Public Sub Value(c As TdsColumn, v As Object)
        If v Is Nothing OrElse TypeOf v Is DBNull Then
            If c.Type = TdsColumn.NVARCHAR OrElse c.Type = TdsColumn.VARBINARY Then
                If c.Size = TdsColumn.MAX Then I64(-1) Else U16(&HFFFF)
            Else
                U8(0)
            End If
            Return
        End If
        Select Case c.Type
            Case TdsColumn.INTN
                U8(c.Size)
                Select Case c.Size
                    Case 1 : U8(Convert.ToByte(v, Inv))
                    Case 2 : U16(Convert.ToInt16(v, Inv))
                    Case 4 : I32(Convert.ToInt32(v, Inv))
                    Case Else : I64(Convert.ToInt64(v, Inv))
                End Select
            Case TdsColumn.BITN
                U8(1) : U8(If(TypeOf v Is String, If(CStr(v) = "0" OrElse CStr(v) = "", 0, 1), If(Convert.ToBoolean(v, Inv), 1, 0)))
            Case TdsColumn.FLTN
                U8(c.Size)
                If c.Size = 4 Then Raw(BitConverter.GetBytes(Convert.ToSingle(v, Inv))) Else Raw(BitConverter.GetBytes(Convert.ToDouble(v, Inv)))
            Case TdsColumn.DATETIMN
                Dim d As DateTime = If(TypeOf v Is DateTimeOffset, CType(v, DateTimeOffset).DateTime, Convert.ToDateTime(v, Inv))
                ' Dates before 1753 are moved to 1 January 1753, where SQL Server would report an
                ' out-of-range datetime instead.
                If d.Year < 1753 Then d = New DateTime(1753, 1, 1)
                Dim days = (d.Date - New DateTime(1900, 1, 1)).Days
                Dim ticks = CLng(Math.Round(d.TimeOfDay.Ticks * 300.0 / TimeSpan.TicksPerSecond))
                If ticks >= 300L * 86400 Then days += 1 : ticks = 0
                U8(8) : I32(days) : I32(CInt(ticks))
            Case TdsColumn.GUIDN
                Dim g As Guid = If(TypeOf v Is Guid, CType(v, Guid), If(TypeOf v Is Byte(), New Guid(CType(v, Byte())), New Guid(CStr(v))))
                U8(16) : Raw(g.ToByteArray())
            Case TdsColumn.DECIMALN
                Dim d = Decimal.Round(Convert.ToDecimal(v, Inv), c.Scale)
                Dim m = Math.Abs(d)
                For i = 1 To c.Scale
                    m *= 10D
                Next
                Dim bits = Decimal.GetBits(Decimal.Truncate(m))
                U8(17) : U8(If(d < 0, 0, 1)) : I32(bits(0)) : I32(bits(1)) : I32(bits(2)) : I32(0)
            Case Else ' nvarchar, varbinary
                Dim b As Byte()
                If c.Type = TdsColumn.VARBINARY Then
                    b = If(TypeOf v Is Byte(), CType(v, Byte()), Encoding.UTF8.GetBytes(Convert.ToString(v, Inv)))
                Else
                    b = Encoding.Unicode.GetBytes(If(TypeOf v Is DateTime, CDate(v).ToString("yyyy-MM-dd HH:mm:ss", Inv), Convert.ToString(v, Inv)))
                End If
                If c.Size = TdsColumn.MAX Then
                    I64(b.Length)
                    If b.Length > 0 Then I32(b.Length) : Raw(b)
                    I32(0)
                Else
                    U16(b.Length) : Raw(b)
                End If
        End Select
    End Sub
End Class
