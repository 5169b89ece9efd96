' Stand-in for Microsoft SQL Server: turns the T-SQL forms of one statement into SQLite's:
' [bracketed] and dbo.-qualified names, N'' strings, TOP n, GETDATE(), ISNULL, LEN, CONVERT and
' CAST types, SCOPE_IDENTITY() and @@IDENTITY, @@ROWCOUNT, table hints, COLLATE, + between
' strings, DB_ID, DB_NAME, OBJECT_ID, SERVERPROPERTY (the machine's name), fn_my_permissions, the system views sysfiles, sysobjects,
' sys.databases, msdb's backupset and INFORMATION_SCHEMA.TABLES/COLUMNS, calls of the database's scalar functions (inlined), IDENTITY
' columns and the other table options of CREATE TABLE, CREATE INDEX and ALTER TABLE ADD, and
' CREATE TRIGGER.
' It also turns COL_LENGTH and UPDATE alias SET ... FROM table alias into SQLite's forms.
' Variables become SQLite parameters.
Imports System.Globalization
Imports Mono.Data.Sqlite

Friend Module Translator

    ''' <summary>
    ''' GETDATE and CURRENT_TIMESTAMP give text in local time with fractional seconds from SQLite's
    ''' strftime, not a datetime value as in SQL Server.
    ''' </summary>
    Private Const NowExpression As String = "strftime('%Y-%m-%d %H:%M:%f','now','localtime')"

    ''' <summary>
    ''' Hints in this set are removed, so they have no locking or isolation effect here, unlike SQL
    ''' Server.
    ''' </summary>
    Private ReadOnly HintWords As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
        "NOLOCK", "READUNCOMMITTED", "READCOMMITTED", "ROWLOCK", "UPDLOCK", "HOLDLOCK", "NOWAIT", "TABLOCK", "TABLOCKX", "PAGLOCK", "READPAST", "XLOCK", "SERIALIZABLE", "REPEATABLEREAD"}

    Private ReadOnly BuiltIns As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
        "COUNT", "SUM", "MIN", "MAX", "AVG", "ISNULL", "IFNULL", "COALESCE", "NULLIF", "CONVERT", "CAST", "GETDATE", "LEN", "UPPER", "LOWER",
        "LTRIM", "RTRIM", "REPLACE", "SUBSTRING", "ROUND", "ABS", "EXISTS", "IN", "VALUES", "PARSENAME", "SCOPE_IDENTITY", "OBJECT_ID",
        "DB_ID", "DB_NAME", "SERVERPROPERTY", "KEY", "CHECK", "REFERENCES", "AND", "OR", "NOT", "ON", "WHERE", "AS", "SELECT", "FROM", "JOIN"}

    Private ReadOnly TextTypes As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
        "CHAR", "VARCHAR", "NCHAR", "NVARCHAR", "TEXT", "NTEXT", "SYSNAME", "UNIQUEIDENTIFIER", "XML"}

    Private ReadOnly ColumnConstraintWords As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
        "NOT", "NULL", "CONSTRAINT", "PRIMARY", "UNIQUE", "CHECK", "REFERENCES", "COLLATE", "IDENTITY", "DEFAULT", "FOREIGN", "ROWGUIDCOL", "SPARSE"}

    Private Class Context
        Public Engine As SqlEngine
        Public Variables As Func(Of String, Object)
        Public Parameters As List(Of SqliteParameter)
        Public ReadOnly Names As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    End Class

    ''' <summary>A statement (or expression) in SQLite's SQL; its variables are added to parameters.</summary>
    Public Function Translate(ByVal engine As SqlEngine, ByVal source As List(Of Token), ByVal variables As Func(Of String, Object), ByVal parameters As List(Of SqliteParameter)) As String
        Dim context As New Context With {.Engine = engine, .Variables = variables, .Parameters = parameters}
        Return Emit(Pass(RewriteCasts(ExpandFunctions(engine, StripSchemas(source), 0)), context))
    End Function

    ''' <summary>Drops dbo. and the database of db.dbo.name and db..name: SQLite knows one schema.</summary>
    Private Function StripSchemas(ByVal tokens As List(Of Token)) As List(Of Token)
        Dim result As New List(Of Token)()
        Dim i = 0
        While i < tokens.Count
            Dim t = tokens(i)
            Dim dotted = i + 1 < tokens.Count AndAlso tokens(i + 1).IsSym(".")
            ' A database qualifier is dropped, so db.dbo.t and db..t both name t in the current
            ' database, whereas SQL Server reads the other database; schemas other than dbo stay
            ' in place.
            If t.IsName AndAlso t.Upper = "DBO" AndAlso dotted Then
                If result.Count >= 2 AndAlso result(result.Count - 1).IsSym(".") AndAlso result(result.Count - 2).IsName Then result.RemoveRange(result.Count - 2, 2)
                i += 2
                Continue While
            End If
            If t.IsName AndAlso dotted AndAlso i + 2 < tokens.Count AndAlso tokens(i + 2).IsSym(".") Then
                i += 3
                Continue While
            End If
            result.Add(t)
            i += 1
        End While
        Return result
    End Function

    ''' <summary>Puts the body of each call of the database's scalar functions in place of the call.</summary>
    Private Function ExpandFunctions(ByVal engine As SqlEngine, ByVal tokens As List(Of Token), ByVal level As Integer) As List(Of Token)
        ' Expansion stops after eight nested levels and leaves deeper calls as written, while SQL
        ' Server allows 32 levels of nesting.
        If level > 8 Then Return tokens
        Dim result As New List(Of Token)()
        Dim i = 0
        While i < tokens.Count
            Dim t = tokens(i)
            If t.IsName AndAlso i + 1 < tokens.Count AndAlso tokens(i + 1).IsSym("(") AndAlso Not BuiltIns.Contains(t.Text) AndAlso
                (i = 0 OrElse Not tokens(i - 1).IsSym(".")) Then
                Dim source = engine.ProcedureSource(t.Text, "F")
                If source IsNot Nothing Then
                    Dim names As New List(Of String)()
                    Dim body = FunctionBody(TSqlText.Tokenize(source), names)
                    Dim close = Closing(tokens, i + 1)
                    Dim args = SplitCommas(tokens.Skip(i + 2).Take(close - i - 2))
                    Dim expanded As New List(Of Token) From {New Token(TokenKind.Sym, "(")}
                    For Each bodyToken In body
                        Dim k = If(bodyToken.Kind = TokenKind.Var, names.FindIndex(Function(n) String.Equals(n, bodyToken.Text, StringComparison.OrdinalIgnoreCase)), -1)
                        If k >= 0 AndAlso k < args.Count Then
                            expanded.Add(New Token(TokenKind.Sym, "("))
                            expanded.AddRange(args(k))
                            expanded.Add(New Token(TokenKind.Sym, ")"))
                        Else
                            expanded.Add(bodyToken)
                        End If
                    Next
                    expanded.Add(New Token(TokenKind.Sym, ")"))
                    result.AddRange(ExpandFunctions(engine, StripSchemas(expanded), level + 1))
                    i = close + 1
                    Continue While
                End If
            End If
            result.Add(t)
            i += 1
        End While
        Return result
    End Function

    ''' <summary>
    ''' The parameter names and the RETURN expression of CREATE FUNCTION name (@p type, ...)
    ''' RETURNS type AS [BEGIN] RETURN expression [END]: the scalar functions the stand-in runs.
    ''' </summary>
    Public Function FunctionBody(ByVal tokens As List(Of Token), Optional ByVal names As List(Of String) = Nothing) As List(Of Token)
        Dim open = tokens.FindIndex(Function(x) x.IsSym("("))
        If open < 0 Then Throw New TSqlException(102, "Incorrect syntax in CREATE FUNCTION.")
        Dim close = Closing(tokens, open)
        If names IsNot Nothing Then
            For Each part In SplitCommas(tokens.Skip(open + 1).Take(close - open - 1))
                If part.Count > 0 Then names.Add(part(0).Text)
            Next
        End If
        Dim asIndex = tokens.FindIndex(close, Function(x) x.Is("AS"))
        Dim body = tokens.Skip(asIndex + 1).ToList()
        If body.Count > 2 AndAlso body(0).Is("BEGIN") AndAlso body(body.Count - 1).Is("END") Then body = body.Skip(1).Take(body.Count - 2).ToList()
        ' Table-valued and multi-statement functions raise error 102 here, while SQL Server runs
        ' both.
        If asIndex < 0 OrElse body.Count < 2 OrElse Not body(0).Is("RETURN") OrElse tokens(close + 2).Is("TABLE") Then
            Throw New TSqlException(102, "The stand-in runs scalar functions whose body is RETURN (expression).")
        End If
        Return body.Skip(1).ToList()
    End Function

    ''' <summary>CONVERT(type, x[, style]) becomes CAST(x AS type); CAST's T-SQL types become SQLite's.</summary>
    Private Function RewriteCasts(ByVal source As List(Of Token)) As List(Of Token)
        Dim tokens As New List(Of Token)(source)
        For i = tokens.Count - 2 To 0 Step -1
            If Not tokens(i + 1).IsSym("(") Then Continue For
            ' A third style argument is ignored, so CONVERT(varchar(10), d, 103) keeps the stored
            ' text instead of formatting d in style 103 as SQL Server does.
            If tokens(i).Is("CONVERT") Then
                Dim close = Closing(tokens, i + 1)
                Dim args = SplitCommas(tokens.Skip(i + 2).Take(close - i - 2))
                Dim cast As New List(Of Token) From {New Token(TokenKind.Word, "CAST"), New Token(TokenKind.Sym, "(")}
                cast.AddRange(args(1))
                cast.Add(New Token(TokenKind.Word, "AS"))
                cast.Add(RawToken(SqliteType(args(0))))
                cast.Add(New Token(TokenKind.Sym, ")"))
                tokens.RemoveRange(i, close - i + 1)
                tokens.InsertRange(i, cast)
            ElseIf tokens(i).Is("CAST") Then
                Dim close = Closing(tokens, i + 1)
                Dim depth = 0
                Dim asIndex = -1
                For j = i + 1 To close
                    If tokens(j).IsSym("(") Then depth += 1
                    If tokens(j).IsSym(")") Then depth -= 1
                    If depth = 1 AndAlso tokens(j).Is("AS") Then asIndex = j
                Next
                If asIndex < 0 OrElse tokens(asIndex + 1).Kind = TokenKind.Raw Then Continue For
                Dim type = SqliteType(tokens.Skip(asIndex + 1).Take(close - asIndex - 1).ToList())
                tokens.RemoveRange(asIndex + 1, close - asIndex - 1)
                tokens.Insert(asIndex + 1, RawToken(type))
            End If
        Next
        Return tokens
    End Function

    ''' <summary>The SQLite type a T-SQL type is cast to: text for strings and dates, which SQLite keeps as text.</summary>
    Private Function SqliteType(ByVal type As List(Of Token)) As String
        Select Case type(0).Upper
            ' Lengths are dropped with the type, so CAST('abcdef' AS VARCHAR(3)) stays 'abcdef'
            ' here where SQL Server gives 'abc'; date types become text, not dates.
            Case "CHAR", "VARCHAR", "NCHAR", "NVARCHAR", "TEXT", "NTEXT", "SYSNAME", "DATETIME", "DATETIME2", "SMALLDATETIME", "DATE", "TIME", "UNIQUEIDENTIFIER", "XML"
                Return "TEXT"
            Case "INT", "INTEGER", "BIGINT", "SMALLINT", "TINYINT", "BIT"
                Return "INTEGER"
            Case "DECIMAL", "NUMERIC", "MONEY", "SMALLMONEY"
                Return "NUMERIC"
            Case "FLOAT", "REAL"
                Return "REAL"
            Case "VARBINARY", "BINARY", "IMAGE"
                Return "BLOB"
        End Select
        Return Emit(type)
    End Function

    Private Function Pass(ByVal tokens As List(Of Token), ByVal context As Context) As List(Of Token)
        Dim output As New List(Of Token)()
        Dim limits As New List(Of KeyValuePair(Of Integer, List(Of Token)))()
        Dim depth = 0
        Dim engine = context.Engine
        Dim closeLimits = Sub(level As Integer)
                              For Each limit In limits.Where(Function(x) x.Key = level).ToList()
                                  output.Add(RawToken("LIMIT"))
                                  output.AddRange(limit.Value)
                                  limits.Remove(limit)
                              Next
                          End Sub
        Dim i = 0
        While i < tokens.Count
            Dim t = tokens(i)
            Dim isCall = i + 1 < tokens.Count AndAlso tokens(i + 1).IsSym("(")
            Dim previous = If(output.Count > 0, output(output.Count - 1), Nothing)
            Dim afterFrom = previous IsNot Nothing AndAlso (previous.Is("FROM") OrElse previous.Is("JOIN"))
            ' Table hints: WITH (NOLOCK), (NOLOCK).
            If t.Is("WITH") AndAlso isCall AndAlso i + 2 < tokens.Count AndAlso HintWords.Contains(tokens(i + 2).Text) Then
                i = Closing(tokens, i + 1) + 1
                Continue While
            End If
            If t.IsSym("(") AndAlso i + 1 < tokens.Count AndAlso HintWords.Contains(tokens(i + 1).Text) AndAlso tokens(i + 1).Kind = TokenKind.Word Then
                i = Closing(tokens, i) + 1
                Continue While
            End If
            If t.Is("TOP") Then
                Dim count As List(Of Token)
                If isCall Then
                    Dim close = Closing(tokens, i + 1)
                    count = tokens.Skip(i + 1).Take(close - i).ToList()
                    i = close + 1
                Else
                    count = New List(Of Token) From {tokens(i + 1)}
                    i += 2
                End If
                ' PERCENT and WITH TIES are dropped, so TOP 10 PERCENT gives at most 10 rows here,
                ' where SQL Server gives a tenth of the rows, and WITH TIES adds rows that tie the
                ' last.
                If i < tokens.Count AndAlso tokens(i).Is("PERCENT") Then i += 1
                If i + 1 < tokens.Count AndAlso tokens(i).Is("WITH") AndAlso tokens(i + 1).Is("TIES") Then i += 2
                limits.Add(New KeyValuePair(Of Integer, List(Of Token))(depth, Pass(count, context)))
                Continue While
            End If
            If t.IsSym("(") Then depth += 1
            If t.IsSym(")") Then
                closeLimits(depth)
                depth -= 1
            End If
            Select Case t.Kind
                Case TokenKind.Var
                    output.Add(Variable(t, context))
                    i += 1
                    Continue While
                Case TokenKind.Word, TokenKind.Quoted
                    Dim replacement = Replace(tokens, i, context, afterFrom)
                    If replacement IsNot Nothing Then
                        output.AddRange(replacement)
                        Continue While
                    End If
                Case TokenKind.Sym
                    ' + becomes || only beside a string literal, a variable holding a string or
                    ' one of the listed text functions; two text columns are added as numbers by
                    ' SQLite instead of joined as in SQL Server.
                    If t.Text = "+" AndAlso i > 0 AndAlso i + 1 < tokens.Count AndAlso (IsText(tokens(i - 1), context) OrElse IsText(tokens(i + 1), context)) Then
                        output.Add(RawToken("||"))
                        i += 1
                        Continue While
                    End If
            End Select
            output.Add(t)
            i += 1
        End While
        closeLimits(0)
        Return output
    End Function

    ''' <summary>
    ''' Whether an operand of + is text, so that + joins strings: a string literal, a variable
    ''' holding text, or a call of a function that gives text.
    ''' </summary>
    Private Function IsText(ByVal operand As Token, ByVal context As Context) As Boolean
        Select Case operand.Kind
            Case TokenKind.Str
                Return True
            Case TokenKind.Var
                If operand.Text.StartsWith("@@") Then Return False
                Return TypeOf context.Variables(operand.Text) Is String
            Case TokenKind.Word
                Return {"QUOTENAME", "LTRIM", "RTRIM", "UPPER", "LOWER", "REPLACE", "SUBSTRING", "DB_NAME"}.Contains(operand.Upper)
        End Select
        Return False
    End Function

    ''' <summary>T-SQL functions, keywords and system views with no SQLite twin; i moves past what was replaced.</summary>
    Private Function Replace(ByVal tokens As List(Of Token), ByRef i As Integer, ByVal context As Context, ByVal afterFrom As Boolean) As List(Of Token)
        Dim one = Replacement(tokens, i, context, afterFrom)
        If one IsNot Nothing Then Return New List(Of Token) From {one}
        If tokens(i).Is("DB_ID") AndAlso i + 1 < tokens.Count AndAlso tokens(i + 1).IsSym("(") Then
            ' DB_ID(name): the database's id in sys.databases, NULL when there is none.
            Dim close = Closing(tokens, i + 1)
            Dim result As New List(Of Token)()
            If close = i + 2 Then
                result.Add(RawToken("1"))
            Else
                Dim at = 0
                result.Add(RawToken("(SELECT database_id FROM " & SystemView(New List(Of Token) From {New Token(TokenKind.Word, "sys"), New Token(TokenKind.Sym, "."), New Token(TokenKind.Word, "databases")}, at, context.Engine) & " WHERE name = ("))
                result.AddRange(Pass(tokens.Skip(i + 2).Take(close - i - 2).ToList(), context))
                result.Add(RawToken(") COLLATE NOCASE)"))
            End If
            i = close + 1
            Return result
        End If
        If tokens(i).Is("COL_LENGTH") AndAlso i + 1 < tokens.Count AndAlso tokens(i + 1).IsSym("(") Then
            ' COL_LENGTH(table, column): the column's size in bytes as SQL Server keeps it (-1 for
            ' a (MAX) text), NULL when the table has no such column.
            Dim close = Closing(tokens, i + 1)
            Dim args = SplitCommas(tokens.Skip(i + 2).Take(close - i - 2))
            Dim result As New List(Of Token) From {RawToken(
                "(SELECT CASE WHEN b IN ('NVARCHAR','NCHAR') THEN CASE n WHEN 0 THEN -1 ELSE 2 * n END WHEN b IN ('VARCHAR','CHAR','VARBINARY','BINARY') THEN CASE n WHEN 0 THEN -1 ELSE n END " &
                "WHEN b IN ('BIGINT','DATETIME','DATETIME2','FLOAT','MONEY') THEN 8 WHEN b IN ('INT','INTEGER','REAL','SMALLDATETIME','SMALLMONEY') THEN 4 WHEN b = 'SMALLINT' THEN 2 " &
                "WHEN b IN ('TINYINT','BIT') THEN 1 WHEN b IN ('DECIMAL','NUMERIC') THEN CASE WHEN n = 0 OR n BETWEEN 10 AND 19 THEN 9 WHEN n < 10 THEN 5 WHEN n < 29 THEN 13 ELSE 17 END ELSE 16 END " &
                "FROM (SELECT upper(rtrim(substr(type, 1, instr(type || '(', '(') - 1))) AS b, CAST(substr(type, instr(type, '(') + 1) AS INTEGER) * (instr(type, '(') > 0) AS n FROM pragma_table_info(")}
            result.AddRange(Pass(args(0), context))
            result.Add(RawToken(") WHERE name = ("))
            result.AddRange(Pass(args(1), context))
            result.Add(RawToken(") COLLATE NOCASE))"))
            i = close + 1
            Return result
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' T-SQL's UPDATE alias SET ... FROM table [AS] alias [WHERE ...] over one table, as SQLite's
    ''' UPDATE table AS alias SET ... [WHERE ...]: SQLite's SET names its columns without the alias.
    ''' </summary>
    Public Function UpdateFromAlias(ByVal t As List(Of Token)) As List(Of Token)
        If t.Count < 4 OrElse Not t(1).IsName OrElse Not t(2).Is("SET") Then Return t
        Dim depth = 0
        Dim fromAt = -1
        Dim whereAt = t.Count
        For i = 3 To t.Count - 1
            If t(i).IsSym("(") Then depth += 1
            If t(i).IsSym(")") Then depth -= 1
            If depth = 0 AndAlso fromAt < 0 AndAlso t(i).Is("FROM") Then fromAt = i
            If depth = 0 AndAlso fromAt >= 0 AndAlso t(i).Is("WHERE") Then
                whereAt = i
                Exit For
            End If
        Next
        If fromAt < 0 Then Return t
        Dim source = t.Skip(fromAt + 1).Take(whereAt - fromAt - 1).Where(Function(x) Not x.Is("AS")).ToList()
        If source.Count < 2 OrElse source.Any(Function(x) x.IsSym(",") OrElse x.Is("JOIN")) OrElse Not String.Equals(source.Last().Text, t(1).Text, StringComparison.OrdinalIgnoreCase) Then Return t
        Dim result As New List(Of Token) From {t(0)}
        result.AddRange(source.Take(source.Count - 1))
        result.Add(New Token(TokenKind.Word, "AS"))
        result.Add(t(1))
        result.Add(t(2))
        depth = 0
        For i = 3 To fromAt - 1
            If t(i).IsSym("(") Then depth += 1
            If t(i).IsSym(")") Then depth -= 1
            If depth = 0 AndAlso (t(i - 1).Is("SET") OrElse t(i - 1).IsSym(",")) AndAlso t(i + 1).IsSym(".") AndAlso String.Equals(t(i).Text, t(1).Text, StringComparison.OrdinalIgnoreCase) Then
                i += 1
                Continue For
            End If
            result.Add(t(i))
        Next
        result.AddRange(t.Skip(whereAt))
        Return result
    End Function

    Private Function Replacement(ByVal tokens As List(Of Token), ByRef i As Integer, ByVal context As Context, ByVal afterFrom As Boolean) As Token
        Dim t = tokens(i)
        Dim isCall = t.Kind = TokenKind.Word AndAlso i + 1 < tokens.Count AndAlso tokens(i + 1).IsSym("(")
        Dim engine = context.Engine
        Dim argument As String = Nothing
        Dim close = -1
        If isCall Then
            close = Closing(tokens, i + 1)
            If close = i + 3 AndAlso tokens(i + 2).Kind = TokenKind.Str Then argument = tokens(i + 2).Text
            If close > i + 3 AndAlso tokens(i + 2).Kind = TokenKind.Str AndAlso tokens(i + 3).IsSym(",") Then argument = tokens(i + 2).Text
        End If
        Dim upper = t.Upper
        If isCall Then
            Dim text As String = Nothing
            Select Case upper
                Case "GETDATE", "SYSDATETIME", "GETUTCDATE", "SYSUTCDATETIME"
                    text = If(upper.Contains("UTC"), NowExpression.Replace(",'localtime'", ""), NowExpression)
                ' IDENT_CURRENT's table argument is ignored, so both give the connection's last
                ' inserted rowid, while SQL Server's IDENT_CURRENT gives the named table's last
                ' identity from any session.
                Case "SCOPE_IDENTITY", "IDENT_CURRENT"
                    text = "last_insert_rowid()"
                Case "ISNULL"
                    i += 1
                    Return New Token(TokenKind.Word, "IFNULL")
                ' LENGTH counts characters including trailing spaces, whereas SQL Server's LEN
                ' leaves trailing spaces out and DATALENGTH counts bytes, so LEN('ab  ') is 4 here
                ' and 2 there.
                Case "LEN", "DATALENGTH"
                    i += 1
                    Return New Token(TokenKind.Word, "LENGTH")
                ' DB_NAME's argument is ignored and the current database's name is given, where
                ' SQL Server gives the name of the database with that id.
                Case "DB_NAME"
                    text = QuoteString(engine.Database)
                Case "OBJECT_ID"
                    If argument Is Nothing Then Return Nothing
                    ' Tables, views and triggers, and the procedures and functions the stand-in keeps.
                    Dim name = QuoteString(argument.Split("."c).Last().Trim("["c, "]"c))
                    text = String.Format("(SELECT rowid FROM sqlite_master WHERE type IN ('table','view','trigger') AND name = {0} COLLATE NOCASE UNION ALL SELECT -rowid FROM __procedures WHERE name = {0})", name)
                ' Whatever property is asked for, the machine name is returned, where SQL Server
                ' gives the value of that property.
                Case "SERVERPROPERTY"
                    text = QuoteString(Environment.MachineName)
                ' The securable and class arguments are ignored and one permission row is given,
                ' where SQL Server lists every effective permission.
                Case "FN_MY_PERMISSIONS"
                    ' Every login signs in as the administrator here, so it holds the database permission the code asks for.
                    text = "(SELECT 'BACKUP DATABASE' AS permission_name)"
            End Select
            If text Is Nothing Then Return Nothing
            i = close + 1
            Return RawToken(text)
        End If
        If t.Kind = TokenKind.Word AndAlso upper = "CURRENT_TIMESTAMP" Then
            i += 1
            Return RawToken(NowExpression)
        End If
        If t.Kind = TokenKind.Word AndAlso upper = "COLLATE" AndAlso i + 1 < tokens.Count Then
            Dim collation = tokens(i + 1).Upper
            i += 2
            ' Any collation containing _CI becomes NOCASE, which folds only ASCII letters, so 'É'
            ' = 'é' is false here but true under a SQL Server _CI collation.
            Return RawToken(If(collation.Contains("_CI") OrElse collation = "NOCASE", "COLLATE NOCASE", "COLLATE BINARY"))
        End If
        If afterFrom Then
            Dim view = SystemView(tokens, i, engine)
            If view IsNot Nothing Then Return RawToken(view)
        End If
        Return Nothing
    End Function

    Private Function SystemView(ByVal tokens As List(Of Token), ByRef i As Integer, ByVal engine As SqlEngine) As String
        Dim upper = tokens(i).Upper
        Dim second = If(i + 2 < tokens.Count AndAlso tokens(i + 1).IsSym("."), tokens(i + 2).Upper, "")
        Dim userTables = "type IN ('table','view') AND name NOT LIKE 'sqlite%' AND name NOT LIKE '\_\_%' ESCAPE '\'"
        Dim view As String = Nothing
        Dim width = 1
        If upper = "BACKUPSET" Then
            ' msdb's backup history: the backups the stand-in made, all full database backups.
            view = "(SELECT NULL AS database_name, NULL AS backup_finish_date, NULL AS type WHERE 0" &
                String.Concat(engine.BackupHistory().Select(Function(h) String.Format(" UNION ALL SELECT {0} COLLATE NOCASE, {1}, 'D'", QuoteString(CStr(h(0))), QuoteString(CStr(h(1)))))) & ")"
        ElseIf upper = "SYSFILES" Then
            Dim file = engine.DatabaseFile(engine.Database)
            ' Sizes are always 0 and the log row names SQLite's -wal file, where SQL Server gives
            ' the size in pages of its real data and log files.
            view = String.Format("(SELECT {0} AS name, 1 AS fileid, {1} AS filename, 0 AS size UNION ALL SELECT {2}, 2, {3}, 0)",
                                 QuoteString(engine.Database), QuoteString(file), QuoteString(engine.Database & "_log"), QuoteString(file & "-wal"))
        ElseIf upper = "SYSOBJECTS" Then
            ' Only tables and views appear, as U and V, while SQL Server's sysobjects also lists
            ' procedures, triggers, constraints and other objects.
            view = "(SELECT name, rowid AS id, CASE type WHEN 'view' THEN 'V' ELSE 'U' END AS xtype, CASE type WHEN 'view' THEN 'V' ELSE 'U' END AS type FROM sqlite_master WHERE " & userTables & ")"
        ElseIf upper = "SYS" AndAlso second = "DATABASES" Then
            Dim names = engine.DatabaseNames()
            ' Only name and database_id exist, and ids follow the order of DatabaseNames from 1,
            ' unlike SQL Server, whose system databases hold ids 1 to 4.
            view = "(" & String.Join(" UNION ALL ", names.Select(Function(n, k) String.Format("SELECT {0} COLLATE NOCASE AS name, {1} AS database_id", QuoteString(n), k + 1))) & ")"
            width = 3
        ElseIf upper = "INFORMATION_SCHEMA" AndAlso second = "TABLES" Then
            view = String.Format("(SELECT {0} AS TABLE_CATALOG, 'dbo' AS TABLE_SCHEMA, name COLLATE NOCASE AS TABLE_NAME, CASE type WHEN 'view' THEN 'VIEW' ELSE 'BASE TABLE' END AS TABLE_TYPE FROM sqlite_master WHERE {1})",
                                 QuoteString(engine.Database), userTables)
            width = 3
        ElseIf upper = "INFORMATION_SCHEMA" AndAlso second = "COLUMNS" Then
            ' Only these seven columns exist, DATA_TYPE is the declared type's first word in lower
            ' case, and columns of views are not listed, unlike SQL Server.
            view = String.Format("(SELECT {0} AS TABLE_CATALOG, 'dbo' AS TABLE_SCHEMA, m.name COLLATE NOCASE AS TABLE_NAME, p.name COLLATE NOCASE AS COLUMN_NAME, p.cid + 1 AS ORDINAL_POSITION, " &
                                 "lower(rtrim(substr(p.type, 1, instr(p.type || '(', '(') - 1))) AS DATA_TYPE, CASE p.""notnull"" WHEN 1 THEN 'NO' ELSE 'YES' END AS IS_NULLABLE " &
                                 "FROM sqlite_master m JOIN pragma_table_info(m.name) p WHERE m.type = 'table' AND m.name NOT LIKE 'sqlite%' AND m.name NOT LIKE '\_\_%' ESCAPE '\')",
                                 QuoteString(engine.Database))
            width = 3
        End If
        If view IsNot Nothing Then i += width
        Return view
    End Function

    Private Function Variable(ByVal t As Token, ByVal context As Context) As Token
        Select Case t.Text.ToUpperInvariant()
            Case "@@IDENTITY" : Return RawToken("last_insert_rowid()")
            Case "@@ROWCOUNT" : Return RawToken(NumberText(context.Engine.RowCount))
        End Select
        If t.Text.StartsWith("@@") Then Throw New TSqlException(102, String.Format("The stand-in does not know {0}.", t.Text))
        Dim name As String = Nothing
        If Not context.Names.TryGetValue(t.Text, name) Then
            name = "@v" & context.Names.Count
            context.Parameters.Add(New SqliteParameter(name, SqlEngine.SqliteValue(context.Variables(t.Text))))
            context.Names(t.Text) = name
        End If
        Return RawToken(name)
    End Function

#Region "Definitions"

    ''' <summary>The name of the object whose (maybe dbo.-qualified) name starts at index.</summary>
    Public Function ObjectName(ByVal tokens As List(Of Token), ByVal index As Integer) As String
        While index + 2 < tokens.Count AndAlso tokens(index + 1).IsSym(".")
            index += 2
        End While
        If index >= tokens.Count OrElse Not tokens(index).IsName Then Throw New TSqlException(102, "Incorrect syntax: a name was expected.")
        Return tokens(index).Text
    End Function

    ''' <summary>
    ''' For CREATE PROCEDURE name [(] @p type [= default] [OUTPUT], ... [)] [WITH ...] AS body:
    ''' gives the index of AS and the range of the parameter declarations.
    ''' </summary>
    Public Function ProcedureHeader(ByVal tokens As List(Of Token), ByRef first As Integer, ByRef last As Integer) As Integer
        Dim i = 2
        While i + 2 < tokens.Count AndAlso tokens(i + 1).IsSym(".")
            i += 2
        End While
        first = i + 1
        Dim depth = 0
        Dim asIndex = -1
        Dim withIndex = -1
        For j = first To tokens.Count - 1
            If tokens(j).IsSym("(") Then depth += 1
            If tokens(j).IsSym(")") Then depth -= 1
            If depth = 0 AndAlso tokens(j).Is("WITH") AndAlso withIndex < 0 Then withIndex = j
            If depth = 0 AndAlso tokens(j).Is("AS") AndAlso tokens(j - 1).Kind <> TokenKind.Var Then
                asIndex = j
                Exit For
            End If
        Next
        If asIndex < 0 Then Throw New TSqlException(156, "Incorrect syntax: CREATE PROCEDURE without AS.")
        last = If(withIndex >= 0, withIndex, asIndex) - 1
        If first <= last AndAlso tokens(first).IsSym("(") AndAlso Closing(tokens, first) = last Then
            first += 1
            last -= 1
        End If
        Return asIndex
    End Function

    ''' <summary>
    ''' CREATE TRIGGER name ON table {AFTER|FOR} event[, event] AS statement: one SQLite trigger
    ''' per event (the first one named as the T-SQL trigger) that runs the statement after each
    ''' row changed, which gives SQL Server's result for a statement that reads no inserted or
    ''' deleted rows.
    ''' </summary>
    Public Function CreateTrigger(ByVal engine As SqlEngine, ByVal source As List(Of Token), ByVal variables As Func(Of String, Object)) As List(Of String)
        Dim t = StripSchemas(source)
        Dim name = ObjectName(t, 2)
        Dim onAt = t.FindIndex(Function(x) x.Is("ON"))
        Dim asAt = t.FindIndex(onAt, Function(x) x.Is("AS"))
        Dim body = Translate(engine, t.Skip(asAt + 1).ToList(), variables, New List(Of SqliteParameter)())
        Dim events = t.Skip(onAt + 3).Take(asAt - onAt - 3).Where(Function(x) Not x.IsSym(",")).Select(Function(x) x.Upper).ToList()
        ' The SQLite trigger runs its body once per changed row, so a body that inserts a log row
        ' adds three rows for a three-row update and none for an update of no rows, where SQL
        ' Server runs it once per statement either way.
        Return events.Select(Function(e, n) String.Format("CREATE TRIGGER {0} AFTER {1} ON {2} BEGIN {3}; END",
                                                          QuoteName(If(n = 0, name, name & "_" & e)), e, QuoteName(t(onAt + 1).Text), body)).ToList()
    End Function

    ''' <summary>CREATE TABLE, CREATE INDEX and CREATE VIEW in SQLite's SQL.</summary>
    Public Function TranslateDefinition(ByVal engine As SqlEngine, ByVal source As List(Of Token), ByVal variables As Func(Of String, Object), ByVal parameters As List(Of SqliteParameter)) As String
        Dim t = StripSchemas(source)
        Dim what = t(1).Upper
        If what = "TABLE" Then Return CreateTable(engine, t, variables, parameters)
        If what = "VIEW" Then
            Dim asIndex = t.FindIndex(3, Function(x) x.Is("AS"))
            Return "CREATE VIEW " & QuoteName(ObjectName(t, 2)) & " AS " & Translate(engine, t.Skip(asIndex + 1).ToList(), variables, parameters)
        End If
        Dim indexAt = t.FindIndex(Function(x) x.Is("INDEX"))
        If indexAt > 0 Then
            Dim onAt = t.FindIndex(indexAt, Function(x) x.Is("ON"))
            Dim open = t.FindIndex(onAt, Function(x) x.IsSym("("))
            Dim table = t(open - 1).Text
            ' Only the parenthesised column list is kept, so INCLUDE columns, WHERE filters and
            ' WITH options are dropped, and the index is named table_index.
            Return String.Format("CREATE {0}INDEX {1} ON {2} {3}", If(t.Take(indexAt).Any(Function(x) x.Is("UNIQUE")), "UNIQUE ", ""),
                                 QuoteName(table & "_" & t(indexAt + 1).Text), QuoteName(table), Emit(t.Skip(open).Take(Closing(t, open) - open + 1)))
        End If
        Throw New TSqlException(102, String.Format("The stand-in does not run CREATE {0}.", t(1).Text))
    End Function

    Private Function CreateTable(ByVal engine As SqlEngine, ByVal t As List(Of Token), ByVal variables As Func(Of String, Object), ByVal parameters As List(Of SqliteParameter)) As String
        Dim open = t.FindIndex(Function(x) x.IsSym("("))
        Dim name = t(open - 1).Text
        Dim definitions = SplitCommas(t.Skip(open + 1).Take(Closing(t, open) - open - 1))
        Dim identity As String = Nothing
        For Each definition In definitions
            If Not IsTableConstraint(definition) AndAlso definition.Any(Function(x) x.Is("IDENTITY")) Then identity = definition(0).Text
        Next
        Dim pieces As New List(Of String)()
        For Each definition In definitions
            If definition.Count = 0 Then Continue For
            If IsTableConstraint(definition) Then
                If definition(0).Is("INDEX") Then Continue For
                Dim constraint = TableOptions(definition)
                Dim primary = constraint.FindIndex(Function(x) x.Is("PRIMARY"))
                If primary >= 0 AndAlso identity IsNot Nothing Then
                    Dim keyColumns = constraint.Skip(primary + 2).Where(Function(x) x.IsName AndAlso Not x.Is("ASC") AndAlso Not x.Is("DESC")).ToList()
                    If keyColumns.Count = 1 AndAlso String.Equals(keyColumns(0).Text, identity, StringComparison.OrdinalIgnoreCase) Then Continue For
                    ' SQLite's only key is the IDENTITY column; the declared key stays unique.
                    constraint(primary) = New Token(TokenKind.Word, "UNIQUE")
                    constraint.RemoveAt(primary + 1)
                End If
                pieces.Add(Translate(engine, constraint, variables, parameters))
            Else
                pieces.Add(ColumnDefinition(engine, definition, False))
            End If
        Next
        Return String.Format("CREATE {0}TABLE {1} ({2})", If(name.StartsWith("#"), "TEMP ", ""), QuoteName(name), String.Join(", ", pieces))
    End Function

    Private Function IsTableConstraint(ByVal definition As List(Of Token)) As Boolean
        Return definition.Count > 0 AndAlso definition(0).Kind = TokenKind.Word AndAlso
            {"CONSTRAINT", "PRIMARY", "UNIQUE", "FOREIGN", "CHECK", "INDEX"}.Contains(definition(0).Upper)
    End Function

    ''' <summary>A constraint without CLUSTERED, NONCLUSTERED, WITH (...) and ON filegroup.</summary>
    Private Function TableOptions(ByVal definition As List(Of Token)) As List(Of Token)
        Dim result As New List(Of Token)()
        Dim i = 0
        While i < definition.Count
            Dim t = definition(i)
            If t.Is("CLUSTERED") OrElse t.Is("NONCLUSTERED") Then
                i += 1
            ElseIf t.Is("WITH") AndAlso i + 1 < definition.Count AndAlso definition(i + 1).IsSym("(") Then
                i = Closing(definition, i + 1) + 1
            ElseIf t.Is("ON") AndAlso i + 1 < definition.Count AndAlso definition(i + 1).IsName AndAlso Not definition(i + 1).Is("DELETE") AndAlso Not definition(i + 1).Is("UPDATE") Then
                i += 2
            Else
                result.Add(t)
                i += 1
            End If
        End While
        Return result
    End Function

    ''' <summary>
    ''' A column of CREATE TABLE or ALTER TABLE ADD: an IDENTITY column becomes SQLite's INTEGER
    ''' PRIMARY KEY AUTOINCREMENT, (MAX) sizes go, defaults go in parentheses, and text columns
    ''' compare without case, as under SQL Server's default collation.
    ''' </summary>
    Private Function ColumnDefinition(ByVal engine As SqlEngine, ByVal definition As List(Of Token), ByVal added As Boolean) As String
        If definition.Count > 2 AndAlso definition(1).Is("AS") Then
            ' A computed column: name AS (expression); text compares without case, as everywhere.
            Dim computed As New List(Of Token) From {definition(0), RawToken("GENERATED ALWAYS AS (")}
            computed.AddRange(definition.Skip(2).Where(Function(x) Not x.Is("PERSISTED")))
            computed.Add(RawToken(") VIRTUAL COLLATE NOCASE"))
            Return Translate(engine, computed, Function(n) DBNull.Value, New List(Of SqliteParameter)())
        End If
        Dim output As New List(Of Token) From {definition(0)}
        Dim i = 1
        Dim typeName = If(definition.Count > 1, definition(1).Upper, "")
        Dim typeText = If(definition.Count > 1, definition(1).Text, "")
        i = 2
        If i < definition.Count AndAlso definition(i).IsSym("(") Then
            Dim close = Closing(definition, i)
            Dim size = definition.Skip(i).Take(close - i + 1).ToList()
            ' The size stays in the type, but SQLite does not enforce it, so a value longer than
            ' VARCHAR(10) is stored whole instead of failing with a truncation error as in SQL
            ' Server.
            If Not size.Any(Function(x) x.Is("MAX")) Then typeText &= Emit(size).Replace(" ", "")
            i = close + 1
        End If
        Dim identity = definition.Any(Function(x) x.Is("IDENTITY"))
        ' IDENTITY(seed, increment) loses its arguments, and AUTOINCREMENT numbers from 1 in steps
        ' of 1, so IDENTITY(100, 10) gives 1, 2, 3 here where SQL Server gives 100, 110, 120.
        output.Add(RawToken(If(identity, "INTEGER PRIMARY KEY AUTOINCREMENT", typeText)))
        Dim collated = False
        Dim constantDefault = True
        Dim hasDefault = False
        While i < definition.Count
            Dim t = definition(i)
            If t.Is("IDENTITY") Then
                i += 1
                If i < definition.Count AndAlso definition(i).IsSym("(") Then i = Closing(definition, i) + 1
            ElseIf t.Is("PRIMARY") AndAlso identity Then
                i += 2
            ElseIf t.Is("CLUSTERED") OrElse t.Is("NONCLUSTERED") OrElse t.Is("ROWGUIDCOL") OrElse t.Is("SPARSE") Then
                i += 1
            ElseIf t.Is("CONSTRAINT") Then
                i += 2
            ElseIf t.Is("COLLATE") AndAlso i + 1 < definition.Count Then
                output.Add(RawToken(If(definition(i + 1).Upper.Contains("_CI"), "COLLATE NOCASE", "COLLATE BINARY")))
                collated = True
                i += 2
            ElseIf t.Is("DEFAULT") Then
                Dim expression As New List(Of Token)()
                i += 1
                Dim depth = 0
                While i < definition.Count AndAlso (depth > 0 OrElse Not (definition(i).Kind = TokenKind.Word AndAlso ColumnConstraintWords.Contains(definition(i).Text)))
                    If definition(i).IsSym("(") Then depth += 1
                    If definition(i).IsSym(")") Then depth -= 1
                    expression.Add(definition(i))
                    i += 1
                End While
                Dim literal = expression.Where(Function(x) Not x.IsSym("(") AndAlso Not x.IsSym(")")).ToList()
                constantDefault = literal.Count = 1 AndAlso (literal(0).Kind = TokenKind.Str OrElse literal(0).Kind = TokenKind.Num OrElse literal(0).Is("NULL"))
                If added AndAlso Not constantDefault Then Continue While
                hasDefault = True
                output.Add(New Token(TokenKind.Word, "DEFAULT"))
                output.Add(New Token(TokenKind.Sym, "("))
                output.AddRange(If(added, literal, expression))
                output.Add(New Token(TokenKind.Sym, ")"))
            Else
                output.Add(t)
                i += 1
            End If
        End While
        If added AndAlso Not hasDefault Then
            ' SQLite adds a NOT NULL column only with a constant default.
            Dim notAt = output.FindIndex(Function(x) x.Is("NOT"))
            If notAt >= 0 AndAlso notAt + 1 < output.Count AndAlso output(notAt + 1).Is("NULL") Then output.RemoveRange(notAt, 2)
        End If
        If Not identity AndAlso Not collated AndAlso TextTypes.Contains(typeName) Then output.Add(RawToken("COLLATE NOCASE"))
        Return Translate(engine, output, Function(n) DBNull.Value, New List(Of SqliteParameter)())
    End Function

    ''' <summary>
    ''' ALTER TABLE: ADD columns, DROP COLUMN and ALTER COLUMN as SQLite statements; other changes
    ''' need none. SQLite adds no IDENTITY (key) column and changes no column's type, so for those
    ''' the table is made again.
    ''' </summary>
    Public Function AlterTable(ByVal engine As SqlEngine, ByVal source As List(Of Token)) As List(Of String)
        Dim t = StripSchemas(source)
        Dim table = QuoteName(t(2).Text)
        Dim k = 3
        If k + 1 < t.Count AndAlso t(k).Is("WITH") Then k += 2
        Dim statements As New List(Of String)()
        If k < t.Count AndAlso t(k).Is("ADD") Then
            For Each definition In SplitCommas(t.Skip(k + 1))
                ' Added table constraints are skipped, so ALTER TABLE ... ADD CONSTRAINT makes no
                ' change here, unlike SQL Server.
                If definition.Count = 0 OrElse IsTableConstraint(definition) Then Continue For
                If definition.Any(Function(x) x.Is("IDENTITY")) Then
                    statements.AddRange(Rebuild(engine, t(2).Text, Sub(columns) columns.Insert(0, ColumnDefinition(engine, definition, False))))
                Else
                    statements.Add("ALTER TABLE " & table & " ADD COLUMN " & ColumnDefinition(engine, definition, True))
                End If
            Next
        ElseIf k + 1 < t.Count AndAlso t(k).Is("DROP") AndAlso t(k + 1).Is("COLUMN") Then
            For Each column In SplitCommas(t.Skip(k + 2))
                statements.Add("ALTER TABLE " & table & " DROP COLUMN " & QuoteName(column.Last().Text))
            Next
        ElseIf k + 1 < t.Count AndAlso t(k).Is("ALTER") AndAlso t(k + 1).Is("COLUMN") Then
            Dim definition = t.Skip(k + 2).ToList()
            statements.AddRange(Rebuild(engine, t(2).Text, Sub(columns)
                                                               Dim at = columns.FindIndex(Function(c) TSqlText.Tokenize(c)(0).Text.Equals(definition(0).Text, StringComparison.OrdinalIgnoreCase))
                                                               columns(at) = ColumnDefinition(engine, definition, False)
                                                           End Sub))
        End If
        Return statements
    End Function

    ''' <summary>
    ''' Makes table again with the column definitions Change gives from its present ones, and
    ''' copies its rows (but its computed columns) into it. Its indexes and triggers are not kept.
    ''' </summary>
    Private Function Rebuild(ByVal engine As SqlEngine, ByVal table As String, ByVal change As Action(Of List(Of String))) As List(Of String)
        Dim create = TSqlText.Tokenize(CStr(engine.ScalarSqlite("SELECT sql FROM sqlite_master WHERE type = 'table' AND name = @p0 COLLATE NOCASE", table)))
        Dim open = create.FindIndex(Function(x) x.IsSym("("))
        Dim definitions = SplitCommas(create.Skip(open + 1).Take(Closing(create, open) - open - 1))
        Dim copied = String.Join(", ", definitions.Where(Function(c) Not IsTableConstraint(c) AndAlso Not c.Any(Function(x) x.Is("GENERATED"))).Select(Function(c) QuoteName(c(0).Text)))
        Dim columns = definitions.Select(Function(c) Emit(c)).ToList()
        change(columns)
        Return New List(Of String) From {
            "CREATE TABLE ""__rebuild"" (" & String.Join(", ", columns) & ")",
            String.Format("INSERT INTO ""__rebuild"" ({0}) SELECT {0} FROM {1}", copied, QuoteName(table)),
            "DROP TABLE " & QuoteName(table),
            "PRAGMA legacy_alter_table = ON",
            "ALTER TABLE ""__rebuild"" RENAME TO " & QuoteName(table),
            "PRAGMA legacy_alter_table = OFF"}
    End Function

#End Region

End Module
