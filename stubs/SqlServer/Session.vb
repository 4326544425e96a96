' Part of the SQL Server stand-in: one client connection, from PRELOGIN to close, with its own
' PostgreSQL connection and transaction.
Imports System.Data
Imports System.IO
Imports System.Net.Sockets
Imports System.Text
Imports Npgsql
Imports NpgsqlTypes

Friend Class Session
    Private Const SQL_BATCH As Integer = &H1
    Private Const RPC As Integer = &H3
    Private Const ATTENTION As Integer = &H6
    Private Const TRANSACTION_MANAGER As Integer = &HE
    Private Const LOGIN7 As Integer = &H10
    Private Const PRELOGIN As Integer = &H12

    Private Const DONE As Integer = &HFD
    Private Const DONEPROC As Integer = &HFE
    Private Const DONEINPROC As Integer = &HFF
    Private Const DONE_MORE As Integer = &H1
    Private Const DONE_ERROR As Integer = &H2
    Private Const DONE_COUNT As Integer = &H10
    Private Const DONE_ATTN As Integer = &H20
    Private Const SP_EXECUTESQL As Integer = 10

    Private ReadOnly _client As TcpClient
    Private ReadOnly _stream As NetworkStream
    Private ReadOnly _postgres As String
    Private ReadOnly _out As New TdsWriter()
    Private _packetSize As Integer = 4096
    Private _db As NpgsqlConnection
    Private _transaction As NpgsqlTransaction
    Private _transactionId As Long

    Friend Sub New(client As TcpClient, postgres As String)
        _client = client
        _stream = client.GetStream()
        _postgres = postgres
    End Sub

    Friend Sub Run()
        Try
            Do
                Dim status As Integer
                Dim type As Integer
                Dim payload As Byte() = ReadMessage(type, status)
                If payload Is Nothing Then Exit Do
                ' A connection taken again from SqlClient's pool starts clean.
                If (status And &H8) <> 0 AndAlso _transaction IsNot Nothing Then EndTransaction(False)
                Serve(type, payload)
            Loop
        Catch ex As IOException
        Finally
            If _db IsNot Nothing Then _db.Dispose()
            _client.Close()
        End Try
    End Sub

    ''' <summary>One message: its packets read up to the one marked end of message.</summary>
    Private Function ReadMessage(ByRef type As Integer, ByRef status As Integer) As Byte()
        Dim message As New MemoryStream()
        Dim header(7) As Byte
        Do
            If Not ReadExactly(header) Then Return Nothing
            type = header(0)
            status = header(1)
            Dim body((CInt(header(2)) << 8 Or header(3)) - 9) As Byte
            If Not ReadExactly(body) Then Return Nothing
            message.Write(body, 0, body.Length)
        Loop Until (header(1) And 1) <> 0
        Return message.ToArray()
    End Function

    Private Function ReadExactly(buffer As Byte()) As Boolean
        Dim offset As Integer = 0
        While offset < buffer.Length
            Dim n As Integer = _stream.Read(buffer, offset, buffer.Length - offset)
            If n = 0 Then Return False
            offset += n
        End While
        Return True
    End Function

    Private Sub Serve(type As Integer, payload As Byte())
        Dim r As New BinaryReader(New MemoryStream(payload), Encoding.Unicode)
        Dim ending As Integer = DONE
        Try
            Select Case type
                Case PRELOGIN
                    AnswerPreLogin()
                Case LOGIN7
                    Login(payload)
                Case SQL_BATCH
                    SkipHeaders(r)
                    Execute(Encoding.Unicode.GetString(payload, CInt(r.BaseStream.Position), payload.Length - CInt(r.BaseStream.Position)), New List(Of RpcParameter)(), DONE)
                Case RPC
                    ending = DONEPROC
                    RemoteCall(r)
                Case TRANSACTION_MANAGER
                    TransactionRequest(r)
                Case ATTENTION
                    ' SQL Server cancels a running batch on an attention. Here each statement runs
                    ' to its end before the next message is read, so the attention is only
                    ' acknowledged with a DONE that carries the attention bit.
                    WriteDone(DONE, DONE_ATTN, 0)
                Case Else
                    Throw New NotSupportedException("TDS message type " & type & " is not served")
            End Select
        Catch ex As Exception When Not TypeOf ex Is IOException
            ' PostgreSQL's error, as SQL Server sends one: SqlClient throws it as a SqlException.
            _out.Reset()
            _out.Token(&HAA, Sub(w)
                                 w.Int(50000)
                                 w.Byte(1)
                                 w.Byte(16)
                                 w.USVarchar(If(TypeOf ex Is PostgresException, CType(ex, PostgresException).MessageText, ex.Message))
                                 w.BVarchar("SqlServer")
                                 w.BVarchar("")
                                 w.Int(1)
                             End Sub)
            WriteDone(ending, DONE_ERROR, 0)
        End Try
        _out.Send(_stream, _packetSize)
    End Sub

    ''' <summary>ALL_HEADERS: a total length that counts itself, then the headers.</summary>
    Private Shared Sub SkipHeaders(r As BinaryReader)
        ' The headers, the transaction descriptor among them, are skipped unread. A statement
        ' joins whatever transaction this session has open, not the one that the descriptor names,
        ' as it would in SQL Server.
        Dim total As Integer = r.ReadInt32()
        r.BaseStream.Position += total - 4
    End Sub

    ''' <summary>Version 15.0, and no encryption: nothing in the session is encrypted.</summary>
    Private Sub AnswerPreLogin()
        Dim options As Byte()() = {New Byte() {15, 0, 0, 0, 0, 0}, New Byte() {2}, New Byte() {0}, New Byte() {0}}
        Dim offset As Integer = options.Length * 5 + 1
        For n As Integer = 0 To options.Length - 1
            _out.Byte(n)
            _out.Byte(offset >> 8)
            _out.Byte(offset And 255)
            _out.Byte(0)
            _out.Byte(options(n).Length)
            offset += options(n).Length
        Next
        _out.Byte(&HFF)
        For Each data As Byte() In options
            _out.Bytes(data)
        Next
    End Sub

    ''' <summary>
    ''' Any user and password are taken; the login's database names the PostgreSQL database.
    ''' </summary>
    Private Sub Login(payload As Byte())
        Dim requested As Integer = BitConverter.ToInt32(payload, 8)
        Dim database As String = Encoding.Unicode.GetString(payload, BitConverter.ToUInt16(payload, 68), BitConverter.ToUInt16(payload, 70) * 2)
        Dim builder As New NpgsqlConnectionStringBuilder(_postgres)
        If database <> "" Then builder.Database = database
        ' One PostgreSQL connection a session, opened anew: SqlClient keeps the pool.
        builder.Pooling = False
        _db = New NpgsqlConnection(builder.ConnectionString)
        _db.Open()
        If requested >= 512 Then _packetSize = requested

        EnvChange(1, Sub(w)
                         w.BVarchar(_db.Database)
                         w.BVarchar("master")
                     End Sub)
        EnvChange(7, Sub(w)
                         w.Byte(5)
                         w.Bytes(TdsType.DefaultCollation)
                         w.Byte(0)
                     End Sub)
        EnvChange(4, Sub(w)
                         w.BVarchar(_packetSize.ToString())
                         w.BVarchar(_packetSize.ToString())
                     End Sub)
        ' LOGINACK: the TDS version that the client asked for, high byte first.
        Dim version As Byte() = BitConverter.GetBytes(BitConverter.ToUInt32(payload, 4))
        Array.Reverse(version)
        _out.Token(&HAD, Sub(w)
                             w.Byte(1)
                             w.Bytes(version)
                             w.BVarchar("SqlServer")
                             w.Bytes(New Byte() {15, 0, 0, 0})
                         End Sub)
        WriteDone(DONE, 0, 0)
    End Sub

    Private Sub EnvChange(type As Integer, values As Action(Of TdsWriter))
        _out.Token(&HE3, Sub(w)
                             w.Byte(type)
                             values(w)
                         End Sub)
    End Sub

    Private Sub WriteDone(token As Integer, status As Integer, count As Long)
        _out.Byte(token)
        _out.UShort(status)
        _out.UShort(0)
        _out.Long(count)
    End Sub

    ''' <summary>
    ''' Runs a statement on PostgreSQL, the parameters sent as text of unknown type so that
    ''' PostgreSQL gives each the type of the place where it stands. Each result set goes back as
    ''' COLMETADATA and ROWs, each statement ends in a done token with its row count.
    ''' </summary>
    Private Sub Execute(sql As String, parameters As List(Of RpcParameter), ending As Integer)
        Using command As New NpgsqlCommand(TSql.Translate(sql, parameters.Select(Function(p) p.Name).ToList()), _db, _transaction)
            Bind(command, parameters)
            Using reader As NpgsqlDataReader = command.ExecuteReader()
                Dim more As Boolean
                Do
                    Dim count As Long = reader.RecordsAffected
                    If reader.FieldCount > 0 Then
                        Dim rows As New List(Of Object())
                        While reader.Read()
                            Dim row(reader.FieldCount - 1) As Object
                            reader.GetValues(row)
                            rows.Add(row)
                        End While
                        WriteResult(reader.GetColumnSchema(), rows)
                        count = rows.Count
                    End If
                    more = reader.NextResult()
                    WriteDone(ending, DONE_COUNT Or If(more, DONE_MORE, 0), Math.Max(count, 0))
                Loop While more
            End Using
        End Using
    End Sub

    ''' <summary>The parameters as text of unknown type: PostgreSQL types each by its place.</summary>
    Private Shared Sub Bind(command As NpgsqlCommand, parameters As List(Of RpcParameter))
        For Each p As RpcParameter In parameters
            command.Parameters.Add(New NpgsqlParameter With {.NpgsqlDbType = NpgsqlDbType.Unknown, .Value = TdsType.AsText(p.Value)})
        Next
    End Sub

    Private Sub WriteResult(columns As IList(Of Schema.NpgsqlDbColumn), rows As List(Of Object()))
        Dim types As New List(Of TdsType)
        _out.Byte(&H81)
        _out.UShort(columns.Count)
        For n As Integer = 0 To columns.Count - 1
            types.Add(TdsType.ForColumn(columns(n), n, rows))
            _out.Int(0)
            _out.UShort(1)
            types(n).Write(_out)
            _out.BVarchar(columns(n).ColumnName)
        Next
        For Each row As Object() In rows
            _out.Byte(&HD1)
            For n As Integer = 0 To row.Length - 1
                types(n).WriteValue(_out, row(n))
            Next
        Next
    End Sub

    ''' <summary>
    ''' sp_executesql runs its statement with the parameters after the declarations. A procedure
    ''' named by the client is CALLed with its parameters by name, and its output parameters are
    ''' sent back in the types that the client declared.
    ''' </summary>
    Private Sub RemoteCall(r As BinaryReader)
        SkipHeaders(r)
        Dim nameLength As Integer = r.ReadUInt16()
        Dim procedure As String = Nothing
        Dim procedureId As Integer = 0
        If nameLength = &HFFFF Then
            procedureId = r.ReadUInt16()
        Else
            procedure = New String(r.ReadChars(nameLength))
        End If
        r.ReadUInt16()

        Dim parameters As New List(Of RpcParameter)
        While r.BaseStream.Position < r.BaseStream.Length
            Dim p As New RpcParameter()
            p.Name = New String(r.ReadChars(r.ReadByte())).TrimStart("@"c)
            Dim status As Integer = r.ReadByte()
            p.Output = (status And 1) <> 0
            p.Missing = (status And 2) <> 0
            p.Type = TdsType.Read(r)
            p.Value = p.Type.ReadValue(r)
            parameters.Add(p)
        End While

        If procedure Is Nothing Then
            ' Among procedures sent by id, only sp_executesql is run. Any other, such as
            ' sp_prepexec, which SQL Server serves, throws here.
            If procedureId <> SP_EXECUTESQL Then Throw New NotSupportedException("system procedure " & procedureId & " is not served")
            ' A parameter that SqlClient sends with no value (Value Nothing), as SQL Server refuses it.
            Dim missing As RpcParameter = parameters.Skip(2).FirstOrDefault(Function(p) p.Missing)
            If missing IsNot Nothing Then Throw New InvalidOperationException("The parameterized query '(" & CStr(parameters(1).Value) & ")" & CStr(parameters(0).Value) & "' expects the parameter '@" & missing.Name & "', which was not supplied.")
            Execute(CStr(parameters(0).Value), parameters.Skip(2).ToList(), DONEINPROC)
            ReturnStatus()
            Return
        End If

        Dim arguments As New List(Of String)
        For n As Integer = 0 To parameters.Count - 1
            arguments.Add(parameters(n).Name & " => $" & (n + 1))
        Next
        Using command As New NpgsqlCommand("CALL " & procedure & "(" & String.Join(", ", arguments) & ")", _db, _transaction)
            Bind(command, parameters)
            Using reader As NpgsqlDataReader = command.ExecuteReader()
                Dim hasRow As Boolean = reader.FieldCount > 0 AndAlso reader.Read()
                ' The return status is always 0 here, whatever the procedure returns, where SQL
                ' Server sends the procedure's RETURN value.
                _out.Byte(&H79)
                _out.Int(0)
                For n As Integer = 0 To parameters.Count - 1
                    Dim p As RpcParameter = parameters(n)
                    If Not p.Output Then Continue For
                    Dim value As Object = DBNull.Value
                    If hasRow Then
                        For c As Integer = 0 To reader.FieldCount - 1
                            If String.Equals(reader.GetName(c), p.Name, StringComparison.OrdinalIgnoreCase) Then value = reader.GetValue(c)
                        Next
                    End If
                    ' RETURNVALUE: ordinal, name, status 1 (output), user type, flags, type, value.
                    _out.Byte(&HAC)
                    _out.UShort(n)
                    _out.BVarchar("@" & p.Name)
                    _out.Byte(1)
                    _out.Int(0)
                    _out.UShort(1)
                    p.Type.Write(_out)
                    p.Type.WriteValue(_out, value)
                Next
            End Using
        End Using
        WriteDone(DONEPROC, 0, 0)
    End Sub

    Private Sub ReturnStatus()
        _out.Byte(&H79)
        _out.Int(0)
        WriteDone(DONEPROC, 0, 0)
    End Sub

    ''' <summary>
    ''' Begin, commit and rollback of SqlClient's transactions, as PostgreSQL transactions on this
    ''' connection. The client gets an 8-byte descriptor for each begun transaction.
    ''' </summary>
    Private Sub TransactionRequest(r As BinaryReader)
        SkipHeaders(r)
        Select Case r.ReadUInt16()
            Case 5
                ' The isolation byte indexes this array. Byte 0, which SQL Server takes as keeping
                ' the current level, begins a Read Committed transaction here, and a byte above 5
                ' falls outside the array and throws.
                Dim levels As IsolationLevel() = {IsolationLevel.ReadCommitted, IsolationLevel.ReadUncommitted, IsolationLevel.ReadCommitted,
                                                  IsolationLevel.RepeatableRead, IsolationLevel.Serializable, IsolationLevel.Snapshot}
                _transaction = _db.BeginTransaction(levels(r.ReadByte()))
                _transactionId += 1
                EnvChange(8, Sub(w)
                                 w.Byte(8)
                                 w.Long(_transactionId)
                                 w.Byte(0)
                             End Sub)
            Case 7
                ' Only the request type is read. A commit that also asks to begin a new
                ' transaction at once leaves the session with none, where SQL Server would begin
                ' one.
                EndTransaction(True)
            Case 8
                EndTransaction(False)
            Case Else
                ' Savepoints, promotion and distributed transactions, which SQL Server serves,
                ' throw here.
                Throw New NotSupportedException("this transaction request is not served")
        End Select
        WriteDone(DONE, 0, 0)
    End Sub

    Private Sub EndTransaction(commit As Boolean)
        If _transaction Is Nothing Then Throw New InvalidOperationException("no transaction is open")
        If commit Then _transaction.Commit() Else _transaction.Rollback()
        _transaction = Nothing
        EnvChange(If(commit, 9, 10), Sub(w)
                                         w.Byte(0)
                                         w.Byte(8)
                                         w.Long(_transactionId)
                                     End Sub)
    End Sub

    Private Class RpcParameter
        Friend Name As String
        Friend Output As Boolean
        Friend Missing As Boolean
        Friend Type As TdsType
        Friend Value As Object
    End Class
End Class
