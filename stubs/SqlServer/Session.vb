' Stand-in for Microsoft SQL Server: one client connection, served by a MariaDB session of its own.
' Login, SQL batches, RPC (sp_executesql and stored procedures by name), transaction-manager requests
' and attention, answered in TDS; T-SQL is mapped only where the product's code sends it.
Imports System.IO
Imports System.Linq
Imports System.Net.Sockets
Imports System.Text
Imports System.Text.RegularExpressions
Imports MySqlConnector

''' <summary>A parameter of an RPC request.</summary>
Public Class RpcParam
    Public Name As String
    Public Status As Byte      ' 1: output (by reference)
    Public Type As TdsColumn
    Public Value As Object
End Class

Public Class Session
    Private Const MSG_BATCH As Byte = 1, MSG_RPC As Byte = 3, ATTENTION As Byte = 6, TRANSMGR As Byte = &HE
    Private Const LOGIN7 As Byte = &H10, PRELOGIN As Byte = &H12, REPLY As Byte = 4

    Private ReadOnly mvarClient As TcpClient
    Private ReadOnly mvarStream As NetworkStream
    Private ReadOnly mvarSpid As Integer
    Private mvarPacketSize As Integer = 4096
    Private mvarDb As MySqlConnection
    Private mvarLoginDatabase As String = ""
    Private mvarDatabase As String = ""
    Private mvarTran As Long
    Private mvarTranCount As Long
    ' Procedure name -> its parameters {name, mode}, read once per session from information_schema.
    Private ReadOnly mvarProcs As New Dictionary(Of String, List(Of String()))(StringComparer.OrdinalIgnoreCase)

    Public Sub New(client As TcpClient, spid As Integer)
        mvarClient = client
        mvarStream = client.GetStream()
        mvarSpid = spid
    End Sub

    Public Sub Run()
        Try
            Dim type As Byte, status As Byte, data As Byte() = Nothing
            Do While ReadMessage(type, status, data)
                Dim w As New TdsWriter
                Select Case type
                    Case PRELOGIN
                        ' version 11.0.2100, encryption not supported, instance ok, no MARS
                        w.Raw({0, 0, 21, 0, 6, 1, 0, 27, 0, 1, 2, 0, 28, 0, 1, 4, 0, 29, 0, 1, &HFF,
                               11, 0, &H8, &H34, 0, 0, 2, 0, 0})
                    Case LOGIN7
                        Dim size = Login(data, w)
                        Send(w)
                        If size = 0 Then Exit Do
                        mvarPacketSize = size
                        Continue Do
                    Case ATTENTION
                        ' Nothing is cancelled here, because each request is fully answered before
                        ' the next message is read. SQL Server, by contrast, stops the batch that
                        ' is running.
                        w.Done(TdsWriter.TOKEN_DONE, TdsWriter.DONE_ATTN, 0, 0)
                    Case MSG_BATCH, MSG_RPC, TRANSMGR
                        If mvarDb Is Nothing Then Exit Do
                        If (status And &H18) <> 0 Then ResetSession((status And &H10) = 0, w)
                        If type = MSG_BATCH Then
                            Batch(data, w)
                        ElseIf type = MSG_RPC Then
                            Rpc(data, w)
                        Else
                            TransactionRequest(data, w)
                        End If
                    Case Else
                        Exit Do
                End Select
                Send(w)
            Loop
        Catch ex As Exception
            Console.Error.WriteLine("spid " & mvarSpid & ": " & ex.Message)
        Finally
            If mvarDb IsNot Nothing Then mvarDb.Dispose()
            mvarClient.Close()
        End Try
    End Sub

#Region "Packets"
    ''' <summary>Reads one message, all its packets joined; False when the client has gone.</summary>
    Private Function ReadMessage(ByRef type As Byte, ByRef status As Byte, ByRef data As Byte()) As Boolean
        Dim ms As New MemoryStream
        Dim header(7) As Byte
        Dim first = True
        Do
            If Not ReadExact(header) Then Return False
            If first Then type = header(0) : status = header(1) : first = False
            Dim body(header(2) * 256 + header(3) - 9) As Byte
            If Not ReadExact(body) Then Return False
            ms.Write(body, 0, body.Length)
        Loop Until (header(1) And 1) <> 0
        data = ms.ToArray()
        Return True
    End Function

    Private Function ReadExact(buf As Byte()) As Boolean
        Dim got = 0
        While got < buf.Length
            Dim n = mvarStream.Read(buf, got, buf.Length - got)
            If n <= 0 Then Return False
            got += n
        End While
        Return True
    End Function

    ''' <summary>Sends a reply, cut into packets of the negotiated size.</summary>
    Private Sub Send(w As TdsWriter)
        Dim payload = w.ToArray()
        Dim off = 0, id = 1
        Do
            Dim n = Math.Min(mvarPacketSize - 8, payload.Length - off)
            Dim last = off + n >= payload.Length
            Dim pkt(n + 7) As Byte
            pkt(0) = REPLY : pkt(1) = If(last, 1, 0)
            pkt(2) = (n + 8) >> 8 : pkt(3) = (n + 8) And &HFF
            pkt(4) = (mvarSpid >> 8) And &HFF : pkt(5) = mvarSpid And &HFF : pkt(6) = id And &HFF
            Buffer.BlockCopy(payload, off, pkt, 8, n)
            mvarStream.Write(pkt, 0, pkt.Length)
            off += n : id += 1
            If last Then Exit Do
        Loop
    End Sub
#End Region

#Region "Login and session"
    ''' <summary>Opens the MariaDB session with the LOGIN7 user, password and database; returns the packet size, 0 if refused.</summary>
    Private Function Login(data As Byte(), w As TdsWriter) As Integer
        Dim size = BitConverter.ToInt32(data, 8)
        Dim user = LoginField(data, 40, False), password = LoginField(data, 44, True), db = LoginField(data, 68, False)
        Try
            mvarDb = Program.MariaDbConnection(user, password, db)
            mvarDb.Open()
            Exec("SET sql_mode='MSSQL'")
        Catch ex As Exception
            If mvarDb IsNot Nothing Then mvarDb.Dispose()
            mvarDb = Nothing
            w.ErrorToken(18456, 14, "Login failed for user '" & user & "'. " & ex.Message)
            w.Done(TdsWriter.TOKEN_DONE, TdsWriter.DONE_ERROR, 0, 0)
            Return 0
        End Try
        mvarLoginDatabase = db
        mvarDatabase = db
        If db <> "" Then w.EnvChange(1, db, "master")
        w.EnvChange(7, TdsWriter.Collation, New Byte() {})
        w.LoginAck()
        size = If(size = 0, 4096, Math.Min(Math.Max(size, 512), 32767))
        w.EnvChange(4, CStr(size), "4096")
        w.Done(TdsWriter.TOKEN_DONE, 0, 0, 0)
        Return size
    End Function

    ''' <summary>A UCS-2 field of LOGIN7 (offset and length in characters at pos); the password is unscrambled.</summary>
    Private Shared Function LoginField(data As Byte(), pos As Integer, isPassword As Boolean) As String
        Dim off = BitConverter.ToUInt16(data, pos), len = BitConverter.ToUInt16(data, pos + 2) * 2
        Dim b(len - 1) As Byte
        Buffer.BlockCopy(data, off, b, 0, len)
        If isPassword Then
            For i = 0 To len - 1
                Dim x = b(i) Xor &HA5
                b(i) = ((x << 4) Or (x >> 4)) And &HFF
            Next
        End If
        Return Encoding.Unicode.GetString(b)
    End Function

    ''' <summary>The pool hands the connection to a new user: roll back (unless told to keep the transaction), back to the login database.</summary>
    Private Sub ResetSession(rollback As Boolean, w As TdsWriter)
        ' Only the transaction and the database are reset. SQL Server's connection reset also
        ' drops temporary tables and restores the session's SET options.
        If rollback Then Exec("ROLLBACK") : mvarTran = 0
        If mvarLoginDatabase <> "" AndAlso mvarDatabase <> mvarLoginDatabase Then
            Exec("USE `" & mvarLoginDatabase & "`")
            mvarDatabase = mvarLoginDatabase
        End If
        w.EnvChange(18, New Byte() {}, New Byte() {})
    End Sub

    Private Sub Exec(sql As String)
        Using cmd As New MySqlCommand(sql, mvarDb)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>A MariaDB error (or any other) as a TDS error, so SqlClient raises SqlException.</summary>
    Private Sub Fail(w As TdsWriter, ex As Exception, doneToken As Byte)
        Dim mariaEx = TryCast(ex, MySqlException)
        Console.Error.WriteLine("spid " & mvarSpid & ": " & ex.Message)
        ' SqlException.Number carries MariaDB's error number, or 50000, and never the number SQL
        ' Server would raise for the same fault.
        w.ErrorToken(If(mariaEx IsNot Nothing AndAlso mariaEx.Number > 0, mariaEx.Number, 50000), 16, ex.Message)
        w.Done(doneToken, TdsWriter.DONE_ERROR, 0, 0)
    End Sub
#End Region

#Region "Requests"
    Private Sub Batch(data As Byte(), w As TdsWriter)
        Dim r As New TdsReader(data)
        r.SkipAllHeaders()
        Try
            Dim affected = Execute(r.Unicode(r.Remaining \ 2), New List(Of RpcParam), w, TdsWriter.TOKEN_DONE)
            w.Done(TdsWriter.TOKEN_DONE, If(affected >= 0, TdsWriter.DONE_COUNT, 0), 0, Math.Max(affected, 0))
        Catch ex As Exception
            Fail(w, ex, TdsWriter.TOKEN_DONE)
        End Try
    End Sub

    Private Sub Rpc(data As Byte(), w As TdsWriter)
        Dim r As New TdsReader(data)
        r.SkipAllHeaders()
        Do While r.Remaining > 0
            Try
                Dim name = "", procId = 0
                Dim n = r.U16()
                If n = &HFFFF Then procId = r.U16() Else name = r.Unicode(n)
                r.U16() ' option flags
                Dim params As New List(Of RpcParam)
                Do While r.Remaining > 0 AndAlso r.Peek() <> &H80 AndAlso r.Peek() < &HFE
                    Dim p As New RpcParam With {.Name = r.BVarChar(), .Status = r.U8()}
                    p.Value = r.TypedValue(p.Type)
                    params.Add(p)
                Loop
                If r.Remaining > 0 Then r.U8() ' batch separator
                Dim more = If(r.Remaining > 0, TdsWriter.DONE_MORE, 0)
                Dim affected As Long
                If procId = 10 OrElse name.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase) Then
                    ' The declaration string in the second parameter is skipped, so values reach
                    ' MariaDB as sent. SQL Server parses it and converts each value to its
                    ' declared type.
                    affected = Execute(CStr(params(0).Value), params.Skip(2).ToList(), w, TdsWriter.TOKEN_DONEINPROC)
                ElseIf procId <> 0 Then
                    Throw New NotSupportedException("RPC procedure id " & procId & " is not supported by the stand-in")
                Else
                    affected = CallProcedure(name, params, w)
                End If
                w.Done(TdsWriter.TOKEN_DONEPROC, more Or If(affected >= 0, TdsWriter.DONE_COUNT, 0), 0, Math.Max(affected, 0))
            Catch ex As Exception
                Fail(w, ex, TdsWriter.TOKEN_DONEPROC)
                Exit Do
            End Try
        Loop
    End Sub

    ''' <summary>Begin, commit and rollback of SqlConnection.BeginTransaction / SqlTransaction.</summary>
    Private Sub TransactionRequest(data As Byte(), w As TdsWriter)
        Dim r As New TdsReader(data)
        r.SkipAllHeaders()
        Try
            ' Only begin, commit and rollback are served: the isolation level sent with a begin is
            ' ignored, and save points are refused. MariaDB's START TRANSACTION also commits an
            ' open transaction, whereas SQL Server nests it.
            Select Case r.U16()
                Case 5 ' begin
                    Exec("START TRANSACTION")
                    mvarTranCount += 1
                    mvarTran = mvarTranCount
                    w.EnvChange(8, BitConverter.GetBytes(mvarTran), New Byte() {})
                Case 7 ' commit
                    Exec("COMMIT")
                    w.EnvChange(9, New Byte() {}, BitConverter.GetBytes(mvarTran))
                    mvarTran = 0
                Case 8 ' rollback
                    Exec("ROLLBACK")
                    w.EnvChange(10, New Byte() {}, BitConverter.GetBytes(mvarTran))
                    mvarTran = 0
                Case Else
                    Throw New NotSupportedException("This transaction request is not supported by the stand-in")
            End Select
            w.Done(TdsWriter.TOKEN_DONE, 0, 0, 0)
        Catch ex As Exception
            Fail(w, ex, TdsWriter.TOKEN_DONE)
        End Try
    End Sub
#End Region

#Region "Statements and procedures"
    ''' <summary>Runs T-SQL text (a batch or sp_executesql's statement) with its @parameters; returns the rows affected, -1 if none.</summary>
    Private Function Execute(sql As String, params As List(Of RpcParam), w As TdsWriter, doneToken As Byte) As Long
        ' SQL Server's login/user/group administration has nothing to do here: MariaDB's accounts are set up apart.
        If Regex.IsMatch(sql, "^\s*(exec(ute)?\s+)?([\w\[\]]+\.)*sp_add(login|user|group)\b", RegexOptions.IgnoreCase) Then Return -1
        Dim m = Regex.Match(sql, "^\s*use\s+\[?(\w+)\]?\s*;?\s*$", RegexOptions.IgnoreCase)
        If m.Success Then
            Dim db = m.Groups(1).Value
            ' There is no master database in MariaDB: the session stays where it is.
            If Not db.Equals("master", StringComparison.OrdinalIgnoreCase) AndAlso Not db.Equals(mvarDatabase, StringComparison.OrdinalIgnoreCase) Then
                Exec("USE `" & db & "`")
                w.EnvChange(1, db, mvarDatabase)
                mvarDatabase = db
            End If
            Return -1
        End If
        Using cmd As New MySqlCommand(MapSql(sql), mvarDb)
            For Each p In params
                cmd.Parameters.AddWithValue(p.Name, p.Value)
            Next
            Return Results(cmd, w, doneToken, False, Nothing)
        End Using
    End Function

    ''' <summary>The T-SQL the code sends that MariaDB (in MSSQL mode) does not take.</summary>
    Private Shared Function MapSql(sql As String) As String
        ' Only these rewrites are made; any other T-SQL goes to MariaDB unchanged.
        sql = Regex.Replace(sql, "\bgetdate\s*\(\s*\)", "NOW()", RegexOptions.IgnoreCase)
        sql = Regex.Replace(sql, "@@identity\b", "LAST_INSERT_ID()", RegexOptions.IgnoreCase)
        sql = Regex.Replace(sql, "(\[dbo\]|\bdbo)\.", "", RegexOptions.IgnoreCase)
        Dim m = Regex.Match(sql, "^(\s*select\s+(?:distinct\s+)?)top\s*\(?\s*(\d+)\s*\)?\s", RegexOptions.IgnoreCase)
        If m.Success Then sql = m.Groups(1).Value & sql.Substring(m.Length).TrimEnd().TrimEnd(";"c) & " LIMIT " & m.Groups(2).Value
        Return sql
    End Function

    ''' <summary>Calls a MariaDB procedure: the client's parameters matched by name (@mvarID to mvarID), the
    ''' procedure's others NULL; then its OUT/INOUT values as RETURNVALUE and return status 0.</summary>
    Private Function CallProcedure(name As String, params As List(Of RpcParam), w As TdsWriter) As Long
        name = name.Replace("[", "").Replace("]", "")
        ' The owner or schema part of the name is dropped, so the procedure is looked up in the
        ' session's current database only.
        name = name.Substring(name.LastIndexOf("."c) + 1)
        ' MariaDB names are at most 64 characters: a longer procedure name stands for its first 64.
        If name.Length > 64 Then name = name.Substring(0, 64)
        Dim procParams = ProcedureParameters(name)
        Dim sql As New StringBuilder, args As New List(Of String), outs As New List(Of Integer)
        Dim outRow As Object() = Nothing
        Dim affected As Long
        Using cmd As New MySqlCommand("", mvarDb)
            For i = 0 To procParams.Count - 1
                Dim pname = procParams(i)(0)
                Dim sentParam = params.Find(Function(p) p.Name.TrimStart("@"c).Equals(pname, StringComparison.OrdinalIgnoreCase))
                ' A parameter the client did not send becomes NULL. SQL Server would instead use
                ' the procedure's declared default, or raise an error when there is none.
                cmd.Parameters.AddWithValue("@p" & i, If(sentParam Is Nothing, DBNull.Value, sentParam.Value))
                If procParams(i)(1) = "IN" Then
                    args.Add("@p" & i)
                Else
                    sql.Append("SET @_o" & i & " = @p" & i & "; ")
                    args.Add("@_o" & i)
                    outs.Add(i)
                End If
            Next
            sql.Append("CALL `" & name.Replace("`", "``") & "`(" & String.Join(", ", args) & ")")
            If outs.Count > 0 Then sql.Append("; SELECT " & String.Join(", ", outs.Select(Function(i) "@_o" & i)))
            cmd.CommandText = sql.ToString()
            affected = Results(cmd, w, TdsWriter.TOKEN_DONEINPROC, outs.Count > 0, outRow)
        End Using
        ' The return status is always 0, whatever the procedure returns; SQL Server sends the
        ' procedure's RETURN value.
        w.U8(&H79) : w.I32(0) ' RETURNSTATUS
        For k = 0 To outs.Count - 1
            Dim pname = procParams(outs(k))(0)
            Dim ci = params.FindIndex(Function(p) (p.Status And 1) <> 0 AndAlso p.Name.TrimStart("@"c).Equals(pname, StringComparison.OrdinalIgnoreCase))
            If ci >= 0 Then
                Dim t = params(ci).Type
                w.ReturnValue(ci, params(ci).Name, TdsColumn.ForClientType(t.Type, t.Size, t.Scale), If(outRow Is Nothing, DBNull.Value, outRow(k)))
            End If
        Next
        Return affected
    End Function

    Private Function ProcedureParameters(name As String) As List(Of String())
        Dim list As List(Of String()) = Nothing
        If mvarProcs.TryGetValue(mvarDatabase & "." & name, list) Then Return list
        list = New List(Of String())
        Using cmd As New MySqlCommand("SELECT PARAMETER_NAME, PARAMETER_MODE FROM information_schema.PARAMETERS " &
                                      "WHERE SPECIFIC_SCHEMA = DATABASE() AND SPECIFIC_NAME = @n AND ROUTINE_TYPE = 'PROCEDURE' " &
                                      "AND ORDINAL_POSITION > 0 ORDER BY ORDINAL_POSITION", mvarDb)
            cmd.Parameters.AddWithValue("@n", name)
            Using rdr = cmd.ExecuteReader()
                While rdr.Read()
                    list.Add({rdr.GetString(0), rdr.GetString(1)})
                End While
            End Using
        End Using
        If list.Count > 0 Then mvarProcs(mvarDatabase & "." & name) = list
        Return list
    End Function

    ''' <summary>Runs a command and writes each result set (COLMETADATA, ROWs, DONE); with hasOuts the
    ''' last one holds a procedure's output values and goes to outRow instead. Returns the rows affected.</summary>
    Private Function Results(cmd As MySqlCommand, w As TdsWriter, doneToken As Byte, hasOuts As Boolean, ByRef outRow As Object()) As Long
        Dim sets As New List(Of KeyValuePair(Of List(Of TdsColumn), List(Of Object())))
        Dim affected As Long
        Using rdr = cmd.ExecuteReader()
            Do
                If rdr.FieldCount > 0 Then
                    Dim schema = rdr.GetSchemaTable()
                    Dim cols As New List(Of TdsColumn)
                    For i = 0 To rdr.FieldCount - 1
                        Dim s = schema.Rows(i)
                        cols.Add(TdsColumn.ForField(rdr.GetName(i), rdr.GetFieldType(i), ToInt(s("ColumnSize")), ToInt(s("NumericScale"))))
                    Next
                    Dim rows As New List(Of Object())
                    While rdr.Read()
                        Dim values(rdr.FieldCount - 1) As Object
                        rdr.GetValues(values)
                        rows.Add(values)
                    End While
                    sets.Add(New KeyValuePair(Of List(Of TdsColumn), List(Of Object()))(cols, rows))
                End If
            Loop While rdr.NextResult()
            affected = rdr.RecordsAffected
        End Using
        If hasOuts AndAlso sets.Count > 0 Then
            Dim last = sets(sets.Count - 1).Value
            If last.Count > 0 Then outRow = last(0)
            sets.RemoveAt(sets.Count - 1)
        End If
        For Each s In sets
            w.ColMetadata(s.Key)
            For Each row In s.Value
                w.Row(s.Key, row)
            Next
            w.Done(doneToken, TdsWriter.DONE_MORE Or TdsWriter.DONE_COUNT, &HC1, s.Value.Count)
        Next
        Return affected
    End Function

    Private Shared Function ToInt(v As Object) As Integer
        If v Is Nothing OrElse TypeOf v Is DBNull Then Return 0
        Return CInt(Math.Min(Convert.ToInt64(v), Integer.MaxValue))
    End Function
#End Region
End Class
