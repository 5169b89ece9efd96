Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer

Namespace DORVOVIK.DataLayer
    ''' <summary>
    ''' Intentos fallidos de inicio de sesión por equipo (tabla BLOQUEO_EQUIPOS de la base de datos de
    ''' contraseñas), identificados por la MAC.
    ''' </summary>
    Public NotInheritable Class CLS_LockTable
        Public Const TableName As String = "BLOQUEO_EQUIPOS"

        Private Sub New()
        End Sub

        Private Shared ReadOnly Property ConnectionString As String
            Get
                Return [GLOBAL].CONFIG.PassConnectionString
            End Get
        End Property

        ''' <summary>
        ''' True si la base de datos tiene la tabla de bloqueos.
        ''' </summary>
        Public Shared Function ExitsTable() As Boolean
            Return CInt(SqlHelper.ExecuteScalar(
                "SELECT COUNT(*) FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME = @Name", ConnectionString, SqlParam("@Name", TableName))) > 0
        End Function

        Public Shared Function GetLoginRetries(MAC As String) As Integer
            Dim Value As Object = SqlHelper.ExecuteScalar(
                "SELECT INTENTOS FROM BLOQUEO_EQUIPOS WHERE MAC = @MAC", ConnectionString, SqlParam("@MAC", MAC))
            If Value Is Nothing OrElse IsDBNull(Value) Then Return 0
            Return CInt(Value)
        End Function

        Public Shared Function IncreaseLoginRetries(MAC As String, Info_Equipo As String) As Boolean
            Return SetRetries("INTENTOS + 1", 1, MAC, Info_Equipo)
        End Function

        Public Shared Function ResetLoginRetries(MAC As String, Info_Equipo As String) As Boolean
            Return SetRetries("0", 0, MAC, Info_Equipo)
        End Function

        ''' <summary>
        ''' Actualiza el renglón del equipo o, si no lo tiene, lo crea con FirstValue intentos.
        ''' </summary>
        Private Shared Function SetRetries(NewValue As String, FirstValue As Integer, MAC As String, Info_Equipo As String) As Boolean
            Dim Updated As Integer = SqlHelper.ExecuteNonQuery(
                "UPDATE BLOQUEO_EQUIPOS SET INTENTOS = " & NewValue & ", INFO_EQUIPO = @INFO_EQUIPO, FECHA = @FECHA WHERE MAC = @MAC", ConnectionString,
                SqlParam("@INFO_EQUIPO", Info_Equipo), SqlParam("@FECHA", Now), SqlParam("@MAC", MAC))
            If Updated = 0 Then
                Updated = SqlHelper.ExecuteNonQuery(
                    "INSERT INTO BLOQUEO_EQUIPOS (MAC, INFO_EQUIPO, INTENTOS, FECHA) VALUES (@MAC, @INFO_EQUIPO, @INTENTOS, @FECHA)", ConnectionString,
                    SqlParam("@MAC", MAC), SqlParam("@INFO_EQUIPO", Info_Equipo), SqlParam("@INTENTOS", FirstValue), SqlParam("@FECHA", Now))
            End If
            Return Updated > 0
        End Function

    End Class
End Namespace
