Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.DataLayer

Namespace Common.DataLayer
    Partial Public Class Functions

        ''' <summary>
        ''' Da de alta un renglón del libro: el encabezado con Fields y, debajo, un renglón de detalle
        ''' por cada lista de Details (ligado por CLS_MAESTRA.LinkColumnOf, la columna [encabezado]Id). Todo en una transacción;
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
                Transact.ExecuteNonQuery(String.Format("DELETE FROM {0} WHERE {1} = @Id", QuoteName(DetailTable), QuoteName(CLS_MAESTRA.LinkColumnOf(HeaderTable))), New SqlParameter("@Id", Id))
                InsertDetails(Tables, BookName, HeaderTable, Id, Details, Transact)
            End If
            Return Result
        End Function

        Private Shared Sub InsertDetails(Tables As CLS_MAESTRA, BookName As String, HeaderTable As String, Id As Integer, Details As List(Of List(Of CLS_FieldValues)), Transact As CLS_SqlCommandWithTransaction)
            If Details Is Nothing OrElse Details.Count = 0 Then Return
            Dim DetailTable As String = BookTable(Tables.GetDetailTableName(BookName), BookName)
            Dim Link As New CLS_FieldValues(CLS_MAESTRA.LinkColumnOf(HeaderTable), Id, FieldType.Numero)
            For Each Detail As List(Of CLS_FieldValues) In Details
                Dim Parameters As New List(Of SqlParameter)
                Transact.ExecuteNonQuery(InsertStatement(DetailTable, Detail, Link, Parameters), Parameters.ToArray())
            Next
        End Sub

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
