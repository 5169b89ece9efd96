Namespace Corp.EntityObjects
    ''' <summary>
    ''' Permiso de un usuario sobre un proyecto de la central (DbMinetra).
    ''' </summary>
    Public Class CLS_ProjectPermission_Info
        ''' <summary>
        ''' The string properties start empty, never Nothing. The other two properties stay False
        ''' and 0 when their columns are null.
        ''' </summary>
        Public Property Iniciales As String = String.Empty
        Public Property ProjectCode As String = String.Empty
        Public Property AdminPermission As Boolean
        Public Property UserPermission As Integer

        ''' <summary>
        ''' These are the table and column names of ARK_PERMISOS_PROYECTO.
        ''' CLS_ProjectPermit.GetProjectPermissions uses them to read each row into the properties
        ''' above.
        ''' </summary>
        Public Class FieldName
            Public Const TableName As String = "ARK_PERMISOS_PROYECTO"
            Public Const Iniciales As String = "INICPW"
            Public Const ProjectCode As String = "CODIGO"
            Public Const AdminPermission As String = "PERMISO_ADMIN"
            Public Const UserPermission As String = "PERMISO_USUARIO"
        End Class
    End Class
End Namespace
