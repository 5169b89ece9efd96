Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.DataLayer

Namespace Common.DataLayer
    Partial Public Class Functions

        ''' <summary>
        ''' Da de alta un renglón del libro: el encabezado con Fields y, debajo, un renglón de detalle
        ''' por cada lista de Details (ligado por la columna [encabezado]Id). Todo en una transacción;
        ''' devuelve el Id del encabezado.
        ''' </summary>
        Public Shared Function InsertinBook(BookName As String, Fields As List(Of CLS_FieldValues), Details As List(Of List(Of CLS_FieldValues)), ConnectionString As String) As Integer
            Using Transact As New CLS_SqlCommandWithTransaction(ConnectionString)
                Dim Id As Integer = InsertinBook(BookName, Fields, Details, Transact, ConnectionString)
                Transact.Commit()
                Return Id
            End Using
        End Function

        ''' <summary>
        ''' Como la anterior, dentro de la transacción del llamador (que la confirma o la deshace).
        ''' </summary>
        Public Shared Function InsertinBook(BookName As String, Fields As List(Of CLS_FieldValues), Details As List(Of List(Of CLS_FieldValues)), Transact As CLS_SqlCommandWithTransaction) As Integer
            Return InsertinBook(BookName, Fields, Details, Transact, BookConnectionString())
        End Function

        ''' <summary>
        ''' Actualiza el encabezado Id con Fields y, si se dan Details, reemplaza sus renglones de
        ''' detalle. Todo en una transacción; devuelve los encabezados actualizados.
        ''' </summary>
        Public Shared Function UpdateinBook(BookName As String, Fields As List(Of CLS_FieldValues), Details As List(Of List(Of CLS_FieldValues)), Id As Integer, ConnectionString As String) As Integer
            Using Transact As New CLS_SqlCommandWithTransaction(ConnectionString)
                Dim Result As Integer = UpdateinBook(BookName, Fields, Details, Id, Transact, ConnectionString)
                Transact.Commit()
                Return Result
            End Using
        End Function

        Public Shared Function UpdateinBook(BookName As String, Fields As List(Of CLS_FieldValues), Details As List(Of List(Of CLS_FieldValues)), Id As Integer, Transact As CLS_SqlCommandWithTransaction) As Integer
            Return UpdateinBook(BookName, Fields, Details, Id, Transact, BookConnectionString())
        End Function

        Private Shared Function InsertinBook(BookName As String, Fields As List(Of CLS_FieldValues), Details As List(Of List(Of CLS_FieldValues)), Transact As CLS_SqlCommandWithTransaction, ConnectionString As String) As Integer
            Dim Tables As New CLS_MAESTRA With {.ConnectionString = ConnectionString}
            Dim HeaderTable As String = BookTable(Tables.GetHeaderTableName(BookName), BookName)
            Dim Parameters As New List(Of SqlParameter)
            Dim Sql As String = InsertStatement(HeaderTable, Fields, Nothing, Parameters) & "; SELECT CAST(SCOPE_IDENTITY() AS INT)"
            Dim Id As Integer = CInt(Transact.ExecuteDatable(Sql, Parameters.ToArray()).Rows(0)(0))
            InsertDetails(Tables, BookName, HeaderTable, Id, Details, Transact)
            Return Id
        End Function

        Private Shared Function UpdateinBook(BookName As String, Fields As List(Of CLS_FieldValues), Details As List(Of List(Of CLS_FieldValues)), Id As Integer, Transact As CLS_SqlCommandWithTransaction, ConnectionString As String) As Integer
            Dim Tables As New CLS_MAESTRA With {.ConnectionString = ConnectionString}
            Dim HeaderTable As String = BookTable(Tables.GetHeaderTableName(BookName), BookName)
            Dim Parameters As New List(Of SqlParameter)
            Dim Sql As String = UpdateStatement(HeaderTable, Fields, Id, Parameters)
            Dim Result As Integer = Transact.ExecuteNonQuery(Sql, Parameters.ToArray())
            If Details IsNot Nothing Then
                Dim DetailTable As String = BookTable(Tables.GetDetailTableName(BookName), BookName)
                Transact.ExecuteNonQuery(String.Format("DELETE FROM {0} WHERE {1} = @Id", QuoteName(DetailTable), QuoteName(HeaderTable & "Id")), New SqlParameter("@Id", Id))
                InsertDetails(Tables, BookName, HeaderTable, Id, Details, Transact)
            End If
            Return Result
        End Function

        Private Shared Sub InsertDetails(Tables As CLS_MAESTRA, BookName As String, HeaderTable As String, Id As Integer, Details As List(Of List(Of CLS_FieldValues)), Transact As CLS_SqlCommandWithTransaction)
            If Details Is Nothing OrElse Details.Count = 0 Then Return
            Dim DetailTable As String = BookTable(Tables.GetDetailTableName(BookName), BookName)
            Dim Link As New CLS_FieldValues(HeaderTable & "Id", Id, FieldType.Numero)
            For Each Detail As List(Of CLS_FieldValues) In Details
                Dim Parameters As New List(Of SqlParameter)
                Transact.ExecuteNonQuery(InsertStatement(DetailTable, Detail, Link, Parameters), Parameters.ToArray())
            Next
        End Sub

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

        Private Shared Function BookTable(TableName As String, BookName As String) As String
            If String.IsNullOrWhiteSpace(TableName) Then Throw New Exception(String.Format("No existe el libro {0} en el sistema", BookName))
            Return TableName
        End Function

        ''' <summary>
        ''' Dónde se lee la definición del libro cuando se escribe en la transacción del llamador: la base
        ''' de datos del sistema (la conexión abierta ya no muestra su contraseña).
        ''' </summary>
        Private Shared Function BookConnectionString() As String
            Return LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString
        End Function

    End Class
End Namespace
