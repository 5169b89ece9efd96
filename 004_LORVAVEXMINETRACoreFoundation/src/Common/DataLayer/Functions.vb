Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA.DataAccess

Namespace Common.DataLayer
    ''' <summary>
    ''' Lecturas genéricas de tablas y escritura de renglones de libro.
    ''' </summary>
    Partial Public Class Functions

        Public Shared Function GetDataTable(SQLStatement As String, ConnectionString As String) As DataTable
            Return SqlHelper.ExecuteDatatable(SQLStatement, ConnectionString)
        End Function

        ''' <summary>
        ''' Lee el resultado renglón por renglón: ProgressValue cuenta los renglones leídos y
        ''' ProgressMaximum crece con ellos, pues el total no se conoce antes de leer.
        ''' </summary>
        Public Shared Function GetDataTable(SQLStatement As String, ConnectionString As String, ByRef ProgressValue As Integer, ByRef ProgressMaximum As Integer) As DataTable
            ProgressValue = 0
            ProgressMaximum = 0
            Using Connection As New SqlConnection(ConnectionString)
                Connection.Open()
                Using Command As New SqlCommand(SQLStatement, Connection)
                    Return Load(Command, ProgressValue, ProgressMaximum, False)
                End Using
            End Using
        End Function

        ''' <summary>
        ''' Lee las columnas Fields (todas si no se dan) de TableName con el filtro FilterString (sin
        ''' WHERE). ProgressMaximum es el total de renglones, contado antes de leerlos, y ProgressValue
        ''' los que ya se leyeron.
        ''' </summary>
        Public Shared Function GetDataTable(Fields As List(Of String), TableName As String, FilterString As String, ConnectionString As String, ByRef ProgressValue As Integer, ByRef ProgressMaximum As Integer) As DataTable
            Dim Where As String = If(String.IsNullOrWhiteSpace(FilterString), String.Empty, " WHERE " & FilterString)
            ProgressValue = 0
            ProgressMaximum = 0
            Using Connection As New SqlConnection(ConnectionString)
                Connection.Open()
                Using Count As New SqlCommand(String.Format("SELECT COUNT(*) FROM {0}{1}", QuoteName(TableName), Where), Connection)
                    ProgressMaximum = CInt(Count.ExecuteScalar())
                End Using
                Using Command As New SqlCommand(SelectStatement(Fields, TableName, FilterString), Connection)
                    Dim Result As DataTable = Load(Command, ProgressValue, ProgressMaximum, True)
                    Result.TableName = TableName
                    Return Result
                End Using
            End Using
        End Function

        ''' <summary>
        ''' SELECT de las columnas (entre corchetes; "*" si no hay lista) de la tabla, con el filtro si
        ''' lo hay.
        ''' </summary>
        Public Shared Function SelectStatement(Fields As List(Of String), TableName As String, FilterString As String) As String
            Dim Columns As String = "*"
            If Fields IsNot Nothing AndAlso Fields.Count > 0 Then
                Columns = String.Join(", ", Fields.Select(Function(f) QuoteName(f)))
            End If
            Dim Sql As String = String.Format("SELECT {0} FROM {1}", Columns, QuoteName(TableName))
            If Not String.IsNullOrWhiteSpace(FilterString) Then Sql &= " WHERE " & FilterString
            Return Sql
        End Function

        ''' <summary>
        ''' Nombre de tabla o columna entre corchetes (un "]" dentro del nombre se duplica).
        ''' </summary>
        Public Shared Function QuoteName(Name As String) As String
            Return "[" & Name.Trim().Replace("]", "]]") & "]"
        End Function

        ''' <summary>
        ''' INSERT de los campos (y del campo de liga, si lo hay) con un parámetro por valor.
        ''' </summary>
        Public Shared Function InsertStatement(TableName As String, Fields As List(Of CLS_FieldValues), Link As CLS_FieldValues, Parameters As List(Of SqlParameter)) As String
            Dim All As New List(Of CLS_FieldValues)
            If Link IsNot Nothing Then All.Add(Link)
            If Fields IsNot Nothing Then All.AddRange(Fields)
            If All.Count = 0 Then Throw New ArgumentException("No hay campos que guardar.", NameOf(Fields))
            Dim Columns As New List(Of String)
            Dim Values As New List(Of String)
            For Each Field As CLS_FieldValues In All
                Dim Name As String = "@p" & Parameters.Count
                Columns.Add(QuoteName(Field.FieldName))
                Values.Add(Name)
                Parameters.Add(New SqlParameter(Name, Field.DbValue()))
            Next
            Return String.Format("INSERT INTO {0} ({1}) VALUES ({2})", QuoteName(TableName), String.Join(", ", Columns), String.Join(", ", Values))
        End Function

        ''' <summary>
        ''' UPDATE del encabezado Id con un parámetro por valor.
        ''' </summary>
        Public Shared Function UpdateStatement(TableName As String, Fields As List(Of CLS_FieldValues), Id As Integer, Parameters As List(Of SqlParameter)) As String
            If Fields Is Nothing OrElse Fields.Count = 0 Then Throw New ArgumentException("No hay campos que guardar.", NameOf(Fields))
            Dim Assignments As New List(Of String)
            For Each Field As CLS_FieldValues In Fields
                Dim Name As String = "@p" & Parameters.Count
                Assignments.Add(QuoteName(Field.FieldName) & " = " & Name)
                Parameters.Add(New SqlParameter(Name, Field.DbValue()))
            Next
            Parameters.Add(New SqlParameter("@Id", Id))
            Return String.Format("UPDATE {0} SET {1} WHERE [Id] = @Id", QuoteName(TableName), String.Join(", ", Assignments))
        End Function

        Private Shared Function Load(Command As SqlCommand, ByRef ProgressValue As Integer, ByRef ProgressMaximum As Integer, KnownMaximum As Boolean) As DataTable
            Dim Result As New DataTable
            Using Reader As SqlDataReader = Command.ExecuteReader()
                For i As Integer = 0 To Reader.FieldCount - 1
                    Result.Columns.Add(Reader.GetName(i), Reader.GetFieldType(i))
                Next
                Dim Values(Reader.FieldCount - 1) As Object
                While Reader.Read()
                    Reader.GetValues(Values)
                    Result.Rows.Add(Values)
                    ProgressValue += 1
                    If Not KnownMaximum OrElse ProgressValue > ProgressMaximum Then ProgressMaximum = ProgressValue
                End While
            End Using
            Result.AcceptChanges()
            Return Result
        End Function

    End Class
End Namespace
