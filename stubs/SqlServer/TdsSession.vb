' Stand-in for Microsoft SQL Server: one client connection. It answers PRELOGIN (no encryption),
' LOGIN7 (SQL authentication, any user), SQL batches, RPC calls (sp_executesql and stored
' procedures) and transaction requests, running the T-SQL through a SqlEngine.
Imports System.IO
Imports System.Net.Sockets
Imports System.Text

Friend Class TdsSession

    Private Const PacketSize As Integer = 4096

    Private ReadOnly _client As TcpClient
    Private ReadOnly _stream As NetworkStream
    Private ReadOnly _engine As SqlEngine
    Private _loginDatabase As String = "master"
    Private _packetId As Integer
    Private _transactionId As Long

    Public Sub New(ByVal client As TcpClient, ByVal dataFolder As String)
        _client = client
        _stream = client.GetStream()
        _engine = New SqlEngine(dataFolder)
    End Sub

    Public Sub Run()
        Try
            Do
                Dim type, status As Integer
                Dim payload = ReadMessage(type, status)
                If payload Is Nothing Then Exit Do
                Dim reply As New TdsBuffer()
                If (status And &H18) <> 0 Then
                    ' RESETCONNECTION: the pooled connection starts over as it was after login.
                    _engine.Reset(_loginDatabase)
                    reply.EnvChangeBinary(18, New Byte() {}, New Byte() {})
                End If
                Select Case type
                    Case &H12 : Prelogin(reply)
                    Case &H10 : Login(New TdsReader(payload), reply)
                    Case &H1 : Batch(New TdsReader(payload), reply)
                    Case &H3 : Rpc(New TdsReader(payload), reply)
                    Case &HE : TransactionRequest(New TdsReader(payload), reply)
                    Case &H6 : reply.Done(&HFD, &H20, 0)
                    Case Else
                        ' Other message types, such as bulk load, get only this error here,
                        ' whereas SQL Server serves them.
                        reply.Error(40000, 20, String.Format("The stand-in does not serve TDS messages of type {0}.", type))
                        reply.Done(&HFD, &H2, 0)
                End Select
                Send(reply.ToArray())
            Loop
        Catch ex As IOException
        Catch ex As SocketException
        Catch ex As ObjectDisposedException
        Catch ex As Exception
            Console.Error.WriteLine("SQL Server stand-in: session ended by " & ex.ToString())
        Finally
            _engine.Dispose()
            _client.Close()
        End Try
    End Sub

    Private Function ReadMessage(ByRef type As Integer, ByRef status As Integer) As Byte()
        Dim message As New MemoryStream()
        Dim header(7) As Byte
        Dim first = True
        Do
            If Not ReadExactly(header, 8) Then Return Nothing
            If first Then type = header(0) : status = header(1) : first = False
            Dim length = (CInt(header(2)) << 8) Or header(3)
            Dim body(length - 9) As Byte
            If Not ReadExactly(body, length - 8) Then Return Nothing
            message.Write(body, 0, body.Length)
            If (header(1) And 1) <> 0 Then Return message.ToArray()
        Loop
    End Function

    Private Function ReadExactly(ByVal buffer As Byte(), ByVal count As Integer) As Boolean
        Dim done = 0
        While done < count
            Dim n = _stream.Read(buffer, done, count - done)
            If n <= 0 Then Return False
            done += n
        End While
        Return True
    End Function

    ''' <summary>Sends a reply (tabular result, type 4) in packets of PacketSize bytes.</summary>
    Private Sub Send(ByVal payload As Byte())
        Dim offset = 0
        Do
            Dim chunk = Math.Min(PacketSize - 8, payload.Length - offset)
            Dim last = offset + chunk >= payload.Length
            Dim packet(chunk + 7) As Byte
            packet(0) = 4
            packet(1) = CByte(If(last, 1, 0))
            packet(2) = CByte((chunk + 8) >> 8)
            packet(3) = CByte((chunk + 8) And &HFF)
            packet(5) = 51
            _packetId = (_packetId + 1) And &HFF
            packet(6) = CByte(_packetId)
            Array.Copy(payload, offset, packet, 8, chunk)
            _stream.Write(packet, 0, packet.Length)
            offset += chunk
            If last Then Exit Do
        Loop
    End Sub

    ''' <summary>
    ''' The client's own encryption option is never read, and the reply always refuses encryption,
    ''' whereas SQL Server can negotiate TLS.
    ''' </summary>
    Private Sub Prelogin(ByVal reply As TdsBuffer)
        ' VERSION 14.0.1000, ENCRYPTION = ENCRYPT_NOT_SUP, INSTOPT = 0, MARS = 0.
        Dim options = {New Byte() {0, &HE, 0, 3, &HE8, 0, 0}, New Byte() {1, 2}, New Byte() {2, 0}, New Byte() {4, 0}}
        Dim offset = options.Length * 5 + 1
        For Each [option] In options
            reply.Byte([option](0))
            reply.Byte(offset >> 8) : reply.Byte(offset)
            reply.Byte(0) : reply.Byte([option].Length - 1)
            offset += [option].Length - 1
        Next
        reply.Byte(&HFF)
        For Each [option] In options
            reply.Bytes([option].Skip(1).ToArray())
        Next
    End Sub

    Private Sub Login(ByVal request As TdsReader, ByVal reply As TdsBuffer)
        ' Only the database name is read from LOGIN7, so user name and password are never checked,
        ' unlike SQL Server, which rejects a wrong login with error 18456.
        request.Position = 68
        Dim databaseOffset = request.Word16()
        Dim databaseLength = request.Word16()
        request.Position = databaseOffset
        Dim database = request.Unicode(databaseLength)
        ' An empty database name opens master here, whereas SQL Server opens the login's default
        ' database.
        If database = "" Then database = "master"
        If Not _engine.Open(database) Then
            reply.Error(4060, 11, String.Format("Cannot open database ""{0}"" requested by the login. The login failed.", database))
            reply.Done(&HFD, &H2, 0)
            Return
        End If
        _loginDatabase = database
        reply.EnvChange(1, _engine.Database, "master")
        reply.EnvChangeBinary(7, TdsBuffer.Collation, New Byte() {})
        Dim ack As New TdsBuffer()
        ack.Byte(1)
        ack.Bytes(New Byte() {&H74, 0, 0, 4})
        ack.BVarChar("Microsoft SQL Server")
        ack.Bytes(New Byte() {14, 0, 3, &HE8})
        reply.Token(&HAD, ack)
        ' The packet size is fixed at 4096 whatever size the client asked for in LOGIN7, while SQL
        ' Server reports the size it agreed to.
        reply.EnvChange(4, PacketSize.ToString(), PacketSize.ToString())
        reply.Done(&HFD, 0, 0)
    End Sub

    Private Sub Batch(ByVal request As TdsReader, ByVal reply As TdsBuffer)
        request.SkipAllHeaders()
        Dim remaining = (request.Length - request.Position) \ 2
        Dim sql = request.Unicode(remaining)
        Dim results As New List(Of Outcome)()
        Dim failure As TSqlException = Nothing
        Try
            _engine.Execute(sql, New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase), results)
        Catch ex As TSqlException
            failure = ex
        Catch ex As Exception When Not TypeOf ex Is IOException
            failure = New TSqlException(50000, ex.Message)
        End Try
        WriteOutcomes(results, reply, &HFD)
        If failure IsNot Nothing Then
            reply.Error(failure.Number, failure.Severity, failure.Message)
            reply.Done(&HFD, &H2, 0)
        Else
            reply.Done(&HFD, 0, 0)
        End If
    End Sub

    Private Sub Rpc(ByVal request As TdsReader, ByVal reply As TdsBuffer)
        request.SkipAllHeaders()
        Dim results As New List(Of Outcome)()
        Dim failure As TSqlException = Nothing
        Try
            Dim nameLength = request.Word16()
            Dim procedure As String
            If nameLength = &HFFFF Then
                Dim procId = request.Word16()
                ' Only sp_executesql is known by procedure id here, while SQL Server also runs
                ' sp_prepare, sp_execute, the cursor procedures and others named by id.
                procedure = If(procId = 10, "sp_executesql", "#" & procId)
            Else
                procedure = request.Unicode(nameLength)
            End If
            request.Word16() ' option flags
            Dim names As New List(Of String)()
            Dim values As New List(Of Object)()
            While Not request.AtEnd
                Dim nameChars = request.Byte()
                If nameChars = &H80 OrElse nameChars = &HFF Then Exit While ' next RPC of a batch: not sent by SqlClient
                names.Add(request.Unicode(nameChars))
                request.Byte() ' status flags
                values.Add(request.ParameterValue())
            End While
            If String.Equals(procedure, "sp_executesql", StringComparison.OrdinalIgnoreCase) Then
                Dim parameters As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
                For i = 2 To names.Count - 1
                    parameters(names(i)) = values(i)
                Next
                _engine.Execute(CStr(values(0)), parameters, results, True)
            ElseIf procedure.StartsWith("#") Then
                Throw New TSqlException(2812, String.Format("The stand-in does not run system procedure {0}.", procedure.Substring(1)))
            Else
                _engine.ExecuteProcedure(procedure, names, values, results)
            End If
        Catch ex As TSqlException
            failure = ex
        Catch ex As Exception When Not TypeOf ex Is IOException
            failure = New TSqlException(50000, ex.Message)
        End Try
        WriteOutcomes(results, reply, &HFF)
        If failure IsNot Nothing Then
            reply.Error(failure.Number, failure.Severity, failure.Message)
            reply.Done(&HFE, &H2, 0)
        Else
            ' The return status is always 0 and no OUTPUT parameter values are sent, unlike SQL
            ' Server, which returns a procedure's RETURN value and its OUTPUT parameters.
            reply.Byte(&H79) : reply.Int(0) ' RETURNSTATUS
            reply.Done(&HFE, 0, 0)
        End If
    End Sub

    ''' <summary>Begin, commit and roll back requests of SqlConnection.BeginTransaction and SqlTransaction.</summary>
    Private Sub TransactionRequest(ByVal request As TdsReader, ByVal reply As TdsBuffer)
        request.SkipAllHeaders()
        Dim kind = request.Word16()
        Dim results As New List(Of Outcome)()
        Try
            Select Case kind
                Case 5 : _engine.BeginTransaction(results)
                Case 7 : _engine.CommitTransaction(results)
                Case 8 : _engine.RollbackTransaction(results)
                ' Save transaction requests (type 9) fail here, while SQL Server serves them.
                Case Else : Throw New TSqlException(40000, String.Format("The stand-in does not serve transaction requests of type {0}.", kind))
            End Select
        Catch ex As TSqlException
            reply.Error(ex.Number, ex.Severity, ex.Message)
            reply.Done(&HFD, &H2, 0)
            Return
        End Try
        WriteOutcomes(results, reply, &HFD)
        reply.Done(&HFD, 0, 0)
    End Sub

    ''' <summary>Writes each statement's result; the caller ends the reply with its final DONE.</summary>
    Private Sub WriteOutcomes(ByVal results As List(Of Outcome), ByVal reply As TdsBuffer, ByVal doneToken As Integer)
        For Each result In results
            Select Case result.Kind
                Case OutcomeKind.Rows
                    WriteRows(result.Rows, reply)
                    reply.Done(doneToken, &H11, result.Count, &HC1)
                Case OutcomeKind.Count
                    reply.Done(doneToken, &H11, result.Count)
                Case OutcomeKind.Done
                    reply.Done(doneToken, &H1, 0)
                Case OutcomeKind.Database
                    reply.EnvChange(1, result.NewValue, result.OldValue)
                Case OutcomeKind.TransactionBegun
                    _transactionId += 1
                    reply.EnvChangeBinary(8, BitConverter.GetBytes(_transactionId), New Byte() {})
                Case OutcomeKind.TransactionCommitted
                    reply.EnvChangeBinary(9, New Byte() {}, BitConverter.GetBytes(_transactionId))
                Case OutcomeKind.TransactionRolledBack
                    reply.EnvChangeBinary(10, New Byte() {}, BitConverter.GetBytes(_transactionId))
            End Select
        Next
    End Sub

    Private Shared Sub WriteRows(ByVal rows As ResultRows, ByVal reply As TdsBuffer)
        Dim columns = rows.Names.Length
        Dim kinds(columns - 1) As ColumnKind
        Dim sizes(columns - 1) As Integer
        Dim scales(columns - 1) As Integer
        For c = 0 To columns - 1
            ResultColumns.Decide(rows, c, kinds(c), sizes(c), scales(c))
        Next
        reply.Byte(&H81)
        reply.Word16(columns)
        For c = 0 To columns - 1
            reply.Int(0) ' user type
            ' Every column is described as nullable, where SQL Server reports each column's real
            ' nullability.
            reply.Word16(&H9) ' nullable, updatable unknown
            reply.TypeInfo(kinds(c), sizes(c), scales(c))
            reply.BVarChar(rows.Names(c))
        Next
        If rows.Tables IsNot Nothing Then
            ' Browse mode: TABNAME (each base table, a one-part name) and COLINFO (each column's
            ' table, its flags expression 0x04, key 0x08, different name 0x20, and its base name).
            Dim names As New TdsBuffer()
            For Each table In rows.Tables
                names.Byte(1)
                names.UsVarChar(table)
            Next
            reply.Token(&HA4, names)
            Dim info As New TdsBuffer()
            For c = 0 To columns - 1
                Dim renamed = rows.TableNumbers(c) > 0 AndAlso rows.BaseColumns(c) <> rows.Names(c)
                info.Byte(c + 1)
                info.Byte(rows.TableNumbers(c))
                info.Byte(If(rows.TableNumbers(c) = 0, &H4, 0) Or If(rows.Keys(c), &H8, 0) Or If(renamed, &H20, 0))
                If renamed Then info.BVarChar(rows.BaseColumns(c))
            Next
            reply.Token(&HA5, info)
        End If
        For Each row In rows.Values
            reply.Byte(&HD1)
            For c = 0 To columns - 1
                reply.Value(kinds(c), sizes(c), scales(c), row(c))
            Next
        Next
    End Sub

End Class
