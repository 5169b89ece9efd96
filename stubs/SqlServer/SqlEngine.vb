' Stand-in for Microsoft SQL Server: runs a session's T-SQL in SQLite through Mono.Data.Sqlite, one
' SQLite file per database name in the data folder. It runs the batch's control flow itself (IF,
' ELSE, BEGIN...END, WHILE, DECLARE, SET, SELECT @v =, EXEC, RETURN), keeps stored procedures
' and scalar functions in a table of each database, makes and restores backups (a copy of the
' SQLite file, the history in master's file), and hands every other statement to SQLite after
' Translator has turned its T-SQL forms into SQLite's.
Imports System.Globalization
Imports System.IO
Imports Mono.Data.Sqlite

Friend Class SqlEngine
    Implements IDisposable

    ''' <summary>The stored procedures and functions of a database: SQLite has none.</summary>
    Private Const ProcedureTable As String = "__procedures"

    Private ReadOnly _dataFolder As String
    Private _connection As SqliteConnection
    Private _database As String
    Private _noCount As Boolean
    ''' <summary>SET NO_BROWSETABLE ON (SqlClient's KeyInfo): results carry their base tables and key columns.</summary>
    Private _browseTable As Boolean
    Private _tranCount As Integer
    Private _rowCount As Long

    Shared Sub New()
        SqliteFunction.RegisterFunction(GetType(ParseNameFunction))
        SqliteFunction.RegisterFunction(GetType(QuoteNameFunction))
    End Sub

    Public Sub New(ByVal dataFolder As String)
        _dataFolder = dataFolder
    End Sub

    Public ReadOnly Property Database As String
        Get
            Return _database
        End Get
    End Property

    Public ReadOnly Property RowCount As Long
        Get
            Return _rowCount
        End Get
    End Property

    Public Function DatabaseFile(ByVal name As String) As String
        Return Path.Combine(_dataFolder, name.ToLowerInvariant() & ".db")
    End Function

    Public Function DatabaseExists(ByVal name As String) As Boolean
        Return String.Equals(name, "master", StringComparison.OrdinalIgnoreCase) OrElse File.Exists(DatabaseFile(name))
    End Function

    ''' <summary>The databases of the data folder: master and one per SQLite file.</summary>
    Public Function DatabaseNames() As List(Of String)
        Dim names As New List(Of String) From {"master"}
        For Each file In Directory.GetFiles(_dataFolder, "*.db")
            Dim name = Path.GetFileNameWithoutExtension(file)
            If name <> "master" Then names.Add(name)
        Next
        Return names
    End Function

    ''' <summary>Makes the database current; False when it does not exist.</summary>
    Public Function Open(ByVal database As String) As Boolean
        If Not DatabaseExists(database) Then Return False
        If _connection IsNot Nothing Then _connection.Dispose()
        ' WAL lets the sessions of one database read while another writes.
        _connection = New SqliteConnection("Data Source=" & DatabaseFile(database) & ";Version=3;BinaryGUID=False;Journal Mode=WAL")
        _connection.Open()
        ' A session that meets another session's write lock waits up to 30 seconds and then fails
        ' with SQLite's busy error; SQL Server's lock waits have no limit by default and end only
        ' at the client's command timeout.
        RunSqlite("PRAGMA busy_timeout=30000")
        RunSqlite("CREATE TABLE IF NOT EXISTS " & ProcedureTable & " (name TEXT PRIMARY KEY COLLATE NOCASE, kind TEXT, source TEXT)")
        _database = database
        _tranCount = 0
        Return True
    End Function

    Public Sub Reset(ByVal database As String)
        If _tranCount > 0 Then RunSqlite("ROLLBACK")
        _tranCount = 0
        _noCount = False
        _browseTable = False
        If Not String.Equals(_database, database, StringComparison.OrdinalIgnoreCase) Then Open(database)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If _connection IsNot Nothing Then _connection.Dispose()
    End Sub

#Region "Batches"

    Private Class Variable
        Public TypeName As String
        Public Value As Object
    End Class

    Private Class Scope
        Public ReadOnly Variables As New Dictionary(Of String, Variable)(StringComparer.OrdinalIgnoreCase)
    End Class

    Private Enum Signal
        None
        [Return]
        Break
        [Continue]
    End Enum

    Private Class Node
        Public Statement As Statement
        Public Condition As List(Of Token)
        Public Children As New List(Of Node)()
        Public ElseNode As Node
        Public Kind As String
    End Class

    ''' <summary>Runs a batch; as sp_executesql (ownScope), the browse mode it sets ends with it.</summary>
    Public Sub Execute(ByVal sql As String, ByVal parameters As IDictionary(Of String, Object), ByVal results As List(Of Outcome), Optional ByVal ownScope As Boolean = False)
        Dim scope As New Scope()
        For Each p In parameters
            scope.Variables(p.Key) = New Variable With {.TypeName = "", .Value = p.Value}
        Next
        Dim browseTable = _browseTable
        Try
            RunBatch(sql, scope, results)
        Finally
            If ownScope Then _browseTable = browseTable
        End Try
    End Sub

    Private Sub RunBatch(ByVal sql As String, ByVal scope As Scope, ByVal results As List(Of Outcome))
        Dim statements = TSqlText.Split(TSqlText.Tokenize(sql))
        For Each s In statements
            s.Source = sql
        Next
        Dim index = 0
        While index < statements.Count
            If Run(Parse(statements, index), scope, results) = Signal.Return Then Exit While
        End While
    End Sub

    Private Function Parse(ByVal statements As List(Of Statement), ByRef index As Integer) As Node
        If index >= statements.Count Then Throw New TSqlException(102, "Incorrect syntax near the end of the batch.")
        Dim s = statements(index)
        index += 1
        Dim node As New Node With {.Statement = s, .Kind = "statement"}
        If s.IsOnly("BEGIN") Then
            node.Kind = "block"
            While index < statements.Count AndAlso Not statements(index).IsOnly("END")
                node.Children.Add(Parse(statements, index))
            End While
            If index >= statements.Count Then Throw New TSqlException(102, "Incorrect syntax: BEGIN without END.")
            index += 1
        ElseIf s.First().Is("IF") OrElse s.First().Is("WHILE") Then
            node.Kind = s.First().Upper
            node.Condition = s.Tokens.Skip(1).ToList()
            node.Children.Add(Parse(statements, index))
            If node.Kind = "IF" AndAlso index < statements.Count AndAlso statements(index).IsOnly("ELSE") Then
                index += 1
                node.ElseNode = Parse(statements, index)
            End If
        ElseIf s.IsOnly("END") OrElse s.IsOnly("ELSE") Then
            Throw New TSqlException(156, String.Format("Incorrect syntax near the keyword '{0}'.", s.First().Text))
        End If
        Return node
    End Function

    Private Function Run(ByVal node As Node, ByVal scope As Scope, ByVal results As List(Of Outcome)) As Signal
        Select Case node.Kind
            Case "block"
                For Each child In node.Children
                    Dim signal = Run(child, scope, results)
                    If signal <> Signal.None Then Return signal
                Next
                Return Signal.None
            Case "IF"
                If Condition(node.Condition, scope) Then Return Run(node.Children(0), scope, results)
                If node.ElseNode IsNot Nothing Then Return Run(node.ElseNode, scope, results)
                Return Signal.None
            Case "WHILE"
                While Condition(node.Condition, scope)
                    Dim signal = Run(node.Children(0), scope, results)
                    If signal = Signal.Break Then Exit While
                    If signal = Signal.Return Then Return signal
                End While
                Return Signal.None
            Case Else
                Return RunStatement(node.Statement, scope, results)
        End Select
    End Function

    Private Function Condition(ByVal tokens As List(Of Token), ByVal scope As Scope) As Boolean
        Dim expression As New List(Of Token) From {RawToken("CASE WHEN (")}
        expression.AddRange(tokens)
        expression.Add(RawToken(") THEN 1 ELSE 0 END"))
        Return Convert.ToInt64(Evaluate(expression, scope)) = 1
    End Function

    Private Function RunStatement(ByVal s As Statement, ByVal scope As Scope, ByVal results As List(Of Outcome)) As Signal
        Dim t = s.Tokens
        Select Case t(0).Upper
            Case "SELECT"
                If t.Count > 2 AndAlso t(1).Kind = TokenKind.Var AndAlso t(2).IsSym("=") Then
                    AssignBySelect(t, scope)
                Else
                    Query(t, scope, results)
                End If
            Case "WITH"
                Query(t, scope, results)
            Case "INSERT", "UPDATE", "DELETE"
                Change(t, scope, results)
            Case "DECLARE"
                DeclareVariables(t, scope)
            Case "SET"
                SetStatement(t, scope)
            Case "USE"
                Use(NameAt(t, 1), results)
            Case "CREATE", "ALTER"
                Define(s, scope, results)
            Case "DROP"
                Drop(t, results)
            Case "TRUNCATE"
                Dim name = t.Skip(If(t.Count > 1 AndAlso t(1).Is("TABLE"), 2, 1)).ToList()
                Dim delete As New List(Of Token) From {New Token(TokenKind.Word, "DELETE"), New Token(TokenKind.Word, "FROM")}
                delete.AddRange(name)
                RunSqlite(Translator.Translate(Me, delete, Nothing, New List(Of SqliteParameter)()))
                results.Add(New Outcome With {.Kind = OutcomeKind.Done})
            Case "EXEC", "EXECUTE"
                Exec(t, scope, results)
            Case "BACKUP"
                Backup(t, scope, results)
            Case "RESTORE"
                Restore(t, scope, results)
            Case "BEGIN"
                BeginTransaction(results)
            Case "COMMIT"
                CommitTransaction(results)
            Case "ROLLBACK"
                RollbackTransaction(results)
            ' PRINT sends nothing here; SQL Server returns its text to the client as an
            ' informational message.
            Case "PRINT"
            Case "RETURN"
                Return Signal.Return
            Case "BREAK"
                Return Signal.Break
            Case "CONTINUE"
                Return Signal.Continue
            Case "RAISERROR"
                ' The first argument is taken as the message text and sent as it stands: a message
                ' number is not looked up, placeholders such as %s and %d are not filled from
                ' later arguments, and the error number is always 50000. A severity of 10 or less
                ' is dropped, where SQL Server sends it as an informational message.
                Dim args = SplitCommas(t.Skip(2).Take(Closing(t, 1) - 2))
                Dim severity = If(args.Count > 1, Convert.ToInt32(Evaluate(args(1), scope)), 16)
                Dim message = Convert.ToString(Evaluate(args(0), scope), CultureInfo.InvariantCulture)
                If severity > 10 Then Throw New TSqlException(50000, message, severity)
            Case Else
                ' Statements not listed above, such as MERGE, GOTO, OPEN or FETCH, fail here with
                ' error 102, though SQL Server runs them.
                Throw New TSqlException(102, String.Format("Incorrect syntax near '{0}'.", t(0).Text))
        End Select
        Return Signal.None
    End Function

    Private Function NameAt(ByVal tokens As List(Of Token), ByVal index As Integer) As String
        If index >= tokens.Count OrElse Not tokens(index).IsName Then Throw New TSqlException(102, "Incorrect syntax: a name was expected.")
        Return tokens(index).Text
    End Function

#End Region

#Region "Statements"

    Private Sub Query(ByVal tokens As List(Of Token), ByVal scope As Scope, ByVal results As List(Of Outcome))
        Dim rows = ReadRows(tokens, scope)
        _rowCount = rows.Values.Count
        results.Add(New Outcome With {.Kind = OutcomeKind.Rows, .Rows = rows, .Count = rows.Values.Count})
    End Sub

    Private Function ReadRows(ByVal tokens As List(Of Token), ByVal scope As Scope) As ResultRows
        Dim parameters As New List(Of SqliteParameter)()
        Dim sql = Translator.Translate(Me, tokens, VariableValue(scope), parameters)
        Dim rows As New ResultRows()
        Using command = NewCommand(sql, parameters)
            Using reader = Sqlite(Function() command.ExecuteReader())
                rows.Names = New String(reader.FieldCount - 1) {}
                rows.DeclaredTypes = New String(reader.FieldCount - 1) {}
                For i = 0 To reader.FieldCount - 1
                    rows.Names(i) = ColumnName(reader.GetName(i))
                    rows.DeclaredTypes(i) = reader.GetDataTypeName(i)
                Next
                If _browseTable Then BaseColumns(reader, rows)
                While Sqlite(Function() reader.Read())
                    Dim values(reader.FieldCount - 1) As Object
                    For i = 0 To reader.FieldCount - 1
                        Try
                            values(i) = reader.GetValue(i)
                        Catch ex As FormatException
                            values(i) = DBNull.Value
                        End Try
                    Next
                    rows.Values.Add(values)
                End While
            End Using
        End Using
        Return rows
    End Function

    ''' <summary>Each column's base table, key flag and name in its table, as SQLite's reader gives them.</summary>
    Private Shared Sub BaseColumns(ByVal reader As SqliteDataReader, ByVal rows As ResultRows)
        Dim schema = reader.GetSchemaTable()
        rows.Tables = New List(Of String)()
        rows.TableNumbers = New Integer(reader.FieldCount - 1) {}
        rows.Keys = New Boolean(reader.FieldCount - 1) {}
        rows.BaseColumns = New String(reader.FieldCount - 1) {}
        For i = 0 To reader.FieldCount - 1
            Dim column = schema.Rows(i)
            Dim table = If(IsDBNull(column("BaseTableName")), "", CStr(column("BaseTableName")))
            If table = "" Then Continue For
            If Not rows.Tables.Contains(table) Then rows.Tables.Add(table)
            rows.TableNumbers(i) = rows.Tables.IndexOf(table) + 1
            rows.Keys(i) = CBool(column("IsKey"))
            rows.BaseColumns(i) = CStr(column("BaseColumnName"))
        Next
    End Sub

    ''' <summary>SQL Server leaves an expression's column without a name; SQLite names it by its text.</summary>
    Private Shared Function ColumnName(ByVal name As String) As String
        If name = "" OrElse Char.IsDigit(name(0)) OrElse name.Any(Function(c) Not (Char.IsLetterOrDigit(c) OrElse "_#$@ ".IndexOf(c) >= 0)) Then Return ""
        Return name
    End Function

    Private Sub Change(ByVal tokens As List(Of Token), ByVal scope As Scope, ByVal results As List(Of Outcome))
        ' DELETE table WHERE ... and INSERT table ... : T-SQL's FROM and INTO are optional.
        If tokens.Count > 1 AndAlso tokens(0).Is("DELETE") AndAlso Not tokens(1).Is("FROM") AndAlso Not tokens(1).Is("TOP") Then
            tokens = New List(Of Token)(tokens)
            tokens.Insert(1, New Token(TokenKind.Word, "FROM"))
        End If
        If tokens.Count > 1 AndAlso tokens(0).Is("INSERT") AndAlso Not tokens(1).Is("INTO") Then
            tokens = New List(Of Token)(tokens)
            tokens.Insert(1, New Token(TokenKind.Word, "INTO"))
        End If
        If tokens(0).Is("UPDATE") Then tokens = Translator.UpdateFromAlias(tokens)
        Dim parameters As New List(Of SqliteParameter)()
        Dim sql = Translator.Translate(Me, tokens, VariableValue(scope), parameters)
        Using command = NewCommand(sql, parameters)
            _rowCount = Sqlite(Function() command.ExecuteNonQuery())
        End Using
        results.Add(If(_noCount, New Outcome With {.Kind = OutcomeKind.Done}, New Outcome With {.Kind = OutcomeKind.Count, .Count = _rowCount}))
    End Sub

    Private Sub AssignBySelect(ByVal tokens As List(Of Token), ByVal scope As Scope)
        Dim targets As New List(Of String)()
        Dim query As New List(Of Token)()
        Dim depth = 0
        For i = 0 To tokens.Count - 1
            Dim t = tokens(i)
            If depth = 0 AndAlso t.Kind = TokenKind.Var AndAlso i + 1 < tokens.Count AndAlso tokens(i + 1).IsSym("=") AndAlso
                (tokens(i - 1).Is("SELECT") OrElse tokens(i - 1).IsSym(",")) Then
                targets.Add(t.Text)
                i += 1
                Continue For
            End If
            If t.IsSym("(") Then depth += 1
            If t.IsSym(")") Then depth -= 1
            query.Add(t)
        Next
        Dim rows = ReadRows(query, scope)
        _rowCount = rows.Values.Count
        If rows.Values.Count = 0 Then Return
        Dim last = rows.Values(rows.Values.Count - 1)
        For i = 0 To targets.Count - 1
            Assign(scope, targets(i), last(i))
        Next
    End Sub

    Private Sub DeclareVariables(ByVal tokens As List(Of Token), ByVal scope As Scope)
        For Each part In SplitCommas(tokens.Skip(1))
            If part.Count < 2 OrElse part(0).Kind <> TokenKind.Var Then Throw New TSqlException(102, "Incorrect syntax near 'DECLARE'.")
            Dim typeStart = If(part(1).Is("AS"), 2, 1)
            Dim equals = part.FindIndex(Function(x) x.IsSym("="))
            Dim typeTokens = part.Skip(typeStart).Take(If(equals < 0, part.Count, equals) - typeStart).ToList()
            If typeTokens.Count > 0 AndAlso (typeTokens(0).Is("TABLE") OrElse typeTokens(0).Is("CURSOR")) Then
                Throw New TSqlException(102, String.Format("The stand-in does not run {0} variables.", typeTokens(0).Text))
            End If
            scope.Variables(part(0).Text) = New Variable With {.TypeName = String.Join(" ", typeTokens.Select(Function(x) x.Text)), .Value = DBNull.Value}
            If equals > 0 Then Assign(scope, part(0).Text, Evaluate(part.Skip(equals + 1).ToList(), scope))
        Next
    End Sub

    Private Sub SetStatement(ByVal tokens As List(Of Token), ByVal scope As Scope)
        If tokens.Count > 2 AndAlso tokens(1).Kind = TokenKind.Var Then
            Dim op = tokens(2).Text
            Dim expression = tokens.Skip(3).ToList()
            If op <> "=" Then
                ' SET @v += x is SET @v = @v + x.
                expression.Insert(0, RawToken("("))
                expression.Insert(0, New Token(TokenKind.Sym, op.Substring(0, 1)))
                expression.Insert(0, tokens(1))
                expression.Add(RawToken(")"))
            End If
            Assign(scope, tokens(1).Text, Evaluate(expression, scope))
        ElseIf tokens.Count > 2 AndAlso tokens(1).Is("NOCOUNT") Then
            _noCount = tokens(2).Is("ON")
        ElseIf tokens.Count > 2 AndAlso tokens(1).Is("NO_BROWSETABLE") Then
            _browseTable = tokens(2).Is("ON")
        End If
        ' Other SET options (ANSI_NULLS, QUOTED_IDENTIFIER, XACT_ABORT, DATEFORMAT, ...) change nothing here.
    End Sub

    Private Sub Use(ByVal name As String, ByVal results As List(Of Outcome))
        Dim old = _database
        If Not DatabaseExists(name) Then
            Throw New TSqlException(911, String.Format("Database '{0}' does not exist. Make sure that the name is entered correctly.", name))
        End If
        ' An open transaction is committed, and Open resets the counter, when the database
        ' changes; in SQL Server a transaction goes on across USE and still needs its own COMMIT
        ' or ROLLBACK.
        If _tranCount > 0 Then RunSqlite("COMMIT")
        Open(name)
        results.Add(New Outcome With {.Kind = OutcomeKind.Database, .NewValue = name, .OldValue = old})
    End Sub

    Private Sub Define(ByVal s As Statement, ByVal scope As Scope, ByVal results As List(Of Outcome))
        Dim t = s.Tokens
        Dim what = If(t.Count > 1, t(1).Upper, "")
        If what = "DATABASE" Then
            Dim name = NameAt(t, 2)
            If DatabaseExists(name) Then
                Throw New TSqlException(1801, String.Format("Database '{0}' already exists. Choose a different database name.", name))
            End If
            File.WriteAllBytes(DatabaseFile(name), New Byte() {})
        ElseIf what = "PROC" OrElse what = "PROCEDURE" OrElse what = "FUNCTION" Then
            Dim kind = If(what = "FUNCTION", "F", "P")
            Dim name = Translator.ObjectName(t, 2)
            If kind = "F" Then Translator.FunctionBody(TSqlText.Tokenize(s.Text()))
            ' Apart from FunctionBody for a function, the text is stored as written, so a
            ' procedure's syntax errors appear only when it is run; SQL Server parses the whole
            ' definition at CREATE and refuses one that does not parse.
            If t(0).Is("CREATE") AndAlso Convert.ToInt64(ScalarSqlite("SELECT COUNT(*) FROM " & ProcedureTable & " WHERE name = @p0", name)) > 0 Then
                Throw New TSqlException(2714, String.Format("There is already an object named '{0}' in the database.", name))
            End If
            Using command = NewCommand("INSERT OR REPLACE INTO " & ProcedureTable & " (name, kind, source) VALUES (@p0, @p1, @p2)",
                                       New List(Of SqliteParameter) From {New SqliteParameter("@p0", name), New SqliteParameter("@p1", kind), New SqliteParameter("@p2", s.Text())})
                Sqlite(Function() command.ExecuteNonQuery())
            End Using
        ElseIf what = "TRIGGER" AndAlso t(0).Is("CREATE") Then
            For Each statement As String In Translator.CreateTrigger(Me, t, VariableValue(scope))
                RunSqlite(statement)
            Next
        ElseIf what = "TRIGGER" Then
            Throw New TSqlException(102, "The stand-in does not alter triggers.")
        ElseIf t(0).Is("ALTER") AndAlso what = "VIEW" Then
            RunSqlite("DROP VIEW IF EXISTS " & QuoteName(Translator.ObjectName(t, 2)))
            Dim parameters As New List(Of SqliteParameter)()
            Dim create = New List(Of Token)(t)
            create(0) = New Token(TokenKind.Word, "CREATE")
            RunSqlite(Translator.TranslateDefinition(Me, create, VariableValue(scope), parameters), parameters)
        ElseIf t(0).Is("ALTER") AndAlso what = "TABLE" Then
            For Each statement As String In Translator.AlterTable(Me, t)
                RunSqlite(statement)
            Next
        Else
            Dim parameters As New List(Of SqliteParameter)()
            RunSqlite(Translator.TranslateDefinition(Me, t, VariableValue(scope), parameters), parameters)
        End If
        results.Add(New Outcome With {.Kind = OutcomeKind.Done})
    End Sub

    Private Sub Drop(ByVal t As List(Of Token), ByVal results As List(Of Outcome))
        Dim what = If(t.Count > 1, t(1).Upper, "")
        Dim ifExists = t.Count > 3 AndAlso t(2).Is("IF") AndAlso t(3).Is("EXISTS")
        Dim names = SplitCommas(t.Skip(If(ifExists, 4, 2)))
        For Each part In names
            Dim name = part.Last(Function(x) x.IsName).Text
            Select Case what
                Case "DATABASE"
                    If Not DatabaseExists(name) Then
                        If ifExists Then Continue For
                        Throw New TSqlException(3701, String.Format("Cannot drop the database '{0}', because it does not exist or you do not have permission.", name))
                    End If
                    ' Only this session's current database counts as in use: another session with
                    ' the file open does not stop the drop, while SQL Server refuses to drop a
                    ' database that any connection is using.
                    If String.Equals(name, _database, StringComparison.OrdinalIgnoreCase) Then
                        Throw New TSqlException(3702, String.Format("Cannot drop database ""{0}"" because it is currently in use.", name))
                    End If
                    For Each suffix In {"", "-wal", "-shm"}
                        File.Delete(DatabaseFile(name) & suffix)
                    Next
                Case "PROC", "PROCEDURE", "FUNCTION"
                    If Not ifExists AndAlso Not ProcedureExists(name) Then
                        Throw New TSqlException(3701, String.Format("Cannot drop the {0} '{1}', because it does not exist or you do not have permission.", what.ToLowerInvariant(), name))
                    End If
                    If ProcedureExists(name) Then RunSqlite("DELETE FROM " & ProcedureTable & " WHERE name = @p0", New List(Of SqliteParameter) From {New SqliteParameter("@p0", name)})
                Case "INDEX"
                    ' DROP INDEX name ON table, or table.name: the stand-in names indexes table_name.
                    Dim onIndex = part.FindIndex(Function(x) x.Is("ON"))
                    Dim table = If(onIndex >= 0, part(onIndex + 1).Text, part(0).Text)
                    Dim index = If(onIndex >= 0, part(0).Text, name)
                    RunSqlite("DROP INDEX IF EXISTS " & QuoteName(table & "_" & index))
                Case Else
                    RunSqlite("DROP " & what & If(ifExists, " IF EXISTS ", " ") & QuoteName(name))
            End Select
        Next
        results.Add(New Outcome With {.Kind = OutcomeKind.Done})
    End Sub

    Public Function ProcedureExists(ByVal name As String) As Boolean
        Return ProcedureSource(name, Nothing) IsNot Nothing
    End Function

    ''' <summary>The CREATE text of a stored procedure ("P") or function ("F"), Nothing when there is none.</summary>
    Public Function ProcedureSource(ByVal name As String, ByVal kind As String) As String
        Dim source = ScalarSqlite("SELECT source FROM " & ProcedureTable & " WHERE name = @p0" & If(kind Is Nothing, "", " AND kind = '" & kind & "'"), name)
        Return If(TypeOf source Is String, CStr(source), Nothing)
    End Function

#End Region

#Region "Procedures"

    Private Sub Exec(ByVal t As List(Of Token), ByVal scope As Scope, ByVal results As List(Of Outcome))
        If t.Count > 1 AndAlso t(1).IsSym("(") Then
            ' EXEC (string): dynamic SQL, a batch of its own.
            Dim text = Evaluate(t.Skip(2).Take(Closing(t, 1) - 2).ToList(), scope)
            RunBatch(Convert.ToString(text, CultureInfo.InvariantCulture), New Scope(), results)
            Return
        End If
        Dim index = 1
        Dim returnTarget As String = Nothing
        If t.Count > 2 AndAlso t(1).Kind = TokenKind.Var AndAlso t(2).IsSym("=") Then
            returnTarget = t(1).Text
            index = 3
        End If
        Dim name = NameAt(t, index)
        ' A schema or database prefix is skipped and only the last name is kept, since each
        ' database has one procedure table; SQL Server looks the procedure up in the schema named.
        While index + 2 < t.Count AndAlso t(index + 1).IsSym(".")
            index += 2
            name = t(index).Text
        End While
        Dim names As New List(Of String)()
        Dim values As New List(Of Object)()
        Dim outputs As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        If index + 1 < t.Count Then
            For Each arg In SplitCommas(t.Skip(index + 1))
                Dim argName As String = ""
                If arg.Count > 2 AndAlso arg(0).Kind = TokenKind.Var AndAlso arg(1).IsSym("=") Then
                    argName = arg(0).Text
                    arg = arg.Skip(2).ToList()
                End If
                If arg.Count > 1 AndAlso (arg.Last().Is("OUTPUT") OrElse arg.Last().Is("OUT")) Then
                    arg = arg.Take(arg.Count - 1).ToList()
                    If arg(0).Kind = TokenKind.Var Then outputs(If(argName = "", "#" & names.Count, argName)) = arg(0).Text
                End If
                names.Add(argName)
                values.Add(If(arg.Count = 1 AndAlso arg(0).Is("DEFAULT"), Nothing, Evaluate(arg, scope)))
            Next
        End If
        Dim outputValues As Dictionary(Of String, Object) = Nothing
        Dim status = ExecuteProcedure(name, names, values, results, outputValues)
        For Each output In outputs
            Dim key = If(output.Key.StartsWith("#"), outputValues.Keys.ElementAtOrDefault(CInt(output.Key.Substring(1))), output.Key)
            If key IsNot Nothing AndAlso outputValues.ContainsKey(key) Then Assign(scope, output.Value, outputValues(key))
        Next
        If returnTarget IsNot Nothing Then Assign(scope, returnTarget, status)
    End Sub

    Public Sub ExecuteProcedure(ByVal name As String, ByVal names As List(Of String), ByVal values As List(Of Object), ByVal results As List(Of Outcome))
        ExecuteProcedure(name, names, values, results, Nothing)
    End Sub

    ''' <summary>
    ''' Runs a stored procedure: the arguments by position or by name (@p = value), its defaults for
    ''' the rest. Gives RETURN's value (0 without one) and the parameters' final values.
    ''' </summary>
    Private Function ExecuteProcedure(ByVal name As String, ByVal names As List(Of String), ByVal values As List(Of Object), ByVal results As List(Of Outcome), ByRef outputValues As Dictionary(Of String, Object)) As Integer
        name = name.Split("."c).Last().Trim("["c, "]"c)
        ' sp_executesql runs its first argument as a batch; the second, the parameter list, is
        ' ignored, and the rest bind by the names they were passed with. Output parameters come
        ' back empty here, where SQL Server copies them to the caller's variables.
        If String.Equals(name, "sp_executesql", StringComparison.OrdinalIgnoreCase) AndAlso values.Count > 0 Then
            Dim inner As New Scope()
            For i = 2 To values.Count - 1
                inner.Variables(names(i)) = New Variable With {.TypeName = "", .Value = values(i)}
            Next
            RunBatch(Convert.ToString(values(0), CultureInfo.InvariantCulture), inner, results)
            outputValues = New Dictionary(Of String, Object)()
            Return 0
        End If
        Dim source = ProcedureSource(name, "P")
        If source Is Nothing Then Throw New TSqlException(2812, String.Format("Could not find stored procedure '{0}'.", name))
        Dim tokens = TSqlText.Tokenize(source)
        Dim first, last As Integer
        Dim asIndex = Translator.ProcedureHeader(tokens, first, last)
        Dim scope As New Scope()
        Dim position = 0
        For Each declaration In SplitCommas(tokens.Skip(first).Take(last - first + 1))
            If declaration.Count = 0 OrElse declaration(0).Kind <> TokenKind.Var Then Continue For
            Dim parameter = declaration(0).Text
            Dim equals = declaration.FindIndex(Function(x) x.IsSym("="))
            Dim typeTokens = declaration.Skip(1).Take(If(equals < 0, declaration.Count, equals) - 1).Where(Function(x) Not (x.Is("OUTPUT") OrElse x.Is("OUT") OrElse x.Is("READONLY")))
            scope.Variables(parameter) = New Variable With {.TypeName = String.Join(" ", typeTokens.Select(Function(x) x.Text)), .Value = DBNull.Value}
            Dim given = names.FindIndex(Function(x) String.Equals(x, parameter, StringComparison.OrdinalIgnoreCase))
            If given < 0 AndAlso position < names.Count AndAlso names(position) = "" Then given = position
            If given >= 0 AndAlso values(given) IsNot Nothing Then
                Assign(scope, parameter, values(given))
            ElseIf equals > 0 Then
                Assign(scope, parameter, Evaluate(declaration.Skip(equals + 1).Where(Function(x) Not (x.Is("OUTPUT") OrElse x.Is("OUT"))).ToList(), scope))
            ElseIf given < 0 Then
                Throw New TSqlException(201, String.Format("Procedure or function '{0}' expects parameter '{1}', which was not supplied.", name, parameter))
            End If
            position += 1
        Next
        Dim body = source.Substring(tokens(asIndex).End)
        Dim statements = TSqlText.Split(TSqlText.Tokenize(body))
        For Each s In statements
            s.Source = body
        Next
        Dim index = 0
        Dim status = 0
        ' SET options made in a procedure last until it returns.
        Dim noCount = _noCount
        While index < statements.Count
            Dim node = Parse(statements, index)
            ' Only a RETURN with a value at the body's top level sets the status; one inside IF,
            ' WHILE or BEGIN...END ends the procedure through Signal.Return with status 0, whereas
            ' SQL Server returns its value from any depth.
            If node.Kind = "statement" AndAlso node.Statement.First().Is("RETURN") AndAlso node.Statement.Tokens.Count > 1 Then
                status = Convert.ToInt32(Evaluate(node.Statement.Tokens.Skip(1).ToList(), scope))
                Exit While
            End If
            If Run(node, scope, results) = Signal.Return Then Exit While
        End While
        _noCount = noCount
        outputValues = scope.Variables.ToDictionary(Function(v) v.Key, Function(v) v.Value.Value, StringComparer.OrdinalIgnoreCase)
        Return status
    End Function

#End Region

#Region "Backups"

    ''' <summary>
    ''' BACKUP DATABASE name TO DISK = 'file' [WITH ...]: a copy of the database's file (VACUUM
    ''' INTO) holding, in table __backup, the database's name; a file without a folder goes to the
    ''' data folder, the server's backup folder. The file is always written anew (as WITH INIT);
    ''' the other options change nothing here.
    ''' </summary>
    Private Sub Backup(ByVal t As List(Of Token), ByVal scope As Scope, ByVal results As List(Of Outcome))
        If t.Count < 7 OrElse Not t(1).Is("DATABASE") OrElse Not t(3).Is("TO") OrElse Not t(4).Is("DISK") Then Throw New TSqlException(102, "Incorrect syntax near 'BACKUP'.")
        Dim database = Argument(t(2), scope)
        If Not DatabaseExists(database) Then Throw New TSqlException(911, String.Format("Database '{0}' does not exist. Make sure that the name is entered correctly.", database))
        Dim file = BackupPath(Argument(t(6), scope))
        Dim finished = Now.ToString("yyyy-MM-dd HH:mm:ss.fff", CultureInfo.InvariantCulture)
        If IO.File.Exists(file) Then IO.File.Delete(file)
        RunFile(DatabaseFile(database), "VACUUM INTO @p0", file)
        RunFile(file, "CREATE TABLE __backup (database_name TEXT)")
        RunFile(file, "INSERT INTO __backup VALUES (@p0)", database)
        History("INSERT INTO __backupset VALUES (@p0, @p1)", database, finished)
        results.Add(New Outcome With {.Kind = OutcomeKind.Done})
    End Sub

    ''' <summary>
    ''' RESTORE FILELISTONLY FROM DISK = 'file': the backed-up database's one file (LogicalName,
    ''' PhysicalName). RESTORE DATABASE name FROM DISK = 'file' [WITH ...]: the database made from
    ''' the copy; another database of that name is replaced only WITH REPLACE. MOVE needs nothing
    ''' here: each database is the file name.db of the data folder.
    ''' </summary>
    Private Sub Restore(ByVal t As List(Of Token), ByVal scope As Scope, ByVal results As List(Of Outcome))
        Dim fromAt = t.FindIndex(Function(x) x.Is("FROM"))
        If fromAt < 0 OrElse fromAt + 3 >= t.Count OrElse Not t(fromAt + 1).Is("DISK") Then Throw New TSqlException(102, "Incorrect syntax near 'RESTORE'.")
        Dim file = BackupPath(Argument(t(fromAt + 3), scope))
        If Not IO.File.Exists(file) Then Throw New TSqlException(3201, String.Format("Cannot open backup device '{0}'. Operating system error 2(The system cannot find the file specified.).", file))
        Dim source = CStr(ReadFile(file, "SELECT database_name FROM __backup")(0)(0))
        If t(1).Is("FILELISTONLY") Then
            Dim rows As New ResultRows With {.Names = {"LogicalName", "PhysicalName"}, .DeclaredTypes = {"NVARCHAR", "NVARCHAR"}}
            rows.Values.Add(New Object() {source, DatabaseFile(source)})
            results.Add(New Outcome With {.Kind = OutcomeKind.Rows, .Rows = rows, .Count = 1})
            Return
        End If
        If Not t(1).Is("DATABASE") Then Throw New TSqlException(102, "Incorrect syntax near 'RESTORE'.")
        Dim database = Argument(t(2), scope)
        If DatabaseExists(database) AndAlso Not String.Equals(database, source, StringComparison.OrdinalIgnoreCase) AndAlso Not t.Skip(fromAt).Any(Function(x) x.Is("REPLACE")) Then
            Throw New TSqlException(3154, String.Format("The backup set holds a backup of a database other than the existing '{0}' database.", database))
        End If
        IO.File.Copy(file, DatabaseFile(database), True)
        IO.File.Delete(DatabaseFile(database) & "-wal")
        IO.File.Delete(DatabaseFile(database) & "-shm")
        RunFile(DatabaseFile(database), "DROP TABLE __backup")
        results.Add(New Outcome With {.Kind = OutcomeKind.Done})
    End Sub

    ''' <summary>msdb's backup history: the database and finish time of each backup made.</summary>
    Public Function BackupHistory() As List(Of Object())
        Return History("SELECT database_name, backup_finish_date FROM __backupset")
    End Function

    ''' <summary>Runs a statement on the backup history, a table of master's file.</summary>
    Private Function History(ByVal sql As String, ByVal ParamArray values As Object()) As List(Of Object())
        RunFile(DatabaseFile("master"), "CREATE TABLE IF NOT EXISTS __backupset (database_name TEXT, backup_finish_date TEXT)")
        Return ReadFile(DatabaseFile("master"), sql, values)
    End Function

    ''' <summary>A name or string as it stands, or the value of a variable.</summary>
    Private Function Argument(ByVal token As Token, ByVal scope As Scope) As String
        If token.Kind = TokenKind.Var Then Return Convert.ToString(VariableValue(scope)(token.Text), CultureInfo.InvariantCulture)
        Return token.Text
    End Function

    Private Function BackupPath(ByVal file As String) As String
        Return Path.Combine(_dataFolder, file)
    End Function

    ''' <summary>Runs one statement on another SQLite file than the session's.</summary>
    Private Shared Sub RunFile(ByVal file As String, ByVal sql As String, ByVal ParamArray values As Object())
        ReadFile(file, sql, values)
    End Sub

    Private Shared Function ReadFile(ByVal file As String, ByVal sql As String, ByVal ParamArray values As Object()) As List(Of Object())
        Dim rows As New List(Of Object())()
        Using connection As New SqliteConnection("Data Source=" & file & ";Version=3;BinaryGUID=False;Journal Mode=WAL"), command = connection.CreateCommand()
            connection.Open()
            command.CommandText = sql
            For i = 0 To values.Length - 1
                command.Parameters.Add(New SqliteParameter("@p" & i, values(i)))
            Next
            Using reader = Sqlite(Function() command.ExecuteReader())
                While reader.Read()
                    Dim row(reader.FieldCount - 1) As Object
                    reader.GetValues(row)
                    rows.Add(row)
                End While
            End Using
        End Using
        Return rows
    End Function

#End Region

#Region "Transactions"

    Public Sub BeginTransaction(ByVal results As List(Of Outcome))
        If _tranCount = 0 Then RunSqlite("BEGIN")
        _tranCount += 1
        results.Add(New Outcome With {.Kind = OutcomeKind.TransactionBegun})
    End Sub

    Public Sub CommitTransaction(ByVal results As List(Of Outcome))
        If _tranCount = 0 Then Throw New TSqlException(3902, "The COMMIT TRANSACTION request has no corresponding BEGIN TRANSACTION.")
        _tranCount -= 1
        If _tranCount = 0 Then
            RunSqlite("COMMIT")
            results.Add(New Outcome With {.Kind = OutcomeKind.TransactionCommitted})
        End If
    End Sub

    Public Sub RollbackTransaction(ByVal results As List(Of Outcome))
        If _tranCount = 0 Then Throw New TSqlException(3903, "The ROLLBACK TRANSACTION request has no corresponding BEGIN TRANSACTION.")
        _tranCount = 0
        RunSqlite("ROLLBACK")
        results.Add(New Outcome With {.Kind = OutcomeKind.TransactionRolledBack})
    End Sub

#End Region

#Region "Values"

    Private Function VariableValue(ByVal scope As Scope) As Func(Of String, Object)
        Return Function(name As String) As Object
                   Dim variable As Variable = Nothing
                   If Not scope.Variables.TryGetValue(name, variable) Then
                       Throw New TSqlException(137, String.Format("Must declare the scalar variable ""{0}"".", name))
                   End If
                   Return variable.Value
               End Function
    End Function

    ''' <summary>The value of a T-SQL expression, worked out by SQLite.</summary>
    Private Function Evaluate(ByVal expression As List(Of Token), ByVal scope As Scope) As Object
        If expression.Count = 1 AndAlso expression(0).Kind = TokenKind.Str Then Return expression(0).Text
        If expression.Count = 1 AndAlso expression(0).Kind = TokenKind.Var AndAlso Not expression(0).Text.StartsWith("@@") Then
            Return VariableValue(scope)(expression(0).Text)
        End If
        Dim tokens As New List(Of Token) From {New Token(TokenKind.Word, "SELECT")}
        tokens.AddRange(expression)
        Dim parameters As New List(Of SqliteParameter)()
        Dim sql = Translator.Translate(Me, tokens, VariableValue(scope), parameters)
        Using command = NewCommand(sql, parameters)
            Return Sqlite(Function() command.ExecuteScalar())
        End Using
    End Function

    ''' <summary>Sets a variable, turning the value into the variable's declared type as T-SQL does.</summary>
    Private Sub Assign(ByVal scope As Scope, ByVal name As String, ByVal value As Object)
        Dim variable As Variable = Nothing
        If Not scope.Variables.TryGetValue(name, variable) Then
            Throw New TSqlException(137, String.Format("Must declare the scalar variable ""{0}"".", name))
        End If
        variable.Value = ConvertToType(variable.TypeName, value)
    End Sub

    Private Shared Function ConvertToType(ByVal typeName As String, ByVal value As Object) As Object
        If value Is Nothing OrElse TypeOf value Is DBNull OrElse typeName = "" Then Return If(value, DBNull.Value)
        Dim inv = CultureInfo.InvariantCulture
        Dim baseName = typeName.Split("("c)(0).Trim().ToUpperInvariant()
        Try
            Select Case baseName
                Case "INT", "INTEGER", "BIGINT", "SMALLINT", "TINYINT"
                    ' Every integer type becomes a Long with no range check, so 300 in a TINYINT
                    ' or 3000000000 in an INT is kept as given; SQL Server raises an arithmetic
                    ' overflow error instead.
                    If TypeOf value Is String Then Return Long.Parse(CStr(value).Trim(), inv)
                    Return Convert.ToInt64(value, inv)
                Case "BIT"
                    ' A trimmed string other than "0" or "false" gives 1, so 'abc' sets a BIT to
                    ' 1; SQL Server accepts 'true' and 'false' but fails to convert other
                    ' non-numeric text.
                    If TypeOf value Is String Then Return If(CStr(value).Trim() = "0" OrElse String.Equals(CStr(value).Trim(), "false", StringComparison.OrdinalIgnoreCase), 0L, 1L)
                    Return If(Convert.ToDouble(value, inv) <> 0, 1L, 0L)
                Case "DECIMAL", "NUMERIC", "MONEY", "SMALLMONEY"
                    ' The value keeps all its digits: a DECIMAL(5,2) set to 1.005 holds 1.005
                    ' here, where SQL Server rounds to the declared scale and holds 1.01; MONEY is
                    ' not rounded to four places either.
                    Return Convert.ToDecimal(value, inv)
                Case "FLOAT", "REAL"
                    ' REAL is held as a double here; in SQL Server REAL is single precision, so
                    ' its values keep more digits here than SQL Server would.
                    Return Convert.ToDouble(value, inv)
                Case "CHAR", "VARCHAR", "NCHAR", "NVARCHAR", "TEXT", "NTEXT", "SYSNAME"
                    Dim text = If(TypeOf value Is Date, CDate(value).ToString("yyyy-MM-dd HH:mm:ss.fff", inv), Convert.ToString(value, inv))
                    Dim parts = typeName.Split("("c, ")"c)
                    Dim size As Integer
                    If parts.Length > 1 AndAlso Integer.TryParse(parts(1).Trim(), size) AndAlso text.Length > size Then text = text.Substring(0, size)
                    Return text
                Case "DATETIME", "DATETIME2", "SMALLDATETIME", "DATE"
                    If TypeOf value Is Date Then Return value
                    Return Date.Parse(CStr(value), inv)
                Case "UNIQUEIDENTIFIER"
                    If TypeOf value Is Guid Then Return value
                    Return New Guid(CStr(value))
            End Select
        Catch ex As FormatException
            Throw New TSqlException(245, String.Format("Conversion failed when converting the value '{0}' to data type {1}.", value, typeName))
        End Try
        Return value
    End Function

    ''' <summary>A value as SQLite stores it: whole numbers as integers, dates as text that sorts.</summary>
    Public Shared Function SqliteValue(ByVal value As Object) As Object
        If value Is Nothing OrElse TypeOf value Is DBNull Then Return DBNull.Value
        Dim inv = CultureInfo.InvariantCulture
        If TypeOf value Is Boolean Then Return If(CBool(value), 1L, 0L)
        If TypeOf value Is Integer OrElse TypeOf value Is Short OrElse TypeOf value Is Byte OrElse TypeOf value Is Long Then Return Convert.ToInt64(value)
        If TypeOf value Is Decimal Then Return CDec(value).ToString(inv)
        If TypeOf value Is Single Then Return CDbl(CSng(value))
        If TypeOf value Is Date Then Return CDate(value).ToString("yyyy-MM-dd HH:mm:ss.fff", inv)
        If TypeOf value Is Guid Then Return CType(value, Guid).ToString("D").ToUpperInvariant()
        If TypeOf value Is TimeSpan Then Return CType(value, TimeSpan).ToString("c", inv)
        Return value
    End Function

#End Region

#Region "SQLite"

    Private Function NewCommand(ByVal sql As String, ByVal parameters As List(Of SqliteParameter)) As SqliteCommand
        Dim command = _connection.CreateCommand()
        command.CommandText = sql
        command.CommandTimeout = 30
        If parameters IsNot Nothing Then
            For Each p In parameters
                command.Parameters.Add(p)
            Next
        End If
        Return command
    End Function

    Public Sub RunSqlite(ByVal sql As String, Optional ByVal parameters As List(Of SqliteParameter) = Nothing)
        Using command = NewCommand(sql, parameters)
            Sqlite(Function() command.ExecuteNonQuery())
        End Using
    End Sub

    Public Function ScalarSqlite(ByVal sql As String, Optional ByVal p0 As Object = Nothing) As Object
        Dim parameters As New List(Of SqliteParameter)()
        If p0 IsNot Nothing Then parameters.Add(New SqliteParameter("@p0", p0))
        Using command = NewCommand(sql, parameters)
            Return Sqlite(Function() command.ExecuteScalar())
        End Using
    End Function

    ''' <summary>Runs a SQLite call, reporting its failure as the T-SQL error SQL Server gives for it.</summary>
    Private Shared Function Sqlite(Of T)(ByVal action As Func(Of T)) As T
        Try
            Return action()
        Catch ex As SqliteException
            Dim message = ex.Message.Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).Last().Trim()
            Dim detail = If(message.Contains(": "), message.Substring(message.IndexOf(": ") + 2), message)
            If message.StartsWith("no such table") Then Throw New TSqlException(208, String.Format("Invalid object name '{0}'.", detail))
            If message.StartsWith("no such column") Then Throw New TSqlException(207, String.Format("Invalid column name '{0}'.", detail.Split("."c).Last()))
            If message.StartsWith("UNIQUE constraint failed") Then Throw New TSqlException(2627, String.Format("Violation of PRIMARY KEY or UNIQUE KEY constraint. Cannot insert duplicate key ({0}).", detail), 14)
            If message.StartsWith("NOT NULL constraint failed") Then
                Dim parts = detail.Split("."c)
                Throw New TSqlException(515, String.Format("Cannot insert the value NULL into column '{0}', table '{1}'; column does not allow nulls.", parts.Last(), parts(0)))
            End If
            If message.Contains("already exists") Then Throw New TSqlException(2714, String.Format("There is already an object named '{0}' in the database.", message.Split(" "c)(1)))
            If message.Contains("syntax error") Then Throw New TSqlException(102, String.Format("Incorrect syntax ({0}).", message))
            ' Any other SQLite failure is reported as error 50000, the number SQL Server gives a
            ' RAISERROR with message text, carrying SQLite's own message rather than the matching
            ' SQL Server error.
            Throw New TSqlException(50000, message)
        End Try
    End Function

#End Region

End Class

''' <summary>PARSENAME(name, part): part 1 is the last of up to four dot-separated parts.</summary>
<SqliteFunction(Name:="parsename", Arguments:=2, FuncType:=FunctionType.Scalar)>
Friend Class ParseNameFunction
    Inherits SqliteFunction

    Public Overrides Function Invoke(ByVal args As Object()) As Object
        If args(0) Is Nothing OrElse TypeOf args(0) Is DBNull Then Return DBNull.Value
        Dim parts = Convert.ToString(args(0), CultureInfo.InvariantCulture).Split("."c)
        Dim part = Convert.ToInt32(args(1))
        If parts.Length > 4 OrElse part < 1 OrElse part > parts.Length Then Return DBNull.Value
        Dim value = parts(parts.Length - part).Trim("["c, "]"c)
        Return If(value = "", CObj(DBNull.Value), value)
    End Function
End Class

''' <summary>QUOTENAME(name[, quote]): the name in brackets (or the quote given), its closing quote doubled.</summary>
<SqliteFunction(Name:="quotename", Arguments:=-1, FuncType:=FunctionType.Scalar)>
Friend Class QuoteNameFunction
    Inherits SqliteFunction

    Public Overrides Function Invoke(ByVal args As Object()) As Object
        ' Any quote string is used and a name of any length is quoted; SQL Server's QUOTENAME
        ' returns NULL for a name over 128 characters or an unsupported quote character, and
        ' closes an opening ( < or { with its matching closing character, where this puts the same
        ' character at both ends.
        If args.Length = 0 OrElse args(0) Is Nothing OrElse TypeOf args(0) Is DBNull Then Return DBNull.Value
        Dim name = Convert.ToString(args(0), CultureInfo.InvariantCulture)
        Dim quote = If(args.Length > 1, Convert.ToString(args(1), CultureInfo.InvariantCulture), "[")
        If quote = "[" OrElse quote = "]" Then Return "[" & name.Replace("]", "]]") & "]"
        Return quote & name.Replace(quote, quote & quote) & quote
    End Function
End Class
