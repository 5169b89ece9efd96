Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Welravia.EntityObjects

Namespace Welravia.DataLayer
    ''' <summary>
    ''' Opciones de menú (tabla FILE01): qué ejecuta cada renglón de NIVMEN00 (IdPadre01), con su
    ''' tipo (Tipo01, Id de EXEC02), parámetros, icono y, si hace falta, el archivo a ejecutar.
    ''' </summary>
    Public Class CLS_FILE01
        ''' <summary>
        ''' Table name for callers; the SQL below writes FILE01 literally.
        ''' </summary>
        Public Const TableName As String = "FILE01"

        ' Columnas sin constante en CLS_MenuOptionInfo.FieldName.
        Public Const IconColumn As String = "Icono01"
        ''' <summary>
        ''' GetOptionInfo reads these names directly, so each one must be in DataColumns. DatArc01
        ''' is the exception: it is present only when SelectColumns is called with IncludeFile True.
        ''' </summary>
        Public Const CreationDateColumn As String = "FecCre01"
        Public Const ModificationDateColumn As String = "FecMod01"
        Public Const CreationUserColumn As String = "UsrCre01"
        Public Const ModificationUserColumn As String = "UsrMod01"
        Public Const FileDateColumn As String = "FecArc01"
        Public Const FileSizeColumn As String = "TamArc01"
        Public Const FileDataColumn As String = "DatArc01"

        ''' <summary>
        ''' Holds every column except the DatArc01 file blob, so ordinary reads do not transfer file
        ''' contents.
        ''' </summary>
        Private Const DataColumns As String = "Id, IdPadre01, Tipo01, DescCt01, DescLg01, Param01, UrlDocumentation, archivo01, ProgramCode, Clave01, " &
            "Icono01, FecCre01, FecMod01, UsrCre01, UsrMod01, FecArc01, TamArc01"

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

        ''' <summary>
        ''' Example: IncludeFile False returns DataColumns unchanged; True appends ", DatArc01" at
        ''' the end.
        ''' </summary>
        Private Shared Function SelectColumns(IncludeFile As Boolean) As String
            Return If(IncludeFile, DataColumns & ", DatArc01", DataColumns)
        End Function

        Public Function GetEntityObject(Id As Integer, IncludeFile As Boolean) As CLS_MenuOptionInfo
            ' Only the first returned row is mapped; Nothing is returned when no row has that Id.
            Dim dt As DataTable = SqlHelper.ExecuteDatatable(
                String.Format("SELECT {0} FROM FILE01 WHERE Id = @Id", SelectColumns(IncludeFile)), ConnectionString, SqlParam("@Id", Id))
            If dt IsNot Nothing AndAlso dt.Rows.Count > 0 Then Return GetOptionInfo(dt.Rows(0))
            Return Nothing
        End Function

        ''' <summary>
        ''' Guarda la opción y devuelve su Id. Las fechas de alta y modificación son las de ahora.
        ''' </summary>
        Public Function Insert(OptionInfo As CLS_MenuOptionInfo) As Integer
            Const Sql As String = "INSERT INTO FILE01 (IdPadre01, Tipo01, DescCt01, DescLg01, Param01, UrlDocumentation, archivo01, ProgramCode, Clave01, " &
                "Icono01, FecCre01, FecMod01, UsrCre01, UsrMod01, FecArc01, TamArc01, DatArc01) VALUES (@IdPadre01, @Tipo01, @DescCt01, @DescLg01, @Param01, " &
                "@UrlDocumentation, @archivo01, @ProgramCode, @Clave01, @Icono01, @FecCre01, @FecMod01, @UsrCre01, @UsrMod01, @FecArc01, @TamArc01, @DatArc01); " &
                "SELECT CAST(SCOPE_IDENTITY() AS INT)"
            ' Stamps the caller's object: CreationDate and ModificationDate both receive the same
            ' Now value, replacing whatever they held. Id is set from SCOPE_IDENTITY below.
            OptionInfo.CreationDate = Now
            OptionInfo.ModificationDate = OptionInfo.CreationDate
            Dim Parameters As List(Of SqlParameter) = OptionParameters(OptionInfo)
            ' OptionParameters carries no creation fields, because Update must not change them, so
            ' Insert adds @FecCre01 and @UsrCre01 here. CreationUser is sent exactly as the caller
            ' left it.
            Parameters.Add(SqlParam("@FecCre01", OptionInfo.CreationDate))
            Parameters.Add(SqlParam("@UsrCre01", OptionInfo.CreationUser))
            OptionInfo.Id = CInt(SqlHelper.ExecuteScalar(Sql, ConnectionString, Parameters.ToArray()))
            Return OptionInfo.Id
        End Function

        Public Function CreateMenuOption(OptionInfo As CLS_MenuOptionInfo) As Integer
            ' Behaves exactly like Insert, including the date stamping and the Id assignment.
            Return Insert(OptionInfo)
        End Function

        ''' <summary>
        ''' Actualiza la opción (sin tocar su alta) y devuelve los renglones afectados.
        ''' </summary>
        Public Function Update(OptionInfo As CLS_MenuOptionInfo) As Integer
            Const Sql As String = "UPDATE FILE01 SET IdPadre01 = @IdPadre01, Tipo01 = @Tipo01, DescCt01 = @DescCt01, DescLg01 = @DescLg01, Param01 = @Param01, " &
                "UrlDocumentation = @UrlDocumentation, archivo01 = @archivo01, ProgramCode = @ProgramCode, Clave01 = @Clave01, Icono01 = @Icono01, " &
                "FecMod01 = @FecMod01, UsrMod01 = @UsrMod01, FecArc01 = @FecArc01, TamArc01 = @TamArc01, DatArc01 = @DatArc01 WHERE Id = @Id"
            ' Only the modification date is refreshed. FecCre01 and UsrCre01 are absent from the
            ' SQL, so the original creation stamp is kept.
            OptionInfo.ModificationDate = Now
            Dim Parameters As List(Of SqlParameter) = OptionParameters(OptionInfo)
            Parameters.Add(SqlParam("@Id", OptionInfo.Id))
            ' DatArc01 and Icono01 are overwritten with the object's values. GetEntityObject and
            ' FindBy fill FileData only when IncludeFile is True. Returns 0 when no row has that
            ' Id.
            Return SqlHelper.ExecuteNonQuery(Sql, ConnectionString, Parameters.ToArray())
        End Function

        Private Function OptionParameters(OptionInfo As CLS_MenuOptionInfo) As List(Of SqlParameter)
            With OptionInfo
                Return New List(Of SqlParameter) From {
                    SqlParam("@IdPadre01", .MenuId),
                    SqlParam("@Tipo01", .ItemType),
                    SqlParam("@DescCt01", .ShortDescription),
                    SqlParam("@DescLg01", .LongDescription),
                    SqlParam("@Param01", .Parameters),
                    SqlParam("@UrlDocumentation", .UrlDocumentation),
                    SqlParam("@archivo01", .FileFullPath),
                    SqlParam("@ProgramCode", .ProgramCode),
                    SqlParam("@Clave01", .Clave),
                    SqlBinaryParam("@Icono01", .Icon),
                    SqlParam("@FecMod01", .ModificationDate),
                    SqlParam("@UsrMod01", .ModificationUser),
                    SqlParam("@FecArc01", .FileDate),
                    SqlParam("@TamArc01", .FileSize),
                    SqlBinaryParam("@DatArc01", .FileData)}
            End With
        End Function

        ''' <summary>
        ''' Filtra por los datos capturados del ejemplo: los Id mayores que 0 y los textos de clave,
        ''' programa y descripción corta no vacíos.
        ''' </summary>
        Public Function FindBy(OptionInfo As CLS_MenuOptionInfo, IncludeFile As Boolean) As List(Of CLS_MenuOptionInfo)
            ' Example: MenuId 5 and Clave "A", with everything else zero or empty, give "WHERE
            ' IdPadre01 = @IdPadre01 AND Clave01 = @Clave01 ORDER BY Id". Nothing, or an example
            ' with only zeros and empty texts, returns every option. LongDescription, Parameters
            ' and the file fields are not used as filters.
            Dim Conditions As New List(Of String)
            Dim Parameters As New List(Of SqlParameter)
            If OptionInfo IsNot Nothing Then
                With OptionInfo
                    If .Id > 0 Then Conditions.Add("Id = @Id") : Parameters.Add(SqlParam("@Id", .Id))
                    If .MenuId > 0 Then Conditions.Add("IdPadre01 = @IdPadre01") : Parameters.Add(SqlParam("@IdPadre01", .MenuId))
                    If .ItemType > 0 Then Conditions.Add("Tipo01 = @Tipo01") : Parameters.Add(SqlParam("@Tipo01", .ItemType))
                    If Not String.IsNullOrEmpty(.ShortDescription) Then Conditions.Add("DescCt01 = @DescCt01") : Parameters.Add(SqlParam("@DescCt01", .ShortDescription))
                    If Not String.IsNullOrEmpty(.ProgramCode) Then Conditions.Add("ProgramCode = @ProgramCode") : Parameters.Add(SqlParam("@ProgramCode", .ProgramCode))
                    If Not String.IsNullOrEmpty(.Clave) Then Conditions.Add("Clave01 = @Clave01") : Parameters.Add(SqlParam("@Clave01", .Clave))
                End With
            End If
            ' IncludeFile only decides whether DatArc01 is selected; GetOptionInfo handles both
            ' shapes.
            Dim Sql As String = String.Format("SELECT {0} FROM FILE01", SelectColumns(IncludeFile))
            If Conditions.Count > 0 Then Sql &= " WHERE " & String.Join(" AND ", Conditions)
            Sql &= " ORDER BY Id"

            Dim Result As New List(Of CLS_MenuOptionInfo)
            ' The list comes back empty, not Nothing, when the helper returns no table.
            Dim dt As DataTable = SqlHelper.ExecuteDatatable(Sql, ConnectionString, Parameters.ToArray())
            If dt IsNot Nothing Then
                For Each row As DataRow In dt.Rows
                    Result.Add(GetOptionInfo(row))
                Next
            End If
            Return Result
        End Function

        Public Function GetOptionTable() As DataTable
            ' The default overload leaves out the file blob.
            Return GetOptionTable(False)
        End Function

        ''' <summary>
        ''' Todas las opciones. ID es el menú (NIVMEN00) al que pertenece cada una, OPTION_ID su propio
        ''' Id, OPTION_TYPE el nombre de su tipo e IMAGEN su icono.
        ''' </summary>
        Public Function GetOptionTable(IncludeFileData As Boolean) As DataTable
            ' The LEFT JOIN keeps options whose Tipo01 has no EXEC02 row, with OPTION_TYPE as
            ' DBNull. Rows are grouped by menu, then by option Id. The ID alias is what
            ' GetOptionTableForUSer matches against the permitted menu ids.
            Dim Sql As String = "SELECT f.IdPadre01 AS ID, f.Id AS OPTION_ID, f.Tipo01, e.tipo02 AS OPTION_TYPE, f.DescCt01, f.DescLg01, f.Param01, " &
                "f.UrlDocumentation, f.archivo01, f.ProgramCode, f.Clave01, f.Icono01 AS IMAGEN, f.FecCre01, f.FecMod01, f.UsrCre01, f.UsrMod01, f.FecArc01, f.TamArc01" &
                If(IncludeFileData, ", f.DatArc01", String.Empty) &
                " FROM FILE01 f LEFT JOIN EXEC02 e ON e.Id = f.Tipo01 ORDER BY f.IdPadre01, f.Id"
            Return SqlHelper.ExecuteDatatable(Sql, ConnectionString)
        End Function

        ''' <summary>
        ''' Las opciones de los menús que el usuario tiene permitidos por sus iniciales, por su puesto o
        ''' por su grupo (los permisos de menú de CLS_MenuPermitions).
        ''' </summary>
        Public Function GetOptionTableForUSer(Initials As String, PositionCode As String, GroupCode As String) As DataTable
            ' Starts from every option, without file data, and removes the ones outside the
            ' allowed set, so the result has the same columns as GetOptionTable(False).
            Dim Options As DataTable = GetOptionTable(False)
            Dim Permitions As New CLS_MenuPermitions(ConnectionString)
            Dim Allowed As New HashSet(Of Integer)
            ' Null arguments become empty strings before the permission lookups. Grants from the
            ' three sources are unioned: a menu allowed by any one of them is kept, and a zero
            ' TIENE_PERMISOS in one source does not cancel a grant from another.
            For Each Granted As DataTable In {Permitions.GetMenuPermitionsByUser(If(Initials, String.Empty)),
                                              Permitions.GetMenuPermitionByPositionCode(If(PositionCode, String.Empty)),
                                              Permitions.GetMenuPermitionByGroupCode(If(GroupCode, String.Empty))}
                For Each row As DataRow In Granted.Rows
                    ' Example: a user row (ITEM_ID 3, TIENE_PERMISOS 1) plus group rows (3, 0) and
                    ' (7, 1) give Allowed = {3, 7}. Rows with a NULL id or a NULL flag are
                    ' skipped.
                    If Not IsDBNull(row("ITEM_ID")) AndAlso Not IsDBNull(row("TIENE_PERMISOS")) AndAlso CInt(row("TIENE_PERMISOS")) <> 0 Then
                        Allowed.Add(CInt(row("ITEM_ID")))
                    End If
                Next
            Next
            ' Select() returns an array snapshot, so marking rows deleted inside the loop does not
            ' disturb the enumeration. Delete only marks a row; it does not remove it.
            For Each row As DataRow In Options.Select()
                If Not Allowed.Contains(CInt(row("ID"))) Then row.Delete()
            Next
            ' AcceptChanges removes the rows marked Deleted, so callers see only the allowed
            ' options and the table carries no pending changes.
            Options.AcceptChanges()
            Return Options
        End Function

        ''' <summary>
        ''' Maps one FILE01 row. Id is read unconditionally, and every other column only when it is
        ''' not DBNull. Each FieldName value and each column constant used here must be among the
        ''' selected columns, or the row lookup throws.
        ''' </summary>
        Private Function GetOptionInfo(row As DataRow) As CLS_MenuOptionInfo
            Dim Info As New CLS_MenuOptionInfo
            With Info
                .Id = row(CLS_MenuOptionInfo.FieldName.Id)
                If Not IsDBNull(row(CLS_MenuOptionInfo.FieldName.MenuId)) Then .MenuId = row(CLS_MenuOptionInfo.FieldName.MenuId)
                If Not IsDBNull(row(CLS_MenuOptionInfo.FieldName.TypeId)) Then .ItemType = row(CLS_MenuOptionInfo.FieldName.TypeId)
                If Not IsDBNull(row(CLS_MenuOptionInfo.FieldName.ShortDescription)) Then .ShortDescription = row(CLS_MenuOptionInfo.FieldName.ShortDescription)
                If Not IsDBNull(row(CLS_MenuOptionInfo.FieldName.LongDescription)) Then .LongDescription = row(CLS_MenuOptionInfo.FieldName.LongDescription)
                If Not IsDBNull(row(CLS_MenuOptionInfo.FieldName.Parameters)) Then .Parameters = row(CLS_MenuOptionInfo.FieldName.Parameters)
                If Not IsDBNull(row(CLS_MenuOptionInfo.FieldName.UrlDocumentation)) Then .UrlDocumentation = row(CLS_MenuOptionInfo.FieldName.UrlDocumentation)
                If Not IsDBNull(row(CLS_MenuOptionInfo.FieldName.FileFullPath)) Then .FileFullPath = row(CLS_MenuOptionInfo.FieldName.FileFullPath)
                If Not IsDBNull(row(CLS_MenuOptionInfo.FieldName.ProgramCode)) Then .ProgramCode = row(CLS_MenuOptionInfo.FieldName.ProgramCode)
                If Not IsDBNull(row(CLS_MenuOptionInfo.FieldName.Clave)) Then .Clave = row(CLS_MenuOptionInfo.FieldName.Clave)
                If Not IsDBNull(row(IconColumn)) Then .Icon = row(IconColumn)
                If Not IsDBNull(row(CreationDateColumn)) Then .CreationDate = row(CreationDateColumn)
                If Not IsDBNull(row(ModificationDateColumn)) Then .ModificationDate = row(ModificationDateColumn)
                If Not IsDBNull(row(CreationUserColumn)) Then .CreationUser = row(CreationUserColumn)
                If Not IsDBNull(row(ModificationUserColumn)) Then .ModificationUser = row(ModificationUserColumn)
                If Not IsDBNull(row(FileDateColumn)) Then .FileDate = row(FileDateColumn)
                If Not IsDBNull(row(FileSizeColumn)) Then .FileSize = row(FileSizeColumn)
                ' DatArc01 is the only column that may be missing, because it is absent when
                ' IncludeFile is False, so its presence is checked before it is read.
                If row.Table.Columns.Contains(FileDataColumn) AndAlso Not IsDBNull(row(FileDataColumn)) Then .FileData = row(FileDataColumn)
            End With
            Return Info
        End Function

    End Class
End Namespace
