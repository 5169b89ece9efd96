Imports System.Data.SqlClient

Namespace DataAccess
''' <summary>
''' One open connection with one transaction: every statement run through it belongs to the
''' transaction until Commit or Rollback. Disposing without Commit rolls back.
''' </summary>
Public Class CLS_SqlCommandWithTransaction
    Implements IDisposable

    Public ReadOnly Property Connection As SqlConnection
    Public ReadOnly Property Transaction As SqlTransaction

    Public Sub New(ByVal ConnectionString As String)
        Connection = New SqlConnection(ConnectionString)
        Connection.Open()
        Transaction = Connection.BeginTransaction()
    End Sub

    Public Function ExecuteDatable(ByVal Sql As String, ByVal ParamArray Parameters As SqlParameter()) As DataTable
        Return SqlHelper.ExecuteDatatable(Sql, Connection, Transaction, Parameters)
    End Function

    Public Function ExecuteNonQuery(ByVal Sql As String, ByVal ParamArray Parameters As SqlParameter()) As Integer
        Return SqlHelper.ExecuteNonQuery(Sql, Connection, Transaction, 0, Parameters)
    End Function

    Public Sub Commit()
        Transaction.Commit()
    End Sub

    Public Sub Rollback()
        Transaction.Rollback()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Transaction.Connection IsNot Nothing Then Transaction.Rollback()
        Transaction.Dispose()
        Connection.Dispose()
    End Sub

End Class
End Namespace
