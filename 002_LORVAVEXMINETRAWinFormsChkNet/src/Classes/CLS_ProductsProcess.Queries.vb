Namespace Classes
Partial Public Class CLS_ProductsProcess

    ''' <summary>
    ''' One row when the login of the connection may back up the database it is connected to.
    ''' </summary>
    Private Shared Function GetPermissionsQuery() As String
        Return "SELECT permission_name FROM fn_my_permissions(NULL, 'DATABASE') WHERE permission_name = 'BACKUP DATABASE'"
    End Function

    ''' <summary>
    ''' 1 when the database server runs on this computer, 0 when it runs on another one.
    ''' </summary>
    Private Shared Function GetIsDBLocalQuery() As String
        Return "SELECT CASE WHEN CONVERT(NVARCHAR(128), SERVERPROPERTY('MachineName')) = HOST_NAME() THEN 1 ELSE 0 END"
    End Function

End Class
End Namespace
