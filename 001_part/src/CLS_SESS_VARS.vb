Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA.DataAccess

''' <summary>
''' The variables a session handed to this program (table SESS_VARS of the system database: one
''' row per variable, under the session's key and id). A blank key is no session.
''' </summary>
Public Class CLS_SESS_VARS

    Public Const TABLE_NAME As String = "SESS_VARS"

    Private ReadOnly _Variables As DataTable

    Public Sub New(ByVal SessionKey As String)
        If String.IsNullOrWhiteSpace(SessionKey) Then Return
        _Variables = SqlHelper.ExecuteDatatable("SELECT ID_SESION, VARIABLE, VALOR FROM " & TABLE_NAME & " WHERE CLAVE_SESION = @key",
                                                LORVAVEX.EVRERA.[GLOBAL].CONFIG.SystemConnectionString, New SqlParameter("@key", SessionKey.Trim()))
    End Sub

    ''' <summary>
    ''' Id of the session, or 0 when the key names none.
    ''' </summary>
    Public Function getSessionId() As Integer
        If _Variables Is Nothing OrElse _Variables.Rows.Count = 0 Then Return 0
        Return CInt(_Variables.Rows(0)("ID_SESION"))
    End Function

    ''' <summary>
    ''' Value of the session variable Name (String.Empty when it has none); Exists tells whether the
    ''' session holds it.
    ''' </summary>
    Public Function getVar(ByVal Name As String, ByRef Exists As Boolean) As String
        Exists = False
        If _Variables Is Nothing Then Return String.Empty
        For Each Row As DataRow In _Variables.Rows
            If String.Equals(CStr(Row("VARIABLE")).Trim(), If(Name, String.Empty).Trim(), StringComparison.OrdinalIgnoreCase) Then
                Exists = True
                Return If(IsDBNull(Row("VALOR")), String.Empty, CStr(Row("VALOR")))
            End If
        Next
        Return String.Empty
    End Function

End Class
