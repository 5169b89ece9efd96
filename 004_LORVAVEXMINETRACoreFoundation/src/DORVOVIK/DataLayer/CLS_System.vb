Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.DORVOVIK.EntityObjects

Namespace DORVOVIK.DataLayer
    ''' <summary>
    ''' Sistemas de la empresa (tabla SISTEMAS99 de la base de datos de contraseñas).
    ''' </summary>
    Public Class CLS_System
        Public Const TableName As String = "SISTEMAS99"

        Public Property ConnectionString As String

        ''' <summary>
        ''' ConnectionString comes from the global configuration when it is loaded, and otherwise
        ''' stays Nothing until it is set.
        ''' </summary>
        Public Sub New()
            If Not [GLOBAL].CONFIG Is Nothing Then
                ConnectionString = [GLOBAL].CONFIG.PassConnectionString
            End If
        End Sub

        ''' <summary>
        ''' Both overloads go through Query with a single condition and a single parameter, and
        ''' return Nothing when no system matches.
        ''' </summary>
        Public Function GetEntityObject(Id As Integer) As CLS_SystemInfo
            Return Query("ID = @ID", SqlParam("@ID", Id))
        End Function

        Public Function GetEntityObject(Code As String) As CLS_SystemInfo
            Return Query("CVESIS99 = @CVESIS99", SqlParam("@CVESIS99", Code))
        End Function

        ''' <summary>
        ''' Condition is one of the two fixed fragments from the overloads. Only the value travels
        ''' as a parameter.
        ''' </summary>
        Private Function Query(Condition As String, Parameter As SqlParameter) As CLS_SystemInfo
            Dim dt As DataTable = SqlHelper.ExecuteDatatable(
                "SELECT ID, CVESIS99, DESSIS99, DIRTRA99 FROM SISTEMAS99 WHERE " & Condition & " ORDER BY ID", ConnectionString, Parameter)
            ' With no rows the result is Nothing. With several rows (for instance a repeated
            ' code), ORDER BY ID means the lowest ID wins and the rest are ignored.
            If dt.Rows.Count = 0 Then Return Nothing
            Dim row As DataRow = dt.Rows(0)
            Dim Info As New CLS_SystemInfo
            With Info
                .Id = row(CLS_SystemInfo.FieldName.Id)
                ' Only the code is trimmed. Description and working path are kept as stored.
                If Not IsDBNull(row(CLS_SystemInfo.FieldName.Code)) Then .Code = CStr(row(CLS_SystemInfo.FieldName.Code)).Trim()
                If Not IsDBNull(row(CLS_SystemInfo.FieldName.Description)) Then .Description = row(CLS_SystemInfo.FieldName.Description)
                If Not IsDBNull(row(CLS_SystemInfo.FieldName.WorkingPath)) Then .WorkingPath = row(CLS_SystemInfo.FieldName.WorkingPath)
            End With
            Return Info
        End Function

        ''' <summary>
        ''' The batch returns SCOPE_IDENTITY() as INT. That new ID is written back to SystemInfo.Id
        ''' and also returned.
        ''' </summary>
        Public Function Insert(SystemInfo As CLS_SystemInfo) As Integer
            SystemInfo.Id = CInt(SqlHelper.ExecuteScalar(
                "INSERT INTO SISTEMAS99 (CVESIS99, DESSIS99, DIRTRA99) VALUES (@CVESIS99, @DESSIS99, @DIRTRA99); SELECT CAST(SCOPE_IDENTITY() AS INT)", ConnectionString,
                SqlParam("@CVESIS99", SystemInfo.Code), SqlParam("@DESSIS99", SystemInfo.Description), SqlParam("@DIRTRA99", SystemInfo.WorkingPath)))
            Return SystemInfo.Id
        End Function

        ''' <summary>
        ''' Rows are matched by ID, so the code itself can be changed. The method returns the
        ''' affected-row count, which is 0 when the ID does not exist.
        ''' </summary>
        Public Function Update(SystemInfo As CLS_SystemInfo) As Integer
            Return SqlHelper.ExecuteNonQuery(
                "UPDATE SISTEMAS99 SET CVESIS99 = @CVESIS99, DESSIS99 = @DESSIS99, DIRTRA99 = @DIRTRA99 WHERE ID = @ID", ConnectionString,
                SqlParam("@CVESIS99", SystemInfo.Code), SqlParam("@DESSIS99", SystemInfo.Description), SqlParam("@DIRTRA99", SystemInfo.WorkingPath), SqlParam("@ID", SystemInfo.Id))
        End Function

    End Class
End Namespace
