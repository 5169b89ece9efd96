' Guards a DBF table query, returning its DataTable or Nothing when an argument is blank or the
' query throws.
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.DataLayer

Namespace eBook.BusinessLayer
Public Class CLS_DBF_INTERFACE

    Public Shared Function getDBFTable(TableName As String, Path As String) As DataTable
        Try
            ' Whitespace-only arguments count as blank and skip the query.
            If Not TableName Is Nothing AndAlso TableName.Trim <> String.Empty AndAlso
                Not Path Is Nothing AndAlso Path.Trim() <> String.Empty Then
                Return CLS_DBFQUERY.QueryDBF(TableName, Path)
            Else
                Return Nothing
            End If
        Catch ex As Exception
            ' Failures only reach the console; callers get Nothing, as for blank input.
            Console.WriteLine("" & ex.TargetSite.Name & "" & ex.Message)
            Return Nothing
        End Try
    End Function

End Class
End Namespace
