' SqlServer: a stand-in for Microsoft SQL Server, for running and testing FeedBackMechanism where
' no SQL Server can be had. It is a small replacement that speaks the part of TDS 7.4 (MS-TDS) that
' the program's System.Data.SqlClient uses (PRELOGIN, LOGIN7, SQL batches, RPC calls of
' sp_executesql and of stored procedures, attention) and hands every statement to PostgreSQL
' through Npgsql. Results come back as TDS result sets; PostgreSQL errors come back as TDS errors.
'
' Start: dotnet SqlServer.dll ["Npgsql connection string"]   (or set PG_CONN). Listens on 127.0.0.1:1433.

Module Program
    Const PacketSize As Integer = 4096
    ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34} ' LCID 0x0409, CI_AS, sort id 52 (code page 1252)
    ReadOnly Inv As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture
    Dim PgConn As String
    Dim NextSpid As Integer = 50

    Sub Main(args As String())
        PgConn = If(args.Length > 0, args(0), Environment.GetEnvironmentVariable("PG_CONN"))
        If String.IsNullOrEmpty(PgConn) Then PgConn = "Host=127.0.0.1;Username=feedback;Password=feedback;Database=feedback"
        Setup()
        Dim listener As New TcpListener(IPAddress.Loopback, 1433)
        listener.Start()
        Console.WriteLine("listening")
        Do
            Dim client = listener.AcceptTcpClient()
            Dim t As New Thread(AddressOf Serve) With {.IsBackground = True}
            t.Start(client)
        Loop
    End Sub

    ' T-SQL joins strings with "+": give PostgreSQL a text + text operator (idempotent).
    Sub Setup()
        Using pg As New NpgsqlConnection(PgConn)
            pg.Open()
            Using cmd As New NpgsqlCommand(
                "CREATE OR REPLACE FUNCTION tsql_concat(text, text) RETURNS text LANGUAGE sql IMMUTABLE AS 'SELECT $1 || $2';" &
                "DO $do$ BEGIN IF NOT EXISTS (SELECT 1 FROM pg_operator WHERE oprname = '+' " &
                "AND oprleft = 'text'::regtype AND oprright = 'text'::regtype) THEN " &
                "CREATE OPERATOR + (LEFTARG = text, RIGHTARG = text, FUNCTION = tsql_concat); END IF; END $do$;", pg)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ' ---------------------------------------------------------------- packets

    Function ReadFull(s As Stream, buf As Byte(), n As Integer) As Boolean
        Dim got = 0
        While got < n
            Dim k = s.Read(buf, got, n - got)
            If k <= 0 Then Return False
            got += k
        End While
        Return True
    End Function

    ' Reads one message (packets up to the one with EOM). Returns Nothing when the client has gone.
    Function ReadMessage(s As Stream, ByRef type As Integer) As Byte()
        Dim msg As New MemoryStream()
        Dim hdr(7) As Byte
        Do
            If Not ReadFull(s, hdr, 8) Then Return Nothing
            type = hdr(0)
            Dim len = (CInt(hdr(2)) << 8) Or hdr(3)
            Dim body(len - 9) As Byte
            If len > 8 AndAlso Not ReadFull(s, body, len - 8) Then Return Nothing
            msg.Write(body, 0, len - 8)
            ' status bit 0x01 = end of message; 0x08/0x10 (reset connection) are ignored
            If (hdr(1) And 1) = 1 Then Return msg.ToArray()
        Loop
    End Function

    Sub SendMessage(s As Stream, type As Byte, data As Byte(), spid As Integer)
        Dim pos = 0, id = 1
        Do
            Dim n = Math.Min(PacketSize - 8, data.Length - pos)
            Dim last = pos + n >= data.Length
            Dim pkt(n + 7) As Byte
            pkt(0) = type : pkt(1) = CByte(If(last, 1, 0))
            pkt(2) = CByte((n + 8) >> 8) : pkt(3) = CByte((n + 8) And &HFF)
            pkt(4) = CByte((spid >> 8) And &HFF) : pkt(5) = CByte(spid And &HFF)
            pkt(6) = CByte(id And &HFF) : pkt(7) = 0
            Array.Copy(data, pos, pkt, 8, n)
            s.Write(pkt, 0, pkt.Length)
            pos += n : id += 1
            If last Then Exit Do
        Loop
        s.Flush()
    End Sub

    ' ---------------------------------------------------------------- connection

    Sub Serve(o As Object)
        Dim client = DirectCast(o, TcpClient)
        Dim spid = Interlocked.Increment(NextSpid)
        Dim pg As NpgsqlConnection = Nothing
        Try
            client.NoDelay = True
            Dim s = client.GetStream()
            Do
                Dim type As Integer
                Dim data = ReadMessage(s, type)
                If data Is Nothing Then Exit Do
                Dim m As New MemoryStream()
                Dim w As New BinaryWriter(m)
                Select Case type
                    Case &H12 : PreLogin(w)
                    Case &H10
                        Try
                            pg = New NpgsqlConnection(PgConn)
                            pg.Open()
                            LoginAck(w, data)
                        Catch ex As Exception
                            ErrorToken(w, ex, "")
                            Done(w, &HFD, 2, 0, 0)
                        End Try
                    Case &H1 : Batch(w, data, pg)
                    Case &H3 : Rpc(w, data, pg)
                    ' This stub only acknowledges the attention and cancels nothing, because each
                    ' message is answered in full before the next one is read; SQL Server stops
                    ' the running batch.
                    Case &H6 : Done(w, &HFD, &H20, 0, 0) ' attention: acknowledge with DONE_ATTN
                    Case Else
                        ErrorToken(w, New NotSupportedException("The SQL Server stand-in does not handle TDS messages of type 0x" & type.ToString("X2") & "."), "")
                        Done(w, &HFD, 2, 0, 0)
                End Select
                w.Flush()
                SendMessage(s, 4, m.ToArray(), spid)
            Loop
        Catch ex As Exception ' the client went away or sent something unreadable: drop this connection only
        Finally
            If pg IsNot Nothing Then pg.Dispose()
            client.Close()
        End Try
    End Sub

    Sub PreLogin(w As BinaryWriter)
        ' option table: token, big-endian offset, big-endian length; then the data
        Dim opts = {New Byte() {&HF, 0, &H7, &HD0, 0, 0}, New Byte() {2}, New Byte() {0}, New Byte() {0, 0, 0, 1}, New Byte() {0}}
        Dim off = opts.Length * 5 + 1
        For i = 0 To opts.Length - 1
            w.Write(CByte(i)) : w.Write(CByte(off >> 8)) : w.Write(CByte(off And &HFF))
            w.Write(CByte(0)) : w.Write(CByte(opts(i).Length))
            off += opts(i).Length
        Next
        w.Write(CByte(&HFF))
        For Each d In opts : w.Write(d) : Next
    End Sub

    ''' <summary>
    ''' Accepts any user name and password and reads only the requested database from LOGIN7; SQL
    ''' Server checks the login and rejects bad credentials.
    ''' </summary>
    Sub LoginAck(w As BinaryWriter, login As Byte())
        Dim ib = BitConverter.ToUInt16(login, 68), cch = BitConverter.ToUInt16(login, 70)
        Dim db = If(cch > 0, Encoding.Unicode.GetString(login, ib, cch * 2), "master")
        EnvChange(w, 1, BVar(db), BVar("master"))
        EnvChange(w, 7, {CByte(5)}.Concat(Collation).ToArray(), {CByte(0)})
        EnvChange(w, 2, BVar("us_english"), BVar(""))
        ' The packet size reported is always 4096, whatever LOGIN7 asked for; SQL Server agrees to
        ' the size that the client requests.
        EnvChange(w, 4, BVar(PacketSize.ToString()), BVar(PacketSize.ToString()))
        Dim body = New Byte() {1, &H74, 0, 0, &H4}.Concat(BVar("Microsoft SQL Server")).Concat({CByte(15), CByte(0), CByte(&H7), CByte(&HD0)}).ToArray()
        w.Write(CByte(&HAD)) : w.Write(CUShort(body.Length)) : w.Write(body)
        Done(w, &HFD, 0, 0, 0)
    End Sub

    ' ---------------------------------------------------------------- tokens

    Function BVar(s As String) As Byte()
        If s.Length > 255 Then s = s.Substring(0, 255)
        Return {CByte(s.Length)}.Concat(Encoding.Unicode.GetBytes(s)).ToArray()
    End Function

    Sub EnvChange(w As BinaryWriter, type As Byte, newValue As Byte(), oldValue As Byte())
        w.Write(CByte(&HE3)) : w.Write(CUShort(1 + newValue.Length + oldValue.Length))
        w.Write(type) : w.Write(newValue) : w.Write(oldValue)
    End Sub

    ' token: &HFD DONE, &HFE DONEPROC, &HFF DONEINPROC. status: 1 MORE, 2 ERROR, &H10 COUNT, &H20 ATTN
    Sub Done(w As BinaryWriter, token As Byte, status As Integer, curCmd As Integer, count As Long)
        w.Write(token) : w.Write(CUShort(status)) : w.Write(CUShort(curCmd)) : w.Write(CULng(count))
    End Sub

    Sub ErrorToken(w As BinaryWriter, ex As Exception, proc As String)
        Dim msg = If(TypeOf ex Is PostgresException, DirectCast(ex, PostgresException).MessageText, ex.Message)
        If msg.Length > 4000 Then msg = msg.Substring(0, 4000)
        Dim b As New MemoryStream()
        Dim bw As New BinaryWriter(b)
        ' Every error goes out as number 50000, state 1, severity 16, whatever failed; SQL Server
        ' gives each error its own number and severity.
        bw.Write(50000) : bw.Write(CByte(1)) : bw.Write(CByte(16))
        bw.Write(CUShort(msg.Length)) : bw.Write(Encoding.Unicode.GetBytes(msg))
        bw.Write(BVar("SqlServer")) : bw.Write(BVar(If(proc, ""))) : bw.Write(1)
        bw.Flush()
        w.Write(CByte(&HAA)) : w.Write(CUShort(b.Length)) : w.Write(b.ToArray())
    End Sub

    ' ---------------------------------------------------------------- requests

    Class Reader
        Public B As Byte(), P As Integer
        Sub New(data As Byte())
            B = data
            P = CInt(BitConverter.ToUInt32(B, 0)) ' skip ALL_HEADERS: its first DWORD is its total length
        End Sub
        Function U8() As Integer
            P += 1 : Return B(P - 1)
        End Function
        Function U16() As Integer
            P += 2 : Return BitConverter.ToUInt16(B, P - 2)
        End Function
        Function I32() As Integer
            P += 4 : Return BitConverter.ToInt32(B, P - 4)
        End Function
        Function Bytes(n As Integer) As Byte()
            Dim r(n - 1) As Byte
            Array.Copy(B, P, r, 0, n) : P += n
            Return r
        End Function
        Function Ucs(chars As Integer) As String
            P += chars * 2 : Return Encoding.Unicode.GetString(B, P - chars * 2, chars * 2)
        End Function
        ' PLP body: ULONGLONG total length (all FF = NULL), chunks of ULONG length + data, ULONG 0
        Function Plp() As Byte()
            Dim total = BitConverter.ToUInt64(B, P) : P += 8
            If total = ULong.MaxValue Then Return Nothing
            Dim m As New MemoryStream()
            Do
                Dim n = I32()
                If n = 0 Then Return m.ToArray()
                m.Write(B, P, n) : P += n
            Loop
        End Function
    End Class

    ' One RPC parameter value (TYPE_INFO + value); DBNull.Value for NULL.
    Function ReadValue(r As Reader) As Object
        Dim t = r.U8()
        Select Case t
            Case &HE7, &HEF, &HA7, &HAF ' NVARCHAR, NCHAR, BIGVARCHAR, BIGCHAR
                Dim maxLen = r.U16() : r.P += 5 ' collation
                Dim data As Byte()
                If maxLen = &HFFFF Then
                    data = r.Plp()
                Else
                    Dim n = r.U16()
                    data = If(n = &HFFFF, Nothing, r.Bytes(n))
                End If
                If data Is Nothing Then Return DBNull.Value
                Return If(t = &HE7 OrElse t = &HEF, Encoding.Unicode, Encoding.Latin1).GetString(data)
            Case &H63, &H23 ' NTEXT, TEXT
                r.I32() : r.P += 5
                Dim n = r.I32()
                If n = -1 Then Return DBNull.Value
                Return If(t = &H63, Encoding.Unicode, Encoding.Latin1).GetString(r.Bytes(n))
            Case &H26 ' INTN
                r.U8()
                Select Case r.U8()
                    Case 0 : Return DBNull.Value
                    Case 1 : Return r.U8()
                    Case 2 : Return BitConverter.ToInt16(r.Bytes(2), 0)
                    Case 4 : Return r.I32()
                    Case Else : Return BitConverter.ToInt64(r.Bytes(8), 0)
                End Select
            Case &H38 ' INT4
                Return r.I32()
            Case &H68 ' BITN
                r.U8()
                If r.U8() = 0 Then Return DBNull.Value
                Return r.U8() <> 0
            Case &H6F ' DATETIMN
                r.U8()
                Select Case r.U8()
                    Case 0 : Return DBNull.Value
                    Case 4
                        Dim days = r.U16()
                        Return New DateTime(1900, 1, 1).AddDays(days).AddMinutes(r.U16())
                    Case Else
                        Dim days = r.I32()
                        Return New DateTime(1900, 1, 1).AddDays(days).AddMilliseconds(Math.Round(CUInt(r.I32()) * 10.0 / 3.0))
                End Select
            Case Else
                ' Parameters of any type not listed above, such as decimal, float or
                ' uniqueidentifier, fail here; SQL Server accepts them.
                Throw New NotSupportedException("The SQL Server stand-in does not support parameters of TDS type 0x" & t.ToString("X2") & ".")
        End Select
    End Function

    ' Parameters go to PostgreSQL untyped (as text), so that it types them from where they are used.
    Function PgParam(name As String, v As Object) As NpgsqlParameter
        Dim p As New NpgsqlParameter(name, NpgsqlDbType.Unknown)
        If TypeOf v Is DBNull Then
            p.Value = DBNull.Value
        ElseIf TypeOf v Is DateTime Then
            p.Value = CDate(v).ToString("yyyy-MM-dd HH:mm:ss.fff", Inv)
        ElseIf TypeOf v Is Boolean Then
            p.Value = If(CBool(v), "true", "false")
        Else
            p.Value = Convert.ToString(v, Inv)
        End If
        Return p
    End Function

    Sub Batch(w As BinaryWriter, data As Byte(), pg As NpgsqlConnection)
        Dim start = w.BaseStream.Position
        Try
            Dim r As New Reader(data)
            Exec(w, pg, r.Ucs((data.Length - r.P) \ 2), New List(Of NpgsqlParameter), &HFD)
            Done(w, &HFD, 0, 0, 0)
        Catch ex As Exception
            ' Results already written for statements that ran before the failure are discarded, so
            ' the client gets only the error; SQL Server still delivers those earlier results.
            w.Flush() : w.BaseStream.SetLength(start) ' drop partial results
            ErrorToken(w, ex, "")
            Done(w, &HFD, 2, 0, 0)
        End Try
    End Sub

    Sub Rpc(w As BinaryWriter, data As Byte(), pg As NpgsqlConnection)
        Dim start = w.BaseStream.Position
        Dim proc = ""
        Try
            Dim r As New Reader(data)
            Dim nameLen = r.U16()
            Dim procId = 0
            If nameLen = &HFFFF Then procId = r.U16() Else proc = r.Ucs(nameLen)
            r.U16() ' option flags
            Dim names As New List(Of String), values As New List(Of Object)
            While r.P < data.Length
                names.Add(r.Ucs(r.U8()))
                r.U8() ' status flags
                values.Add(ReadValue(r))
            End While
            Dim sql As String
            Dim ps As New List(Of NpgsqlParameter)
            If procId = 10 OrElse String.Equals(proc, "sp_executesql", StringComparison.OrdinalIgnoreCase) Then
                ' sp_executesql: statement, parameter declarations (ignored), then the named parameters
                proc = "sp_executesql"
                sql = CStr(values(0))
                ' The declaration string in the second parameter is skipped, so PostgreSQL types
                ' the values only from where they are used; SQL Server types each parameter by
                ' that declaration.
                For i = 2 To names.Count - 1
                    ps.Add(PgParam(names(i), values(i)))
                Next
            ElseIf procId <> 0 Then
                Throw New NotSupportedException("The SQL Server stand-in does not support RPC procedure id " & procId & ".")
            Else
                Dim args As New List(Of String)
                For i = 0 To names.Count - 1
                    Dim n = If(names(i).StartsWith("@"), names(i), "@" & names(i))
                    args.Add(n.Substring(1) & " => " & n)
                    ps.Add(PgParam(n, values(i)))
                Next
                sql = "CALL " & proc & "(" & String.Join(", ", args) & ")"
            End If
            Exec(w, pg, sql, ps, &HFF)
            ' The return status is always 0 and no OUTPUT parameter values are sent back; SQL
            ' Server returns the procedure's RETURN value and its OUTPUT parameters.
            w.Write(CByte(&H79)) : w.Write(0) ' RETURNSTATUS 0
            Done(w, &HFE, 0, 0, 0)
        Catch ex As Exception
            w.Flush() : w.BaseStream.SetLength(start)
            ErrorToken(w, ex, proc)
            Done(w, &HFE, 2, 0, 0)
        End Try
    End Sub

    ' ---------------------------------------------------------------- running statements

    ' Column kinds: 0 nvarchar(max), 1 int, 2 bigint, 3 float, 4 datetime, 5 bit
    Function KindOf(t As Type) As Integer
        If t Is GetType(Short) OrElse t Is GetType(Integer) OrElse t Is GetType(Byte) Then Return 1
        If t Is GetType(Long) Then Return 2
        ' Decimal columns go out as float, so values with more digits than a double holds are
        ' rounded; SQL Server sends them as decimal with their precision and scale.
        If t Is GetType(Decimal) OrElse t Is GetType(Single) OrElse t Is GetType(Double) Then Return 3
        If t Is GetType(DateTime) OrElse t Is GetType(DateTimeOffset) OrElse t Is GetType(DateOnly) Then Return 4
        If t Is GetType(Boolean) Then Return 5
        ' Any other type, GUIDs and byte arrays among them, is sent as nvarchar(max), with bytes
        ' as 0x hex text (see WriteValue); SQL Server sends uniqueidentifier and binary columns in
        ' their own types.
        Return 0
    End Function

    Sub Exec(w As BinaryWriter, pg As NpgsqlConnection, sql As String, ps As List(Of NpgsqlParameter), doneToken As Byte)
        If pg Is Nothing Then Throw New InvalidOperationException("Not logged in.")
        If pg.State <> Data.ConnectionState.Open Then pg.Close() : pg.Open()
        Using cmd As New NpgsqlCommand(sql, pg)
            cmd.Parameters.AddRange(ps.ToArray())
            Using rd = cmd.ExecuteReader()
                Do
                    If rd.FieldCount > 0 Then
                        Dim kinds(rd.FieldCount - 1) As Integer
                        w.Write(CByte(&H81)) : w.Write(CUShort(rd.FieldCount))
                        For i = 0 To rd.FieldCount - 1
                            Try
                                kinds(i) = KindOf(rd.GetFieldType(i))
                            Catch
                                kinds(i) = 0
                            End Try
                            w.Write(0UI) : w.Write(CUShort(1)) ' user type, flags: nullable
                            Select Case kinds(i)
                                Case 0 : w.Write(CByte(&HE7)) : w.Write(CUShort(&HFFFF)) : w.Write(Collation)
                                Case 1 : w.Write(CByte(&H26)) : w.Write(CByte(4))
                                Case 2 : w.Write(CByte(&H26)) : w.Write(CByte(8))
                                Case 3 : w.Write(CByte(&H6D)) : w.Write(CByte(8))
                                Case 4 : w.Write(CByte(&H6F)) : w.Write(CByte(8))
                                Case 5 : w.Write(CByte(&H68)) : w.Write(CByte(1))
                            End Select
                            w.Write(BVar(rd.GetName(i)))
                        Next
                        Dim rows As Long = 0
                        While rd.Read()
                            w.Write(CByte(&HD1))
                            For i = 0 To rd.FieldCount - 1
                                WriteValue(w, kinds(i), If(rd.IsDBNull(i), Nothing, rd.GetValue(i)))
                            Next
                            rows += 1
                        End While
                        Done(w, doneToken, &H11, &HC1, rows) ' MORE | COUNT, SELECT
                    End If
                Loop While rd.NextResult()
#Disable Warning BC40000 ' Statements (per-statement row counts) is marked obsolete in favour of DbBatch
                ' The counts of inserts, deletes and updates are sent after all result sets, not
                ' in statement order; SQL Server sends each statement's DONE as that statement
                ' finishes.
                For Each st In rd.Statements
#Enable Warning BC40000
                    Dim curCmd = 0
                    Select Case st.StatementType
                        Case StatementType.Insert, StatementType.CreateTableAs, StatementType.Copy, StatementType.Merge : curCmd = &HC3
                        Case StatementType.Delete : curCmd = &HC4
                        Case StatementType.Update : curCmd = &HC5
                    End Select
                    If curCmd <> 0 Then Done(w, doneToken, &H11, curCmd, CLng(st.Rows))
                Next
            End Using
        End Using
    End Sub

    Sub WriteValue(w As BinaryWriter, kind As Integer, v As Object)
        If v Is Nothing Then
            If kind = 0 Then w.Write(ULong.MaxValue) Else w.Write(CByte(0))
            Return
        End If
        Select Case kind
            Case 0
                Dim b = Encoding.Unicode.GetBytes(If(TypeOf v Is Byte(), "0x" & Convert.ToHexString(DirectCast(v, Byte())), Convert.ToString(v, Inv)))
                w.Write(CULng(b.Length))
                If b.Length > 0 Then w.Write(b.Length) : w.Write(b)
                w.Write(0) ' PLP terminator
            Case 1 : w.Write(CByte(4)) : w.Write(Convert.ToInt32(v))
            Case 2 : w.Write(CByte(8)) : w.Write(Convert.ToInt64(v))
            Case 3 : w.Write(CByte(8)) : w.Write(Convert.ToDouble(v))
            Case 4
                Dim d As DateTime
                If TypeOf v Is DateTimeOffset Then
                    d = DirectCast(v, DateTimeOffset).LocalDateTime
                ElseIf TypeOf v Is DateOnly Then
                    d = DirectCast(v, DateOnly).ToDateTime(TimeOnly.MinValue)
                Else
                    d = CDate(v)
                    If d.Kind = DateTimeKind.Utc Then d = d.ToLocalTime()
                End If
                Dim days = CInt((d.Date - New DateTime(1900, 1, 1)).TotalDays)
                Dim ticks = CLng(Math.Round(d.TimeOfDay.TotalMilliseconds * 0.3))
                If ticks >= 25920000 Then days += 1 : ticks = 0
                w.Write(CByte(8)) : w.Write(days) : w.Write(CUInt(ticks))
            Case 5 : w.Write(CByte(1)) : w.Write(CByte(If(CBool(v), 1, 0)))
        End Select
    End Sub
End Module
