' Part of the SQL Server stand-in (see Program.vb): one client connection, from PRELOGIN to close,
' with one PostgreSQL connection behind it.
Friend Class TdsSession
    Private Const Prelogin As Byte = &H12, Login7 As Byte = &H10, SqlBatch As Byte = &H1
    Private Const Rpc As Byte = &H3, Attention As Byte = &H6, Reply As Byte = &H4
    Private Const DoneMore As Integer = &H1, DoneError As Integer = &H2, DoneCount As Integer = &H10
    Private Const DoneAttn As Integer = &H20

    Private ReadOnly client As TcpClient
    Private ReadOnly stream As NetworkStream
    Private ReadOnly postgres As String
    Private pg As NpgsqlConnection
    Private packetSize As Integer = 4096

    Sub New(client As TcpClient, postgres As String)
        Me.client = client
        Me.stream = client.GetStream()
        Me.postgres = postgres
    End Sub

    Sub Run()
        Try
            Do
                Dim type As Byte
                Dim message = ReadMessage(type)
                If message Is Nothing Then Exit Do
                Select Case type
                    Case Prelogin
                        Send(PreloginReply())
                    Case Login7
                        If Not Login(message) Then Exit Do
                    Case SqlBatch
                        Dim headers = BitConverter.ToInt32(message, 0)
                        Execute(Encoding.Unicode.GetString(message, headers, message.Length - headers), Nothing, False)
                    Case Rpc
                        ExecuteRpc(message)
                    ' Messages are handled one at a time, so an attention is only read after the
                    ' previous statement has finished, and nothing is cancelled. SQL Server stops
                    ' the running request.
                    Case Attention
                        Dim w As New TdsWriter
                        w.Done(&HFD, DoneAttn, 0)
                        Send(w)
                End Select
            Loop
        Catch ex As Exception
            Console.Error.WriteLine("connection closed: " & ex.Message)
        Finally
            pg?.Dispose()
            client.Close()
        End Try
    End Sub

    ' A message is one or more packets; the last has the end-of-message bit in its status.
    Private Function ReadMessage(ByRef type As Byte) As Byte()
        Dim body As New MemoryStream
        Dim header(7) As Byte
        Do
            If Not ReadFull(header) Then Return Nothing
            type = header(0)
            Dim data((header(2) * 256 + header(3)) - 9) As Byte
            If Not ReadFull(data) Then Return Nothing
            body.Write(data, 0, data.Length)
            If (header(1) And 1) = 1 Then Return body.ToArray()
        Loop
    End Function

    Private Function ReadFull(buffer As Byte()) As Boolean
        Dim got = 0
        While got < buffer.Length
            Dim n = stream.Read(buffer, got, buffer.Length - got)
            If n = 0 Then Return False
            got += n
        End While
        Return True
    End Function

    Private Sub Send(w As TdsWriter)
        Dim data = w.ToArray()
        Dim max = packetSize - 8
        Dim offset = 0
        Dim packetId As Byte = 1
        Do
            Dim size = Math.Min(max, data.Length - offset)
            Dim last = offset + size = data.Length
            Dim packet(size + 7) As Byte
            packet(0) = Reply
            packet(1) = If(last, 1, 0)
            packet(2) = CByte((size + 8) >> 8)
            packet(3) = CByte((size + 8) And &HFF)
            packet(6) = packetId
            Array.Copy(data, offset, packet, 8, size)
            stream.Write(packet, 0, packet.Length)
            offset += size
            packetId = CByte((packetId + 1) And &HFF)
            If last Then Exit Do
        Loop
    End Sub

    ' VERSION, ENCRYPTION (not supported, so no TLS follows), INSTOPT and MARS (off).
    Private Shared Function PreloginReply() As TdsWriter
        Dim w As New TdsWriter
        Dim options = {(0, 6), (1, 1), (2, 1), (4, 1)}
        Dim offset = options.Length * 5 + 1
        For Each o In options
            w.U8(o.Item1)
            w.U8(offset >> 8) : w.U8(offset And &HFF)
            w.U8(0) : w.U8(o.Item2)
            offset += o.Item2
        Next
        w.U8(&HFF)
        w.Bytes({15, 0, 7, &HD0, 0, 0})
        w.U8(2)
        w.U8(0)
        w.U8(0)
        Return w
    End Function

    Private Function Login(m As Byte()) As Boolean
        packetSize = BitConverter.ToInt32(m, 8)
        Dim user = LoginString(m, 40, False)
        Dim password = LoginString(m, 44, True)
        Dim database = LoginString(m, 68, False)
        Dim w As New TdsWriter
        Try
            Dim builder As New NpgsqlConnectionStringBuilder(postgres) With {
                .Username = user, .Password = password, .Database = database,
                .Options = "-c DateStyle=ISO,MDY"}
            pg = New NpgsqlConnection(builder.ConnectionString)
            pg.Open()
        Catch ex As Exception
            w.ErrorToken(18456, 14, "Login failed for user '" & user & "'. " & ex.Message)
            w.Done(&HFD, DoneError, 0)
            Send(w)
            Return False
        End Try
        w.EnvChange(1, database, "master")
        w.U8(&HE3) : w.U16(8) : w.U8(7) : w.U8(5) : w.Bytes(TdsWriter.Collation) : w.U8(0)
        w.EnvChange(4, packetSize.ToString(), "4096")
        Dim name = "SQL Server stand-in"
        w.U8(&HAD) : w.U16(10 + name.Length * 2)
        w.U8(1)
        w.Bytes({&H74, 0, 0, 4})
        w.BVarChar(name)
        w.Bytes({15, 0, 7, &HD0})
        w.Done(&HFD, 0, 0)
        Send(w)
        Return True
    End Function

    ' Offset and length (in characters) of a LOGIN7 string; the password is XORed with A5 and its
    ' nibbles swapped, as the protocol sends it.
    Private Shared Function LoginString(m As Byte(), at As Integer, isPassword As Boolean) As String
        Dim offset = BitConverter.ToUInt16(m, at)
        Dim bytes = m.Skip(offset).Take(BitConverter.ToUInt16(m, at + 2) * 2).ToArray()
        If isPassword Then
            For i = 0 To bytes.Length - 1
                Dim b = bytes(i) Xor &HA5
                bytes(i) = CByte(((b And &HF) << 4) Or (b >> 4))
            Next
        End If
        Return Encoding.Unicode.GetString(bytes)
    End Function

    ' sp_executesql: the statement, the declaration of its parameters, then the parameters.
    Private Sub ExecuteRpc(m As Byte())
        Dim r As New TdsReader(m, BitConverter.ToInt32(m, 0))
        Dim nameLength = r.U16()
        Dim proc = If(nameLength = &HFFFF, CStr(r.U16()), r.Text(nameLength))
        r.U16()
        Dim values As New List(Of (Name As String, Value As Object, Supplied As Boolean))
        Try
            ' Only sp_executesql (procedure id 10) is run. Any other procedure name gets "could
            ' not find stored procedure", even where SQL Server would run it.
            If proc <> "10" AndAlso Not proc.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase) Then
                Throw New NotSupportedException("Could not find stored procedure '" & proc & "'.")
            End If
            While r.More
                values.Add(r.Parameter())
            End While
        Catch ex As Exception
            Dim w As New TdsWriter
            w.ErrorToken(50000, 16, ex.Message)
            w.Done(&HFE, DoneError, 0)
            Send(w)
            Return
        End Try
        Dim parameters = values.Skip(2).Where(Function(p) p.Supplied).ToDictionary(Function(p) p.Name.TrimStart("@"c), Function(p) p.Value, StringComparer.OrdinalIgnoreCase)
        Execute(CStr(values(0).Value), parameters, True)
    End Sub

    Private Sub Execute(sql As String, parameters As Dictionary(Of String, Object), inProc As Boolean)
        Dim w As New TdsWriter
        Dim doneToken As Byte = If(inProc, &HFF, &HFD)
        Try
            Dim order As New List(Of String)
            Dim results As New List(Of (Data As TdsWriter, Rows As Integer))
            Dim affected As Integer
            Using command As New NpgsqlCommand(SqlText.ToPostgres(sql, order), pg)
                For Each name In order
                    If parameters Is Nothing Then Throw New ArgumentException("Must declare the scalar variable ""@" & name & """.")
                    If Not parameters.ContainsKey(name) Then Throw New ArgumentException("The parameterized query expects the parameter '@" & name & "', which was not supplied.")
                    ' The text goes untyped, so PostgreSQL converts it to the type that its place
                    ' needs, as SQL Server converts an nvarchar value.
                    command.Parameters.Add(New NpgsqlParameter With {.Value = If(parameters(name), DBNull.Value), .NpgsqlDbType = NpgsqlTypes.NpgsqlDbType.Unknown})
                Next
                Using reader = command.ExecuteReader()
                    Do
                        If reader.FieldCount > 0 Then results.Add(ResultSet(reader, sql))
                    Loop While reader.NextResult()
                    reader.Close()
                    affected = reader.RecordsAffected
                End Using
            End Using
            If results.Count = 0 Then results.Add((New TdsWriter, affected))
            For i = 0 To results.Count - 1
                w.Bytes(results(i).Data.ToArray())
                Dim more = inProc OrElse i < results.Count - 1
                w.Done(doneToken, If(results(i).Rows >= 0, DoneCount, 0) Or If(more, DoneMore, 0), Math.Max(results(i).Rows, 0))
            Next
            If inProc Then
                w.U8(&H79) : w.U32(0)
                w.Done(&HFE, 0, 0)
            End If
        Catch ex As Exception
            w = New TdsWriter
            Dim pgError = TryCast(ex, PostgresException)
            ' Apart from missing parameters (137), every failure is reported as number 50000 with
            ' PostgreSQL's message and SQLSTATE. SQL Server's own error numbers and texts are not
            ' given.
            w.ErrorToken(If(TypeOf ex Is ArgumentException, 137, 50000), 16,
                         If(pgError Is Nothing, ex.Message, pgError.MessageText & " (SQLSTATE " & pgError.SqlState & ")"))
            w.Done(If(inProc, &HFE, &HFD), DoneError, 0)
        End Try
        Send(w)
    End Sub

    ' COLMETADATA and the rows of one result, with their count.
    Private Shared Function ResultSet(reader As NpgsqlDataReader, sql As String) As (TdsWriter, Integer)
        Dim count = reader.FieldCount
        Dim rows As New List(Of Object())
        While reader.Read()
            Dim row(count - 1) As Object
            reader.GetValues(row)
            rows.Add(row)
        End While
        Dim columns(count - 1) As TdsColumn
        For i = 0 To count - 1
            Dim column = i
            columns(i) = New TdsColumn(SqlText.Spelling(sql, reader.GetName(i)), reader.GetFieldType(i), reader.GetDataTypeName(i), rows.Select(Function(row) row(column)))
        Next
        Dim w As New TdsWriter
        w.U8(&H81) : w.U16(count)
        For Each c In columns
            c.WriteMetadata(w)
        Next
        For Each row In rows
            w.U8(&HD1)
            For i = 0 To count - 1
                columns(i).WriteValue(w, row(i))
            Next
        Next
        Return (w, rows.Count)
    End Function
End Class
