Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA.DataAccess

Namespace Classes
''' <summary>
''' A position (puesto) of the password database, table PUESTO (ID_PUES, CLAVE, DESCRIPCION,
''' NIVEL, DIAINI, DIAFIN, DIAS, HORAINI, HORAFIN), with its permissions in PERMISOS_PUESTO.
''' The access schedule works as for users: levels, a day-of-month range, one character of DIAS
''' per weekday (Monday first; blank means not allowed) and an hour range.
''' </summary>
<Serializable()>
Public Class CLS_PUESTO

    Protected m_NIVEL As Integer = 99
    Protected m_DIAINI As Integer = 1
    Protected m_DIAFIN As Integer = 31
    Protected m_DIAS As String = String.Empty
    Protected m_HORAINI As Date
    Protected m_HORAFIN As Date
    Protected m_LUNES, m_MARTES, m_MIERCOLES, m_JUEVES, m_VIERNES, m_SABADO, m_DOMINGO As Boolean
    Protected m_PERMISOS As New CLS_PERMISOS

    Public Property ID As Integer
    Public Property Clave As String = String.Empty
    Public Property Descripcion As String = String.Empty

    Private Function ScheduleParameters() As SqlParameter()
        Return {New SqlParameter("@CLAVE", Clave), New SqlParameter("@DESCRIPCION", Descripcion), New SqlParameter("@NIVEL", m_NIVEL),
                New SqlParameter("@DIAINI", m_DIAINI), New SqlParameter("@DIAFIN", m_DIAFIN), New SqlParameter("@DIAS", m_DIAS),
                New SqlParameter("@HORAINI", m_HORAINI.ToString("HH:mm:ss")), New SqlParameter("@HORAFIN", m_HORAFIN.ToString("HH:mm:ss"))}
    End Function

    Private Const InsertSql As String = "INSERT INTO PUESTO (CLAVE, DESCRIPCION, NIVEL, DIAINI, DIAFIN, DIAS, HORAINI, HORAFIN) " &
                                        "VALUES (@CLAVE, @DESCRIPCION, @NIVEL, @DIAINI, @DIAFIN, @DIAS, @HORAINI, @HORAFIN)"

    ''' <summary>
    ''' Adds the position and its permissions to the open project's password database and
    ''' returns its new id.
    ''' </summary>
    Public Overridable Function Insert() As Integer
        Dim result = SqlHelper.ExecuteScalar(InsertSql & " SELECT SCOPE_IDENTITY()", [GLOBAL].CONFIG.PassConnectionString, ScheduleParameters())
        ID = If(result Is Nothing OrElse result Is DBNull.Value, 0, Convert.ToInt32(result))
        If ID > 0 Then m_PERMISOS.SetPermisosPuesto_(ID)
        Return ID
    End Function

    ''' <summary>
    ''' Rewrites the position with this ID and its permissions; returns the rows changed.
    ''' </summary>
    Public Overridable Function Update() As Integer
        Dim parameters = ScheduleParameters().Concat({New SqlParameter("@ID_PUES", ID)}).ToArray()
        Dim result As Integer = SqlHelper.ExecuteNonQuery("UPDATE PUESTO SET CLAVE = @CLAVE, DESCRIPCION = @DESCRIPCION, NIVEL = @NIVEL, DIAINI = @DIAINI, DIAFIN = @DIAFIN, " &
                                                          "DIAS = @DIAS, HORAINI = @HORAINI, HORAFIN = @HORAFIN WHERE ID_PUES = @ID_PUES",
                                                          [GLOBAL].CONFIG.PassConnectionString, parameters)
        If result > 0 Then m_PERMISOS.SetPermisosPuesto_(ID)
        Return result
    End Function

    ''' <summary>
    ''' Every position: ID and CVEPUESTO (both the position's id, which USUARIO.CVEPTO refers to),
    ''' NAMEPUESTO (its description), CLAVE and the schedule columns.
    ''' </summary>
    Public Shared Function GetAllPuestos(ByVal ConnectionString As String) As DataTable
        Return SqlHelper.ExecuteDatatable("SELECT ID_PUES AS ID, ID_PUES AS CVEPUESTO, DESCRIPCION AS NAMEPUESTO, CLAVE, NIVEL, DIAINI, DIAFIN, DIAS, HORAINI, HORAFIN " &
                                          "FROM PUESTO ORDER BY ID_PUES", ConnectionString)
    End Function

    ''' <summary>
    ''' A position from a row shaped like GetAllPuestos'; missing or null columns keep the
    ''' defaults, and the weekday flags follow DIAS.
    ''' </summary>
    Public Shared Function GetEntityObject(ByVal Row As DataRow) As CLS_PUESTO
        Dim position As New CLS_PUESTO
        If Row Is Nothing Then Return position
        With position
            If CLS_GROUP.HasValue(Row, "ID") Then .ID = Convert.ToInt32(Row("ID"))
            If CLS_GROUP.HasValue(Row, "CLAVE") Then .Clave = Row("CLAVE").ToString().Trim()
            If CLS_GROUP.HasValue(Row, "NAMEPUESTO") Then .Descripcion = Row("NAMEPUESTO").ToString().Trim()
            If CLS_GROUP.HasValue(Row, "NIVEL") Then .m_NIVEL = Convert.ToInt32(Row("NIVEL"))
            If CLS_GROUP.HasValue(Row, "DIAINI") Then .m_DIAINI = Convert.ToInt32(Row("DIAINI"))
            If CLS_GROUP.HasValue(Row, "DIAFIN") Then .m_DIAFIN = Convert.ToInt32(Row("DIAFIN"))
            If CLS_GROUP.HasValue(Row, "DIAS") Then .m_DIAS = Row("DIAS").ToString()
            If CLS_GROUP.HasValue(Row, "HORAINI") Then .m_HORAINI = CDate(Row("HORAINI").ToString())
            If CLS_GROUP.HasValue(Row, "HORAFIN") Then .m_HORAFIN = CDate(Row("HORAFIN").ToString())
            .m_LUNES = Mid(.m_DIAS, 1, 1).Trim() <> String.Empty
            .m_MARTES = Mid(.m_DIAS, 2, 1).Trim() <> String.Empty
            .m_MIERCOLES = Mid(.m_DIAS, 3, 1).Trim() <> String.Empty
            .m_JUEVES = Mid(.m_DIAS, 4, 1).Trim() <> String.Empty
            .m_VIERNES = Mid(.m_DIAS, 5, 1).Trim() <> String.Empty
            .m_SABADO = Mid(.m_DIAS, 6, 1).Trim() <> String.Empty
            .m_DOMINGO = Mid(.m_DIAS, 7, 1).Trim() <> String.Empty
        End With
        Return position
    End Function

    ''' <summary>
    ''' Adds the position to DbMinetra for the licence given and returns its new id.
    ''' </summary>
    Public Function SaveInDbMinetra(ByVal LicenseSerial As String) As Integer
        Dim parameters = ScheduleParameters().Concat({New SqlParameter("@LICENSE_SERIAL", LicenseSerial)}).ToArray()
        Dim result = SqlHelper.ExecuteScalar("INSERT INTO PUESTO (CLAVE, DESCRIPCION, NIVEL, DIAINI, DIAFIN, DIAS, HORAINI, HORAFIN, LICENSE_SERIAL) " &
                                             "VALUES (@CLAVE, @DESCRIPCION, @NIVEL, @DIAINI, @DIAFIN, @DIAS, @HORAINI, @HORAFIN, @LICENSE_SERIAL) SELECT SCOPE_IDENTITY()",
                                             [GLOBAL].CONFIG_CORP.DbMinetraConnectionString, parameters)
        If result Is Nothing OrElse result Is DBNull.Value Then Return 0
        Return Convert.ToInt32(result)
    End Function

End Class
End Namespace
