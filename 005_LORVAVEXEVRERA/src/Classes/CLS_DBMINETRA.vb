Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA.DataAccess

Namespace Classes
''' <summary>
''' The corporate DbMinetra database (GLOBAL.CONFIG_CORP) gathers the users, groups and positions
''' of every project. It holds the same USUARIO, GruposUsuarios, GRUPO and PUESTO tables as a
''' project's password database, with the licence serial of the project each row came from
''' (USUARIO.CVECIA, GRUPO.LICENSE_SERIAL and PROJECT_ID, PUESTO.LICENSE_SERIAL), and the table
''' RELACION_IMPORTACION that ties each imported user to the project user it came from.
''' </summary>
Public Class CLS_DBMINETRA

    ''' <summary>
    ''' Records that the project user IdUsuario (initials Iniciales) of project ProjectId was
    ''' imported as DbMinetra user IdOperator; IdRelacion is the id of an earlier relation it
    ''' replaces, 0 for a first import. Returns the new relation's id.
    ''' </summary>
    Public Shared Function SaveRelationImport(ByVal Iniciales As String, ByVal IdUsuario As Integer, ByVal IdRelacion As Integer, ByVal IdOperator As Integer, ByVal ProjectId As Integer, ByVal Serial As String) As Integer
        Dim result = SqlHelper.ExecuteScalar(
            "INSERT INTO RELACION_IMPORTACION (INICIALES, IDUSUARIO, IDRELACION, IDOPERATOR, PROJECT_ID, LICENSE_SERIAL) " &
            "VALUES (@INICIALES, @IDUSUARIO, @IDRELACION, @IDOPERATOR, @PROJECT_ID, @LICENSE_SERIAL) SELECT SCOPE_IDENTITY()",
            [GLOBAL].CONFIG_CORP.DbMinetraConnectionString,
            New SqlParameter("@INICIALES", Iniciales), New SqlParameter("@IDUSUARIO", IdUsuario), New SqlParameter("@IDRELACION", IdRelacion),
            New SqlParameter("@IDOPERATOR", IdOperator), New SqlParameter("@PROJECT_ID", ProjectId), New SqlParameter("@LICENSE_SERIAL", Serial))
        If result Is Nothing OrElse result Is DBNull.Value Then Return 0
        Return Convert.ToInt32(result)
    End Function

End Class
End Namespace
