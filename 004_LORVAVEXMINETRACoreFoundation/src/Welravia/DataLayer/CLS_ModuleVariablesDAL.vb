Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Welravia.EntityObjects

Namespace Welravia.DataLayer
    ''' <summary>
    ''' Variables de entrada y salida de los módulos de Minetra (tabla MODULE_VARIABLES). Cada
    ''' variable se identifica por su módulo y su nombre.
    ''' </summary>
    Public Class CLS_ModuleVariablesDAL
        ''' <summary>
        ''' The SQL text in this class spells out the table name rather than using this constant, so
        ''' renaming the table means changing both.
        ''' </summary>
        Public Const TableName As String = "MODULE_VARIABLES"

        Public Property ConnectionString As String

        ''' <summary>
        ''' ConnectionString stays Nothing when [GLOBAL].CONFIG is not set, and callers must assign
        ''' it before running any query.
        ''' </summary>
        Public Sub New()
            If Not [GLOBAL].CONFIG Is Nothing Then
                ConnectionString = [GLOBAL].CONFIG.WelraviaConnectionString
            End If
        End Sub

        Public Function Insert(ModuleVariablesInfo As CLS_ModuleVariablesInfo) As Integer
            With ModuleVariablesInfo
                ' A CreateDate left at DateTime.MinValue is set to the current local time. The
                ' value is written back onto the caller's object, so the caller also sees the date
                ' that was stored.
                If .CreateDate = DateTime.MinValue Then .CreateDate = Now
                ' Returns the affected-row count. ModuleName and VariableName are the key that
                ' Update, Delete and the module filter of GetSimpleHelpTable match on.
                Return SqlHelper.ExecuteNonQuery(
                    "INSERT INTO MODULE_VARIABLES (MODULE_NAME, VAR_NAME, VAR_DESC, VAR_TYPE, CREATE_DATE, VAR_MODE) VALUES (@MODULE_NAME, @VAR_NAME, @VAR_DESC, @VAR_TYPE, @CREATE_DATE, @VAR_MODE)", ConnectionString,
                    SqlParam("@MODULE_NAME", .ModuleName), SqlParam("@VAR_NAME", .VariableName), SqlParam("@VAR_DESC", .Description),
                    SqlParam("@VAR_TYPE", .Type), SqlParam("@CREATE_DATE", .CreateDate), SqlParam("@VAR_MODE", .Mode))
            End With
        End Function

        Public Function Update(ModuleVariablesInfo As CLS_ModuleVariablesInfo) As Integer
            With ModuleVariablesInfo
                ' Only the description, type and mode change, because the module and variable
                ' names are the WHERE key. Renaming a variable therefore takes a Delete followed
                ' by an Insert. The result is 0 when no row has that pair.
                Return SqlHelper.ExecuteNonQuery(
                    "UPDATE MODULE_VARIABLES SET VAR_DESC = @VAR_DESC, VAR_TYPE = @VAR_TYPE, VAR_MODE = @VAR_MODE WHERE MODULE_NAME = @MODULE_NAME AND VAR_NAME = @VAR_NAME", ConnectionString,
                    SqlParam("@VAR_DESC", .Description), SqlParam("@VAR_TYPE", .Type), SqlParam("@VAR_MODE", .Mode),
                    SqlParam("@MODULE_NAME", .ModuleName), SqlParam("@VAR_NAME", .VariableName))
            End With
        End Function

        Public Function Delete(ModuleVariablesInfo As CLS_ModuleVariablesInfo) As Integer
            ' Only ModuleName and VariableName are read from the argument. The result is the
            ' number of rows removed.
            Return SqlHelper.ExecuteNonQuery(
                "DELETE FROM MODULE_VARIABLES WHERE MODULE_NAME = @MODULE_NAME AND VAR_NAME = @VAR_NAME", ConnectionString,
                SqlParam("@MODULE_NAME", ModuleVariablesInfo.ModuleName), SqlParam("@VAR_NAME", ModuleVariablesInfo.VariableName))
        End Function

        ''' <summary>
        ''' Filtra por módulo, nombre, tipo y modalidad capturados; un ejemplo vacío devuelve todas.
        ''' </summary>
        Public Function findBy(Var As CLS_ModuleVariablesInfo) As CLS_ModuleVariablesInfo()
            ' Each captured field adds one condition and its matching parameter, so the two lists
            ' stay paired, and the conditions are joined with AND.
            Dim Conditions As New List(Of String)
            Dim Parameters As New List(Of SqlParameter)
            ' A Nothing example applies no filter. Empty strings count as not captured.
            ' Description and CreateDate are never used as filters.
            If Var IsNot Nothing Then
                ' For example, ModuleName "M" with Type "T" builds "WHERE MODULE_NAME =
                ' @MODULE_NAME AND VAR_TYPE = @VAR_TYPE" with two parameters.
                If Not String.IsNullOrEmpty(Var.ModuleName) Then Conditions.Add("MODULE_NAME = @MODULE_NAME") : Parameters.Add(SqlParam("@MODULE_NAME", Var.ModuleName))
                If Not String.IsNullOrEmpty(Var.VariableName) Then Conditions.Add("VAR_NAME = @VAR_NAME") : Parameters.Add(SqlParam("@VAR_NAME", Var.VariableName))
                If Not String.IsNullOrEmpty(Var.Type) Then Conditions.Add("VAR_TYPE = @VAR_TYPE") : Parameters.Add(SqlParam("@VAR_TYPE", Var.Type))
                If Not String.IsNullOrEmpty(Var.Mode) Then Conditions.Add("VAR_MODE = @VAR_MODE") : Parameters.Add(SqlParam("@VAR_MODE", Var.Mode))
            End If
            Dim Sql As String = "SELECT MODULE_NAME, VAR_NAME, VAR_DESC, VAR_TYPE, CREATE_DATE, VAR_MODE FROM MODULE_VARIABLES"
            If Conditions.Count > 0 Then Sql &= " WHERE " & String.Join(" AND ", Conditions)
            ' Rows come grouped by module and sorted by variable name within each module.
            Sql &= " ORDER BY MODULE_NAME, VAR_NAME"

            Dim Result As New List(Of CLS_ModuleVariablesInfo)
            ' Each row becomes a new entity. The FieldName constants index the row and must match
            ' the column names selected above.
            For Each row As DataRow In SqlHelper.ExecuteDatatable(Sql, ConnectionString, Parameters.ToArray()).Rows
                Dim Info As New CLS_ModuleVariablesInfo
                With Info
                    ' A NULL column leaves that property at the value a new
                    ' CLS_ModuleVariablesInfo starts with.
                    If Not IsDBNull(row(CLS_ModuleVariablesInfo.FieldName.ModuleName)) Then .ModuleName = row(CLS_ModuleVariablesInfo.FieldName.ModuleName)
                    If Not IsDBNull(row(CLS_ModuleVariablesInfo.FieldName.VariableName)) Then .VariableName = row(CLS_ModuleVariablesInfo.FieldName.VariableName)
                    If Not IsDBNull(row(CLS_ModuleVariablesInfo.FieldName.Description)) Then .Description = row(CLS_ModuleVariablesInfo.FieldName.Description)
                    If Not IsDBNull(row(CLS_ModuleVariablesInfo.FieldName.Type)) Then .Type = row(CLS_ModuleVariablesInfo.FieldName.Type)
                    If Not IsDBNull(row(CLS_ModuleVariablesInfo.FieldName.CreateDate)) Then .CreateDate = row(CLS_ModuleVariablesInfo.FieldName.CreateDate)
                    If Not IsDBNull(row(CLS_ModuleVariablesInfo.FieldName.Mode)) Then .Mode = row(CLS_ModuleVariablesInfo.FieldName.Mode)
                End With
                Result.Add(Info)
            Next
            ' When nothing matches, the result is an empty array rather than Nothing.
            Return Result.ToArray()
        End Function

        ''' <summary>
        ''' Lists every variable without CREATE_DATE, in the same order as findBy, as a raw
        ''' DataTable.
        ''' </summary>
        Public Function GetSimpleHelpTable() As DataTable
            Return SqlHelper.ExecuteDatatable(
                "SELECT MODULE_NAME, VAR_NAME, VAR_DESC, VAR_TYPE, VAR_MODE FROM MODULE_VARIABLES ORDER BY MODULE_NAME, VAR_NAME", ConnectionString)
        End Function

        ''' <summary>
        ''' Las variables de un módulo (el tipo de opción que lo ejecuta).
        ''' </summary>
        Public Function GetSimpleHelpTable(OptionType As String) As DataTable
            ' Filters only on the module column and orders by variable name. The OptionType
            ' argument is compared directly with MODULE_NAME.
            Return SqlHelper.ExecuteDatatable(
                "SELECT MODULE_NAME, VAR_NAME, VAR_DESC, VAR_TYPE, VAR_MODE FROM MODULE_VARIABLES WHERE MODULE_NAME = @MODULE_NAME ORDER BY VAR_NAME", ConnectionString,
                SqlParam("@MODULE_NAME", OptionType))
        End Function

    End Class
End Namespace
