' Stand-in for Microsoft SQL Server: reads T-SQL text into tokens, cuts a batch into statements
' (T-SQL needs no semicolons between them) and writes tokens back out as SQLite's SQL.
Imports System.Globalization
Imports System.Text

Friend Enum TokenKind
    Word
    Quoted
    Str
    Num
    Var
    Sym
    ''' <summary>Text put in by a translation, written out as it is.</summary>
    Raw
End Enum

Friend Class Token
    Public Kind As TokenKind
    Public Text As String
    Public Start As Integer
    Public [End] As Integer

    Public Sub New(ByVal kind As TokenKind, ByVal text As String)
        Me.Kind = kind
        Me.Text = text
    End Sub

    ''' <summary>A keyword or a name, bracketed or not, in capitals.</summary>
    Public ReadOnly Property Upper As String
        Get
            If Kind = TokenKind.Word OrElse Kind = TokenKind.Quoted Then Return Text.ToUpperInvariant()
            Return ""
        End Get
    End Property

    Public Function [Is](ByVal word As String) As Boolean
        Return Kind = TokenKind.Word AndAlso String.Equals(Text, word, StringComparison.OrdinalIgnoreCase)
    End Function

    Public Function IsSym(ByVal symbol As String) As Boolean
        Return Kind = TokenKind.Sym AndAlso Text = symbol
    End Function

    Public ReadOnly Property IsName As Boolean
        Get
            Return Kind = TokenKind.Word OrElse Kind = TokenKind.Quoted
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return Text
    End Function
End Class

''' <summary>One statement of a batch: its tokens and where it stands in the batch text.</summary>
Friend Class Statement
    Public ReadOnly Tokens As New List(Of Token)()
    ''' <summary>The batch text the tokens were read from.</summary>
    Public Source As String

    Public Function Text() As String
        Return Source.Substring(Tokens(0).Start, Tokens(Tokens.Count - 1).End - Tokens(0).Start)
    End Function

    Public Function First() As Token
        Return Tokens(0)
    End Function

    ''' <summary>True for a statement that is only the given keyword (BEGIN, END, ELSE).</summary>
    Public Function IsOnly(ByVal word As String) As Boolean
        Return Tokens.Count = 1 AndAlso Tokens(0).Is(word)
    End Function
End Class

Friend Module TSqlText

    Public Function Tokenize(ByVal sql As String) As List(Of Token)
        Dim tokens As New List(Of Token)()
        Dim i = 0
        Dim n = sql.Length
        While i < n
            Dim c = sql(i)
            Dim start = i
            If Char.IsWhiteSpace(c) Then
                i += 1
                Continue While
            End If
            If c = "-"c AndAlso i + 1 < n AndAlso sql(i + 1) = "-"c Then
                While i < n AndAlso sql(i) <> vbLf
                    i += 1
                End While
                Continue While
            End If
            ' A block comment left open at the end of the text simply ends the token list here,
            ' whereas SQL Server stops the batch with error 113 for a missing end comment mark.
            If c = "/"c AndAlso i + 1 < n AndAlso sql(i + 1) = "*"c Then
                Dim level = 0
                Do
                    If i + 1 < n AndAlso sql(i) = "/"c AndAlso sql(i + 1) = "*"c Then
                        level += 1 : i += 2
                    ElseIf i + 1 < n AndAlso sql(i) = "*"c AndAlso sql(i + 1) = "/"c Then
                        level -= 1 : i += 2
                    Else
                        i += 1
                    End If
                Loop While level > 0 AndAlso i < n
                Continue While
            End If
            Dim token As Token
            If c = "'"c OrElse ((c = "N"c OrElse c = "n"c) AndAlso i + 1 < n AndAlso sql(i + 1) = "'"c) Then
                If c <> "'"c Then i += 1
                token = New Token(TokenKind.Str, ReadDelimited(sql, i, "'"c, "'"c))
            ElseIf c = "["c Then
                token = New Token(TokenKind.Quoted, ReadDelimited(sql, i, "["c, "]"c))
            ElseIf c = """"c Then
                ' Double-quoted text is always read as a name here, as SQL Server does with
                ' QUOTED_IDENTIFIER ON; with that setting OFF, SQL Server reads it as a string
                ' literal instead.
                token = New Token(TokenKind.Quoted, ReadDelimited(sql, i, """"c, """"c))
            ElseIf c = "@"c Then
                i += 1
                While i < n AndAlso (Char.IsLetterOrDigit(sql(i)) OrElse "_@#$".IndexOf(sql(i)) >= 0)
                    i += 1
                End While
                token = New Token(TokenKind.Var, sql.Substring(start, i - start))
            ElseIf c = "0"c AndAlso i + 1 < n AndAlso (sql(i + 1) = "x"c OrElse sql(i + 1) = "X"c) Then
                i += 2
                While i < n AndAlso Uri.IsHexDigit(sql(i))
                    i += 1
                End While
                token = New Token(TokenKind.Raw, "X'" & sql.Substring(start + 2, i - start - 2) & "'")
            ElseIf Char.IsDigit(c) OrElse (c = "."c AndAlso i + 1 < n AndAlso Char.IsDigit(sql(i + 1))) Then
                While i < n AndAlso (Char.IsDigit(sql(i)) OrElse sql(i) = "."c)
                    i += 1
                End While
                If i < n AndAlso (sql(i) = "e"c OrElse sql(i) = "E"c) Then
                    i += 1
                    If i < n AndAlso (sql(i) = "+"c OrElse sql(i) = "-"c) Then i += 1
                    While i < n AndAlso Char.IsDigit(sql(i))
                        i += 1
                    End While
                End If
                token = New Token(TokenKind.Num, sql.Substring(start, i - start))
            ElseIf Char.IsLetter(c) OrElse c = "_"c OrElse c = "#"c Then
                While i < n AndAlso (Char.IsLetterOrDigit(sql(i)) OrElse "_#$@".IndexOf(sql(i)) >= 0)
                    i += 1
                End While
                token = New Token(TokenKind.Word, sql.Substring(start, i - start))
            Else
                Dim two = If(i + 1 < n, sql.Substring(i, 2), "")
                ' Of T-SQL's compound assignments, only +=, -=, *= and /= become one symbol here;
                ' %=, &=, ^= and |=, which SQL Server also accepts, come out as two separate
                ' symbols.
                If {"<=", ">=", "<>", "!=", "!<", "!>", "||", "+=", "-=", "*=", "/="}.Contains(two) Then
                    i += 2
                    token = New Token(TokenKind.Sym, two)
                Else
                    i += 1
                    token = New Token(TokenKind.Sym, c.ToString())
                End If
            End If
            token.Start = start
            token.End = i
            tokens.Add(token)
        End While
        Return tokens
    End Function

    Private Function ReadDelimited(ByVal sql As String, ByRef i As Integer, ByVal open As Char, ByVal close As Char) As String
        Dim text As New StringBuilder()
        i += 1
        While i < sql.Length
            If sql(i) = close Then
                If i + 1 < sql.Length AndAlso sql(i + 1) = close Then
                    text.Append(close)
                    i += 2
                    Continue While
                End If
                i += 1
                Return text.ToString()
            End If
            text.Append(sql(i))
            i += 1
        End While
        Throw New TSqlException(105, String.Format("Unclosed quotation mark after the character string '{0}'.", text))
    End Function

    Private ReadOnly StatementWords As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
        "SELECT", "INSERT", "UPDATE", "DELETE", "CREATE", "DROP", "ALTER", "TRUNCATE", "DECLARE", "SET", "IF", "ELSE",
        "WHILE", "BEGIN", "END", "EXEC", "EXECUTE", "USE", "PRINT", "RETURN", "COMMIT", "ROLLBACK", "RAISERROR", "BREAK", "CONTINUE"}

    ''' <summary>
    ''' Cuts a batch into statements: at semicolons and where a keyword opens a new statement.
    ''' BEGIN and END of a block and ELSE stand alone; CREATE PROCEDURE, FUNCTION, VIEW and
    ''' TRIGGER take the rest of the batch, as in SQL Server.
    ''' </summary>
    Public Function Split(ByVal tokens As List(Of Token)) As List(Of Statement)
        Dim statements As New List(Of Statement)()
        Dim current As New Statement()
        Dim depth = 0
        Dim caseDepth = 0
        Dim insertHasBody = False
        Dim flush = Sub()
                        If current.Tokens.Count > 0 Then statements.Add(current)
                        current = New Statement()
                        insertHasBody = False
                    End Sub
        Dim i = 0
        While i < tokens.Count
            Dim t = tokens(i)
            If depth = 0 AndAlso t.IsSym(";") Then
                flush()
                i += 1
                Continue While
            End If
            If depth = 0 AndAlso current.Tokens.Count > 0 AndAlso StartsStatement(t, current, caseDepth, insertHasBody) Then flush()
            If current.Tokens.Count = 0 AndAlso (t.Is("CREATE") OrElse t.Is("ALTER")) AndAlso i + 1 < tokens.Count AndAlso
                {"PROC", "PROCEDURE", "FUNCTION", "VIEW", "TRIGGER"}.Contains(tokens(i + 1).Upper) Then
                current.Tokens.AddRange(tokens.Skip(i))
                Exit While
            End If
            current.Tokens.Add(t)
            If t.IsSym("(") Then depth += 1
            If t.IsSym(")") Then depth -= 1
            If t.Is("CASE") Then caseDepth += 1
            If depth = 0 AndAlso current.First().Is("INSERT") AndAlso (t.Is("VALUES") OrElse t.Is("SELECT") OrElse t.Is("EXEC") OrElse t.Is("EXECUTE")) Then insertHasBody = True
            If t.Is("END") AndAlso caseDepth > 0 Then
                caseDepth -= 1
            ElseIf current.Tokens.Count = 1 AndAlso (t.Is("END") OrElse t.Is("ELSE") OrElse
                    (t.Is("BEGIN") AndAlso Not (i + 1 < tokens.Count AndAlso {"TRAN", "TRANSACTION", "DISTRIBUTED"}.Contains(tokens(i + 1).Upper)))) Then
                flush()
            End If
            i += 1
        End While
        flush()
        Return statements
    End Function

    Private Function StartsStatement(ByVal t As Token, ByVal current As Statement, ByVal caseDepth As Integer, ByVal insertHasBody As Boolean) As Boolean
        If t.Kind <> TokenKind.Word OrElse Not StatementWords.Contains(t.Text) Then Return False
        Dim first = current.First().Upper
        Dim previous = current.Tokens(current.Tokens.Count - 1).Upper
        ' WITH cte AS (...) SELECT|INSERT|UPDATE|DELETE is one statement.
        If first = "WITH" AndAlso previous = "" AndAlso current.Tokens(current.Tokens.Count - 1).IsSym(")") Then Return False
        Select Case t.Upper
            Case "SELECT"
                If {"UNION", "ALL", "EXCEPT", "INTERSECT"}.Contains(previous) Then Return False
                If first = "INSERT" AndAlso Not insertHasBody Then Return False
            Case "INSERT", "UPDATE", "DELETE"
                If first = "CREATE" OrElse first = "ALTER" Then Return False
            Case "SET"
                If first = "UPDATE" OrElse first = "CREATE" OrElse first = "ALTER" Then Return False
            Case "IF"
                If {"TABLE", "VIEW", "INDEX", "PROCEDURE", "PROC", "DATABASE", "FUNCTION", "TRIGGER"}.Contains(previous) Then Return False
            Case "END", "ELSE"
                If caseDepth > 0 Then Return False
            Case "EXEC", "EXECUTE"
                If first = "INSERT" Then Return False
            Case "DROP", "ALTER", "CREATE"
                If first = "ALTER" Then Return False
        End Select
        Return True
    End Function

    ''' <summary>Index of the ")" that closes the "(" at index open.</summary>
    Public Function Closing(ByVal tokens As List(Of Token), ByVal open As Integer) As Integer
        Dim depth = 0
        For i = open To tokens.Count - 1
            If tokens(i).IsSym("(") Then depth += 1
            If tokens(i).IsSym(")") Then
                depth -= 1
                If depth = 0 Then Return i
            End If
        Next
        Throw New TSqlException(102, "Incorrect syntax near '('.")
    End Function

    ''' <summary>Splits tokens at the commas outside parentheses.</summary>
    Public Function SplitCommas(ByVal tokens As IEnumerable(Of Token)) As List(Of List(Of Token))
        Dim parts As New List(Of List(Of Token)) From {New List(Of Token)()}
        Dim depth = 0
        For Each t In tokens
            If t.IsSym("(") Then depth += 1
            If t.IsSym(")") Then depth -= 1
            If depth = 0 AndAlso t.IsSym(",") Then
                parts.Add(New List(Of Token)())
            Else
                parts(parts.Count - 1).Add(t)
            End If
        Next
        Return parts
    End Function

    Public Function QuoteName(ByVal name As String) As String
        Return """" & name.Replace("""", """""") & """"
    End Function

    Public Function QuoteString(ByVal text As String) As String
        Return "'" & text.Replace("'", "''") & "'"
    End Function

    ''' <summary>Writes tokens as SQLite's SQL: names in double quotes, strings in single quotes.</summary>
    Public Function Emit(ByVal tokens As IEnumerable(Of Token)) As String
        Dim text As New StringBuilder()
        For Each t In tokens
            If text.Length > 0 Then text.Append(" "c)
            Select Case t.Kind
                Case TokenKind.Quoted : text.Append(QuoteName(t.Text))
                Case TokenKind.Str : text.Append(QuoteString(t.Text))
                Case TokenKind.Word
                    If t.Text.StartsWith("#") Then text.Append(QuoteName(t.Text)) Else text.Append(t.Text)
                Case Else : text.Append(t.Text)
            End Select
        Next
        Return text.ToString()
    End Function

    Public Function RawToken(ByVal text As String) As Token
        Return New Token(TokenKind.Raw, text)
    End Function

    Public Function NumberText(ByVal value As Long) As String
        Return value.ToString(CultureInfo.InvariantCulture)
    End Function

End Module
