Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Welravia.EntityObjects

Namespace Welravia.DataLayer
    ''' <summary>
    ''' Tipos de opción de menú (tabla EXEC02): nombre del tipo (tipo02, por ejemplo PROCNASA.DLL),
    ''' ruta del ejecutable que lo atiende (ruta02) e icono (icon02).
    ''' </summary>
    Public Class CLS_EXEC02
        ''' <summary>
        ''' Table name for callers; the SQL below writes EXEC02 literally.
        ''' </summary>
        Public Const TableName As String = "EXEC02"

        Public Property ConnectionString As String

        ''' <summary>
        ''' ConnectionString stays Nothing when [GLOBAL].CONFIG is not set, until a caller assigns
        ''' it.
        ''' </summary>
        Public Sub New()
            If Not [GLOBAL].CONFIG Is Nothing Then
                ConnectionString = [GLOBAL].CONFIG.WelraviaConnectionString
            End If
        End Sub

        Public Sub New(ConnectionString As String)
            Me.ConnectionString = ConnectionString
        End Sub

        Public Function GetEntityObject(Id As Integer) As CLS_OptionTypeInfo
            ' Query orders by Id, and FirstOrNothing returns its first entry or Nothing when the
            ' list is empty.
            Return FirstOrNothing(Query("Id = @Id", SqlParam("@Id", Id)))
        End Function

        Public Function GetEntityObject(OptionType As String) As CLS_OptionTypeInfo
            ' When several rows share the type name, the one with the lowest Id is returned.
            Return FirstOrNothing(Query("tipo02 = @tipo02", SqlParam("@tipo02", OptionType)))
        End Function

        ''' <summary>
        ''' Id del tipo con ese nombre; 0 si no existe.
        ''' </summary>
        Public Function GetId(OptionType As String) As Integer
            ' ExecuteScalar yields the first column of the first row, or Nothing when no row
            ' matches.
            Dim Value As Object = SqlHelper.ExecuteScalar(
                "SELECT Id FROM EXEC02 WHERE tipo02 = @tipo02", ConnectionString, SqlParam("@tipo02", OptionType))
            ' Both "no row" and a NULL Id map to 0.
            If Value Is Nothing OrElse IsDBNull(Value) Then Return 0
            Return CInt(Value)
        End Function

        Public Function GetOptionTypeTable() As DataTable
            ' Sorted by name, unlike Query, which sorts by Id. tipo02 is returned here as stored,
            ' without the Trim that Query applies.
            Return SqlHelper.ExecuteDatatable("SELECT Id, tipo02, ruta02, icon02 FROM EXEC02 ORDER BY tipo02", ConnectionString)
        End Function

        Public Function Insert(ExeConfig As CLS_OptionTypeInfo) As Integer
            ' The identity is cast to INT, stored into ExeConfig.Id and returned.
            ExeConfig.Id = CInt(SqlHelper.ExecuteScalar(
                "INSERT INTO EXEC02 (tipo02, ruta02, icon02) VALUES (@tipo02, @ruta02, @icon02); SELECT CAST(SCOPE_IDENTITY() AS INT)", ConnectionString,
                SqlParam("@tipo02", ExeConfig.OptionType), SqlParam("@ruta02", ExeConfig.Path), SqlParam("@icon02", ExeConfig.Icon)))
            Return ExeConfig.Id
        End Function

        Public Function Update(ExeConfig As CLS_OptionTypeInfo) As Integer
            ' Returns the number of rows affected, which is 0 when no row has that Id.
            Return SqlHelper.ExecuteNonQuery(
                "UPDATE EXEC02 SET tipo02 = @tipo02, ruta02 = @ruta02, icon02 = @icon02 WHERE Id = @Id", ConnectionString,
                SqlParam("@tipo02", ExeConfig.OptionType), SqlParam("@ruta02", ExeConfig.Path), SqlParam("@icon02", ExeConfig.Icon), SqlParam("@Id", ExeConfig.Id))
        End Function

        ''' <summary>
        ''' Filtra por Id (mayor que 0), nombre y ruta capturados; un ejemplo vacío devuelve todos.
        ''' </summary>
        Public Function FindBy(ExeConfig As CLS_OptionTypeInfo) As List(Of CLS_OptionTypeInfo)
            ' Example: Id 0, OptionType "PROCNASA.DLL" and Path "" give only "tipo02 = @tipo02".
            ' Nothing, or an example with only zero and empty values, leaves Conditions empty;
            ' String.Join then gives "", which Query treats as no WHERE, so every type is
            ' returned.
            Dim Conditions As New List(Of String)
            Dim Parameters As New List(Of SqlParameter)
            If ExeConfig IsNot Nothing Then
                ' Each condition and its parameter are added in the same statement so that
                ' placeholders and parameters stay paired. Icon is not used as a filter.
                If ExeConfig.Id > 0 Then Conditions.Add("Id = @Id") : Parameters.Add(SqlParam("@Id", ExeConfig.Id))
                If Not String.IsNullOrEmpty(ExeConfig.OptionType) Then Conditions.Add("tipo02 = @tipo02") : Parameters.Add(SqlParam("@tipo02", ExeConfig.OptionType))
                If Not String.IsNullOrEmpty(ExeConfig.Path) Then Conditions.Add("ruta02 = @ruta02") : Parameters.Add(SqlParam("@ruta02", ExeConfig.Path))
            End If
            Return Query(String.Join(" AND ", Conditions), Parameters.ToArray())
        End Function

        Private Function Query(Condition As String, ParamArray Parameters As SqlParameter()) As List(Of CLS_OptionTypeInfo)
            ' Shared by every reader in this class. Condition is raw SQL text and is built only
            ' from the fixed fragments above.
            Dim Sql As String = "SELECT Id, tipo02, ruta02, icon02 FROM EXEC02"
            If Condition <> String.Empty Then Sql &= " WHERE " & Condition
            Sql &= " ORDER BY Id"

            Dim Result As New List(Of CLS_OptionTypeInfo)
            ' The list comes back empty, not Nothing, when the helper returns no table.
            Dim dt As DataTable = SqlHelper.ExecuteDatatable(Sql, ConnectionString, Parameters)
            If dt IsNot Nothing Then
                For Each row As DataRow In dt.Rows
                    Dim Info As New CLS_OptionTypeInfo
                    Info.Id = row(CLS_OptionTypeInfo.FieldName.Id)
                    ' The type name is trimmed, so trailing blanks stored in the column do not
                    ' reach callers.
                    If Not IsDBNull(row(CLS_OptionTypeInfo.FieldName.Name)) Then Info.OptionType = CStr(row(CLS_OptionTypeInfo.FieldName.Name)).Trim()
                    If Not IsDBNull(row(CLS_OptionTypeInfo.FieldName.Path)) Then Info.Path = row(CLS_OptionTypeInfo.FieldName.Path)
                    If Not IsDBNull(row(CLS_OptionTypeInfo.FieldName.IconPath)) Then Info.Icon = row(CLS_OptionTypeInfo.FieldName.IconPath)
                    Result.Add(Info)
                Next
            End If
            Return Result
        End Function

        ''' <summary>
        ''' Query never returns Nothing, so only Count is checked.
        ''' </summary>
        Private Shared Function FirstOrNothing(List As List(Of CLS_OptionTypeInfo)) As CLS_OptionTypeInfo
            If List.Count > 0 Then Return List(0)
            Return Nothing
        End Function

    End Class
End Namespace
