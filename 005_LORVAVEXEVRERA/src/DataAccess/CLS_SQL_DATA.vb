Imports System.Data.SqlClient

Namespace DataAccess
''' <summary>
''' A data adapter bound to one connection string. Its select command exists from the start, so
''' callers may set SelectCommand.CommandText directly; SetDataAdapter_ also refreshes the
''' command builder, so DataAdapter.Update writes the changes of a table filled from that select.
''' </summary>
Public Class CLS_SQL_DATA

    Private ReadOnly _DataAdapter As SqlDataAdapter
    Private ReadOnly _Builder As SqlCommandBuilder

    Public Sub New(ByVal ConnectionString As String)
        _DataAdapter = New SqlDataAdapter(New SqlCommand(String.Empty, New SqlConnection(ConnectionString)))
        _Builder = New SqlCommandBuilder(_DataAdapter)
    End Sub

    Public ReadOnly Property DataAdapter As SqlDataAdapter
        Get
            Return _DataAdapter
        End Get
    End Property

    Public Sub SetDataAdapter_(ByVal SelectSql As String)
        _DataAdapter.SelectCommand.CommandText = SelectSql
        _Builder.RefreshSchema()
    End Sub

End Class
End Namespace
