Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA.DataAccess

Namespace Classes
''' <summary>
''' The systems registered in the password database (table SISTEMA: ID_SIST, CLAVE_SISTEMA).
''' </summary>
Public Class CLS_SISTEMA

    ''' <summary>
    ''' Every system. CLAVESIS and IDUSUARIO repeat CLAVE_SISTEMA and ID_SIST under the names the
    ''' products' user classes read the system's key and id from.
    ''' </summary>
    Public Shared Function GetAllSistemas_() As DataTable
        Return SqlHelper.ExecuteDatatable("SELECT ID_SIST, CLAVE_SISTEMA, CLAVE_SISTEMA AS CLAVESIS, ID_SIST AS IDUSUARIO FROM SISTEMA ORDER BY ID_SIST", [GLOBAL].CONFIG.PassConnectionString)
    End Function

    ''' <summary>
    ''' The key of the system with that id, or String.Empty when there is none.
    ''' </summary>
    Public Shared Function GetClaveSistema(ByVal SistemaId As Integer) As String
        Dim result = SqlHelper.ExecuteScalar("SELECT CLAVE_SISTEMA FROM SISTEMA WHERE ID_SIST = @ID_SIST", [GLOBAL].CONFIG.PassConnectionString,
                                             New SqlParameter("@ID_SIST", SistemaId))
        If result Is Nothing OrElse result Is DBNull.Value Then Return String.Empty
        Return CStr(result).Trim()
    End Function

    ''' <summary>
    ''' The id of the system with that key, or 0 when there is none.
    ''' </summary>
    Public Shared Function GetSistemaId(ByVal SystemCode As String, ByVal PassConnectionString As String) As Integer
        Dim result = SqlHelper.ExecuteScalar("SELECT ID_SIST FROM SISTEMA WHERE CLAVE_SISTEMA = @CLAVE_SISTEMA", PassConnectionString,
                                             New SqlParameter("@CLAVE_SISTEMA", If(SystemCode, String.Empty)))
        If result Is Nothing OrElse result Is DBNull.Value Then Return 0
        Return Convert.ToInt32(result)
    End Function

End Class
End Namespace
