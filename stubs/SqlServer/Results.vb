' Stand-in for Microsoft SQL Server: what running a statement gives (rows, row counts, a change of
' database or transaction) and the T-SQL error it raises, and how a result column is typed.
Imports System.Globalization

Friend Enum OutcomeKind
    Rows
    Count
    Done
    Database
    TransactionBegun
    TransactionCommitted
    TransactionRolledBack
End Enum

Friend Class Outcome
    Public Kind As OutcomeKind
    Public Rows As ResultRows
    Public Count As Long
    Public NewValue As String
    Public OldValue As String
End Class

Friend Class ResultRows
    Public Names As String()
    ''' <summary>Each column's declared type in SQLite, "" for an expression.</summary>
    Public DeclaredTypes As String()
    Public ReadOnly Values As New List(Of Object())()
    ''' <summary>
    ''' In browse mode only: the base tables, and for each column its table (1-based, 0 for an
    ''' expression), whether it is a key column, and its name in the table.
    ''' </summary>
    Public Tables As List(Of String)
    Public TableNumbers As Integer()
    Public Keys As Boolean()
    Public BaseColumns As String()
End Class

''' <summary>A T-SQL error: number, severity and message, as SQL Server reports it in an ERROR token.</summary>
Friend Class TSqlException
    Inherits Exception

    Public ReadOnly Number As Integer
    Public ReadOnly Severity As Integer

    Public Sub New(ByVal number As Integer, ByVal message As String, Optional ByVal severity As Integer = 16)
        MyBase.New(message)
        Me.Number = number
        Me.Severity = severity
    End Sub
End Class

Friend Module ResultColumns

    Private ReadOnly DateFormats As String() = {"yyyy-MM-dd HH:mm:ss.FFFFFFF", "yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd HH:mm", "yyyy-MM-dd", "yyyy-MM-ddTHH:mm:ss.FFFFFFF", "yyyyMMdd", "yyyyMMdd HH:mm:ss"}

    ''' <summary>
    ''' Chooses the TDS type of column c as SQL Server would type it: by the declared type of a
    ''' table column, else by the values of an expression (integers as int, or bigint when one
    ''' does not fit). The values are turned into that type in place; one that cannot be is NULL.
    ''' </summary>
    Public Sub Decide(ByVal rows As ResultRows, ByVal c As Integer, ByRef kind As ColumnKind, ByRef size As Integer, ByRef scale As Integer)
        Dim declared = rows.DeclaredTypes(c).ToUpperInvariant().Trim()
        Dim baseName = declared.Split("("c)(0).Trim()
        scale = 0
        If baseName <> "" Then
            Select Case baseName
                Case "INT", "INTEGER", "MEDIUMINT" : kind = ColumnKind.Int
                Case "BIGINT" : kind = ColumnKind.BigInt
                Case "SMALLINT" : kind = ColumnKind.SmallInt
                Case "TINYINT" : kind = ColumnKind.TinyInt
                Case "BIT", "BOOLEAN" : kind = ColumnKind.Bit
                Case "FLOAT", "REAL", "DOUBLE" : kind = ColumnKind.Float
                Case "DECIMAL", "NUMERIC"
                    kind = ColumnKind.Decimal
                    Dim parts = declared.Split("("c, ","c, ")"c)
                    If parts.Length > 2 Then Integer.TryParse(parts(2).Trim(), scale)
                Case "MONEY", "SMALLMONEY" : kind = ColumnKind.Decimal : scale = 4
                Case "DATETIME", "DATETIME2", "SMALLDATETIME", "DATE" : kind = ColumnKind.DateTime
                Case "UNIQUEIDENTIFIER" : kind = ColumnKind.Guid
                Case "VARBINARY", "BINARY", "IMAGE", "BLOB", "ROWVERSION", "TIMESTAMP" : kind = ColumnKind.VarBinary
                Case Else : kind = ColumnKind.NVarChar
            End Select
        Else
            kind = Infer(rows, c, scale)
        End If
        size = 0
        For Each row In rows.Values
            row(c) = ConvertTo(kind, row(c))
            If TypeOf row(c) Is String Then size = Math.Max(size, CStr(row(c)).Length)
            If TypeOf row(c) Is Byte() Then size = Math.Max(size, CType(row(c), Byte()).Length)
        Next
        If kind = ColumnKind.NVarChar Then size = If(size > 4000, -1, 4000)
        If kind = ColumnKind.VarBinary Then size = If(size > 8000, -1, 8000)
        scale = Math.Min(scale, 28)
    End Sub

    Private Function Infer(ByVal rows As ResultRows, ByVal c As Integer, ByRef scale As Integer) As ColumnKind
        Dim seen As New HashSet(Of Type)()
        Dim big = False
        For Each row In rows.Values
            Dim v = row(c)
            If v Is Nothing OrElse TypeOf v Is DBNull Then Continue For
            seen.Add(v.GetType())
            If TypeOf v Is Long AndAlso (CLng(v) > Integer.MaxValue OrElse CLng(v) < Integer.MinValue) Then big = True
            If TypeOf v Is Decimal Then scale = Math.Max(scale, (Decimal.GetBits(CDec(v))(3) >> 16) And &HFF)
        Next
        If seen.Count = 0 Then Return ColumnKind.Int
        If seen.All(Function(t) t Is GetType(Long) OrElse t Is GetType(Integer)) Then Return If(big, ColumnKind.BigInt, ColumnKind.Int)
        If seen.All(Function(t) t Is GetType(Long) OrElse t Is GetType(Integer) OrElse t Is GetType(Double)) Then Return ColumnKind.Float
        If seen.Count = 1 Then
            Dim only = seen.First()
            If only Is GetType(Decimal) Then Return ColumnKind.Decimal
            If only Is GetType(Boolean) Then Return ColumnKind.Bit
            If only Is GetType(Date) Then Return ColumnKind.DateTime
            If only Is GetType(Guid) Then Return ColumnKind.Guid
            If only Is GetType(Byte()) Then Return ColumnKind.VarBinary
        End If
        Return ColumnKind.NVarChar
    End Function

    Private Function ConvertTo(ByVal kind As ColumnKind, ByVal v As Object) As Object
        If v Is Nothing OrElse TypeOf v Is DBNull Then Return DBNull.Value
        Dim inv = CultureInfo.InvariantCulture
        Try
            Select Case kind
                Case ColumnKind.Int : Return Convert.ToInt32(v, inv)
                Case ColumnKind.BigInt : Return Convert.ToInt64(v, inv)
                Case ColumnKind.SmallInt : Return Convert.ToInt16(v, inv)
                Case ColumnKind.TinyInt : Return Convert.ToByte(v, inv)
                Case ColumnKind.Float : Return Convert.ToDouble(v, inv)
                Case ColumnKind.Decimal : Return Convert.ToDecimal(v, inv)
                Case ColumnKind.Bit
                    If TypeOf v Is String Then
                        Dim text = CStr(v).Trim()
                        Return text = "1" OrElse String.Equals(text, "true", StringComparison.OrdinalIgnoreCase)
                    End If
                    Return Convert.ToBoolean(v, inv)
                Case ColumnKind.DateTime
                    If TypeOf v Is Date Then Return v
                    Return Date.ParseExact(CStr(v), DateFormats, inv, DateTimeStyles.None)
                Case ColumnKind.Guid
                    If TypeOf v Is Guid Then Return v
                    If TypeOf v Is Byte() Then Return New Guid(CType(v, Byte()))
                    Return New Guid(CStr(v))
                Case ColumnKind.VarBinary
                    If TypeOf v Is Byte() Then Return v
                    Return Text.Encoding.UTF8.GetBytes(Convert.ToString(v, inv))
                Case Else
                    If TypeOf v Is Date Then Return CDate(v).ToString("yyyy-MM-dd HH:mm:ss.fff", inv)
                    If TypeOf v Is Boolean Then Return If(CBool(v), "1", "0")
                    Return Convert.ToString(v, inv)
            End Select
        Catch ex As FormatException
        Catch ex As InvalidCastException
        Catch ex As OverflowException
        End Try
        Return DBNull.Value
    End Function

End Module
