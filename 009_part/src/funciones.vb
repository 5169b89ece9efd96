Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA.DataAccess

''' <summary>
''' The shell's own functions: the sessions open on the project (table SESIONES of the password
''' database) and the bitácora of its screens.
''' </summary>
Friend Module funciones

    ''' <summary>
    ''' How many users may have the program open on a project at the same time.
    ''' </summary>
    Public Const MaximumSessions As Integer = 5

    ''' <summary>
    ''' Closes (Close) or opens (Duplicity) User's session on this computer in the password database
    ''' ConnectionString. Opening answers -1, and opens nothing, while MaximumSessions other users
    ''' have a session open; else the session is opened, its id goes to SessionID, and the answer is
    ''' 1 when the same user also has a session open on another computer, or 0.
    ''' </summary>
    Public Function ChechSessionsLicences(ByVal User As LORVAVEX.EVRERA.Classes.CLS_USUARIO, ByVal ConnectionString As String,
                                          Optional ByRef SessionID As String = "",
                                          Optional ByVal CheckType As SessionCheckType = SessionCheckType.Close) As Integer
        Dim station As String = Environment.MachineName
        If User Is Nothing Then Return 0
        SqlHelper.ExecuteNonQuery("DELETE FROM SESIONES WHERE ID_USUA = @ID_USUA AND EQUIPO = @EQUIPO", ConnectionString,
                                  New SqlParameter("@ID_USUA", User.ID), New SqlParameter("@EQUIPO", station))
        If CheckType = SessionCheckType.Close Then Return 0

        Dim otherUsers As Integer = CInt(SqlHelper.ExecuteScalar("SELECT COUNT(DISTINCT ID_USUA) FROM SESIONES WHERE ID_USUA <> @ID_USUA", ConnectionString,
                                                                 New SqlParameter("@ID_USUA", User.ID)))
        If otherUsers >= MaximumSessions Then Return -1
        Dim elsewhere As Integer = CInt(SqlHelper.ExecuteScalar("SELECT COUNT(*) FROM SESIONES WHERE ID_USUA = @ID_USUA", ConnectionString,
                                                                New SqlParameter("@ID_USUA", User.ID)))
        SessionID = Guid.NewGuid().ToString("N")
        SqlHelper.ExecuteNonQuery("INSERT INTO SESIONES (ID_SESION, ID_USUA, EQUIPO, INICIO) VALUES (@ID_SESION, @ID_USUA, @EQUIPO, @INICIO)", ConnectionString,
                                  New SqlParameter("@ID_SESION", SessionID), New SqlParameter("@ID_USUA", User.ID),
                                  New SqlParameter("@EQUIPO", station), New SqlParameter("@INICIO", DateTime.Now))
        Return If(elsewhere > 0, 1, 0)
    End Function

    ''' <summary>
    ''' Writes to the bitácora that the signed-in user is on the screen FormName (element Element).
    ''' </summary>
    Public Sub Bitacora(ByVal FormName As String, ByVal Element As LORVAVEX.MINETRA.CoreFoundation.Welravia.EntityObjects.CLS_OptionTypeInfo.eMinetraElement)
        Call New LORVAVEX.MINETRA.CoreFoundation.Welravia.BusinessLayer.CLS_Bitacora().PushBitacora(LORVAVEX.EVRERA.GLOBAL.gUsuario,
            LORVAVEX.MINETRA.CoreFoundation.Welravia.EntityObjects.CLS_BitacoraInfo.eType.Operations, String.Format("Pantalla {0}", FormName), FormName, Element)
    End Sub

End Module
