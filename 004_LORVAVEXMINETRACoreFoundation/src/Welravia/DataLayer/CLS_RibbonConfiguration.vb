Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Welravia.EntityObjects

Namespace Welravia.DataLayer
    ''' <summary>
    ''' Configuración de la cinta (tabla RIBBON_CONFIGURATION): páginas (ItemType 0, ParentId 0),
    ''' grupos (ItemType 1, cuelgan de una página) y opciones (ItemType 2, cuelgan de un grupo y
    ''' apuntan con MenuOptionId a un renglón de NIVMEN00 que tiene opción).
    ''' </summary>
    Public Class CLS_RibbonConfiguration
        Public Const TableName As String = "RIBBON_CONFIGURATION"
        Public Const PageType As Integer = 0
        Public Const GroupType As Integer = 1
        Public Const OptionType As Integer = 2

        Private Const SelectColumns As String = "Id, ParentId, Description, MenuOptionId, [Order], ItemType, ProgramCode"

        Public Property ConnectionString As String

        Public Sub New()
            If Not [GLOBAL].CONFIG Is Nothing Then
                ConnectionString = [GLOBAL].CONFIG.WelraviaConnectionString
            End If
        End Sub

        ''' <summary>
        ''' La configuración completa con los nombres que lee la ventana principal: ORI_JUEG_COD (el
        ''' padre; NULL en las páginas), DEF_ORI_COD (el orden), LONG_DESC (el texto) y MODU_COD (el
        ''' menú de la opción).
        ''' </summary>
        Public Function GetSimpleTable() As DataTable
            Return SqlHelper.ExecuteDatatable(
                "SELECT Id AS ID, NULLIF(ParentId, 0) AS ORI_JUEG_COD, [Order] AS DEF_ORI_COD, Description AS LONG_DESC, MenuOptionId AS MODU_COD, ItemType, ProgramCode " &
                "FROM RIBBON_CONFIGURATION ORDER BY ParentId, [Order], Id", ConnectionString)
        End Function

        ''' <summary>
        ''' Menús con opción (Id y texto), en el orden del menú.
        ''' </summary>
        Public Function GetOptionMenu() As DataTable
            Return SqlHelper.ExecuteDatatable(
                "SELECT n.Id, n.Opcion00, n.ProgramCode00 FROM NIVMEN00 n WHERE EXISTS (SELECT 1 FROM FILE01 f WHERE f.IdPadre01 = n.Id) ORDER BY n.Claves00, n.Id", ConnectionString)
        End Function

        ''' <summary>
        ''' Id del menú con opción que tiene ese texto y esa clave de programa; 0 si no hay.
        ''' </summary>
        Public Function GetOptionMenu(Label As String, ProgramCode As String) As Integer
            Return ScalarInteger("SELECT MIN(n.Id) FROM NIVMEN00 n WHERE n.Opcion00 = @Label AND n.ProgramCode00 = @ProgramCode AND EXISTS (SELECT 1 FROM FILE01 f WHERE f.IdPadre01 = n.Id)",
                SqlParam("@Label", Label), SqlParam("@ProgramCode", ProgramCode))
        End Function

        ''' <summary>
        ''' Menús con opción que ninguna opción de la cinta usa todavía.
        ''' </summary>
        Public Function GetUnassignedOptionMenu() As DataTable
            Return SqlHelper.ExecuteDatatable(
                "SELECT n.Id, n.Opcion00, n.ProgramCode00 FROM NIVMEN00 n WHERE EXISTS (SELECT 1 FROM FILE01 f WHERE f.IdPadre01 = n.Id) " &
                "AND NOT EXISTS (SELECT 1 FROM RIBBON_CONFIGURATION r WHERE r.ItemType = 2 AND r.MenuOptionId = n.Id) ORDER BY n.Claves00, n.Id", ConnectionString)
        End Function

        Public Function PageAlreadyExists(PageName As String) As Boolean
            Return ScalarInteger("SELECT COUNT(*) FROM RIBBON_CONFIGURATION WHERE ItemType = 0 AND Description = @Description", SqlParam("@Description", PageName)) > 0
        End Function

        ''' <summary>
        ''' Inserta una página o un grupo (sin opción de menú) y devuelve su Id.
        ''' </summary>
        Public Function InsertParent(Info As CLS_RibbonConfigurationInfo) As Integer
            Info.MenuOptionId = 0
            Return Insert(Info)
        End Function

        ''' <summary>
        ''' Inserta una opción y devuelve su Id.
        ''' </summary>
        Public Function InsertChild(Info As CLS_RibbonConfigurationInfo) As Integer
            Return Insert(Info)
        End Function

        Private Function Insert(Info As CLS_RibbonConfigurationInfo) As Integer
            Info.Id = ScalarInteger("INSERT INTO RIBBON_CONFIGURATION (ParentId, Description, MenuOptionId, [Order], ItemType, ProgramCode) " &
                "VALUES (@ParentId, @Description, @MenuOptionId, @Order, @ItemType, @ProgramCode); SELECT CAST(SCOPE_IDENTITY() AS INT)", ElementParameters(Info).ToArray())
            Return Info.Id
        End Function

        Public Function UpdateParent(Info As CLS_RibbonConfigurationInfo) As Integer
            Info.MenuOptionId = 0
            Return Update(Info)
        End Function

        Public Function UpdateChild(Info As CLS_RibbonConfigurationInfo) As Integer
            Return Update(Info)
        End Function

        Private Function Update(Info As CLS_RibbonConfigurationInfo) As Integer
            Dim Parameters As List(Of SqlParameter) = ElementParameters(Info)
            Parameters.Add(SqlParam("@Id", Info.Id))
            Return SqlHelper.ExecuteNonQuery(
                "UPDATE RIBBON_CONFIGURATION SET ParentId = @ParentId, Description = @Description, MenuOptionId = @MenuOptionId, [Order] = @Order, " &
                "ItemType = @ItemType, ProgramCode = @ProgramCode WHERE Id = @Id", ConnectionString, Parameters.ToArray())
        End Function

        Private Function ElementParameters(Info As CLS_RibbonConfigurationInfo) As List(Of SqlParameter)
            Return New List(Of SqlParameter) From {
                SqlParam("@ParentId", Info.ParentId),
                SqlParam("@Description", Info.Descripcion),
                SqlParam("@MenuOptionId", Info.MenuOptionId),
                SqlParam("@Order", Info.Order),
                SqlParam("@ItemType", Info.ItemType),
                SqlParam("@ProgramCode", Info.ProgramCode)}
        End Function

        ''' <summary>
        ''' La página con ese nombre, sus grupos y sus opciones (con ProgramCode, sólo los de ese
        ''' programa), ordenados por nivel y orden.
        ''' </summary>
        Public Function GetPageConfiguration(PageName As String, ProgramCode As String) As DataTable
            Dim Sql As String = "SELECT r.Id, r.ParentId, r.Description, r.MenuOptionId, r.[Order], r.ItemType, r.ProgramCode FROM RIBBON_CONFIGURATION r " &
                "WHERE (r.ItemType = 0 AND r.Description = @PageName) " &
                "OR (r.ItemType = 1 AND r.ParentId IN (SELECT p.Id FROM RIBBON_CONFIGURATION p WHERE p.ItemType = 0 AND p.Description = @PageName)) " &
                "OR (r.ItemType = 2 AND r.ParentId IN (SELECT g.Id FROM RIBBON_CONFIGURATION g INNER JOIN RIBBON_CONFIGURATION p ON p.Id = g.ParentId " &
                "WHERE g.ItemType = 1 AND p.ItemType = 0 AND p.Description = @PageName))"
            Dim Parameters As New List(Of SqlParameter) From {SqlParam("@PageName", PageName)}
            If ProgramCode IsNot Nothing Then
                Sql = String.Format("SELECT * FROM ({0}) c WHERE c.ProgramCode = @ProgramCode", Sql)
                Parameters.Add(SqlParam("@ProgramCode", ProgramCode))
            End If
            Return SqlHelper.ExecuteDatatable(Sql & " ORDER BY ItemType, [Order], Id", ConnectionString, Parameters.ToArray())
        End Function

        ''' <summary>
        ''' Id del elemento con ese programa, tipo, texto y padre; 0 si no existe.
        ''' </summary>
        Public Function RibbonGetElementId(ProgramCode As String, ItemType As Integer, Description As String, ParentId As Integer) As Integer
            Return ScalarInteger("SELECT MIN(Id) FROM RIBBON_CONFIGURATION WHERE ProgramCode = @ProgramCode AND ItemType = @ItemType AND Description = @Description AND ParentId = @ParentId",
                SqlParam("@ProgramCode", ProgramCode), SqlParam("@ItemType", ItemType), SqlParam("@Description", Description), SqlParam("@ParentId", ParentId))
        End Function

        Public Function RibbonGetElementById(Id As Integer) As CLS_RibbonConfigurationInfo
            Dim dt As DataTable = SqlHelper.ExecuteDatatable(
                String.Format("SELECT {0} FROM RIBBON_CONFIGURATION WHERE Id = @Id", SelectColumns), ConnectionString, SqlParam("@Id", Id))
            If dt.Rows.Count = 0 Then Return Nothing
            Dim row As DataRow = dt.Rows(0)
            Dim Info As New CLS_RibbonConfigurationInfo
            With Info
                .Id = row(CLS_RibbonConfigurationInfo.FieldName.Id)
                If Not IsDBNull(row(CLS_RibbonConfigurationInfo.FieldName.ParentId)) Then .ParentId = row(CLS_RibbonConfigurationInfo.FieldName.ParentId)
                If Not IsDBNull(row(CLS_RibbonConfigurationInfo.FieldName.Description)) Then .Descripcion = row(CLS_RibbonConfigurationInfo.FieldName.Description)
                If Not IsDBNull(row(CLS_RibbonConfigurationInfo.FieldName.MenuOptionId)) Then .MenuOptionId = row(CLS_RibbonConfigurationInfo.FieldName.MenuOptionId)
                If Not IsDBNull(row(CLS_RibbonConfigurationInfo.FieldName.Order)) Then .Order = row(CLS_RibbonConfigurationInfo.FieldName.Order)
                If Not IsDBNull(row(CLS_RibbonConfigurationInfo.FieldName.ItemType)) Then .ItemType = row(CLS_RibbonConfigurationInfo.FieldName.ItemType)
                If Not IsDBNull(row(CLS_RibbonConfigurationInfo.FieldName.ProgramCode)) Then .ProgramCode = row(CLS_RibbonConfigurationInfo.FieldName.ProgramCode)
            End With
            Return Info
        End Function

        ''' <summary>
        ''' Valor de una columna del elemento. Sólo se aceptan las columnas de
        ''' CLS_RibbonConfigurationInfo.FieldName.
        ''' </summary>
        Public Function RibbonGetFieldValue(Id As Integer, FieldName As String) As Object
            Dim Column As String = RibbonColumn(FieldName)
            Dim Value As Object = SqlHelper.ExecuteScalar(
                String.Format("SELECT [{0}] FROM RIBBON_CONFIGURATION WHERE Id = @Id", Column), ConnectionString, SqlParam("@Id", Id))
            If IsDBNull(Value) Then Return Nothing
            Return Value
        End Function

        ''' <summary>
        ''' El nombre de columna tal como está en FieldName (sin importar mayúsculas); cualquier otro
        ''' nombre es un error.
        ''' </summary>
        Public Shared Function RibbonColumn(FieldName As String) As String
            For Each Column As String In {CLS_RibbonConfigurationInfo.FieldName.Id, CLS_RibbonConfigurationInfo.FieldName.ParentId,
                                          CLS_RibbonConfigurationInfo.FieldName.Description, CLS_RibbonConfigurationInfo.FieldName.MenuOptionId,
                                          CLS_RibbonConfigurationInfo.FieldName.Order, CLS_RibbonConfigurationInfo.FieldName.ItemType,
                                          CLS_RibbonConfigurationInfo.FieldName.ProgramCode}
                If String.Equals(Column, FieldName, StringComparison.OrdinalIgnoreCase) Then Return Column
            Next
            Throw New ArgumentException(String.Format("La configuración de la cinta no tiene la columna '{0}'.", FieldName), NameOf(FieldName))
        End Function

        Public Sub RibbonUpdateOrder(Id As Integer, Order As Integer)
            SqlHelper.ExecuteNonQuery(
                "UPDATE RIBBON_CONFIGURATION SET [Order] = @Order WHERE Id = @Id", ConnectionString, SqlParam("@Order", Order), SqlParam("@Id", Id))
        End Sub

        ''' <summary>
        ''' Quita los grupos de la página que ya no tienen opciones.
        ''' </summary>
        Public Sub RibbonRemoveEmptyGroups(PageId As Integer)
            SqlHelper.ExecuteNonQuery(
                "DELETE FROM RIBBON_CONFIGURATION WHERE ItemType = 1 AND ParentId = @PageId AND NOT EXISTS (SELECT 1 FROM RIBBON_CONFIGURATION c WHERE c.ParentId = RIBBON_CONFIGURATION.Id)", ConnectionString,
                SqlParam("@PageId", PageId))
        End Sub

        ''' <summary>
        ''' Quita las opciones del grupo cuyo texto no está en la lista; sin lista, todas.
        ''' </summary>
        Public Sub RibbonRemoveMissingItems(GroupId As Integer, CurrentOptionsList As List(Of String))
            Dim Parameters As New List(Of SqlParameter) From {SqlParam("@GroupId", GroupId)}
            Dim Sql As String = "DELETE FROM RIBBON_CONFIGURATION WHERE ItemType = 2 AND ParentId = @GroupId"
            If CurrentOptionsList IsNot Nothing AndAlso CurrentOptionsList.Count > 0 Then
                Dim Names As New List(Of String)
                For Each Label As String In CurrentOptionsList
                    Dim Name As String = "@Keep" & Names.Count
                    Names.Add(Name)
                    Parameters.Add(SqlParam(Name, Label))
                Next
                Sql &= " AND Description NOT IN (" & String.Join(", ", Names) & ")"
            End If
            SqlHelper.ExecuteNonQuery(Sql, ConnectionString, Parameters.ToArray())
        End Sub

        ''' <summary>
        ''' Pone a los grupos de la página la clave de programa dada.
        ''' </summary>
        Public Sub RibbonFixGroupProgramCode(PageId As Integer, ProgramCode As String)
            SqlHelper.ExecuteNonQuery(
                "UPDATE RIBBON_CONFIGURATION SET ProgramCode = @ProgramCode WHERE ItemType = 1 AND ParentId = @PageId", ConnectionString,
                SqlParam("@ProgramCode", ProgramCode), SqlParam("@PageId", PageId))
        End Sub

        Public Function FindProgramCodeItem(ItemId As Integer) As String
            Dim Value As Object = SqlHelper.ExecuteScalar(
                "SELECT ProgramCode FROM RIBBON_CONFIGURATION WHERE Id = @Id", ConnectionString, SqlParam("@Id", ItemId))
            If Value Is Nothing OrElse IsDBNull(Value) Then Return String.Empty
            Return CStr(Value)
        End Function

        ''' <summary>
        ''' Quita los elementos de la lista.
        ''' </summary>
        Public Sub RibbonRemoveItems(ListItems As List(Of Integer))
            Dim Parameters As New List(Of SqlParameter)
            SqlHelper.ExecuteNonQuery(
                "DELETE FROM RIBBON_CONFIGURATION WHERE Id IN (" & SqlInList("Item", ListItems, Parameters) & ")", ConnectionString, Parameters.ToArray())
        End Sub

        ''' <summary>
        ''' Quita los elementos de la lista que son del programa.
        ''' </summary>
        Public Sub RibbonRemoveItems(ProgramCode As String, ListItems As List(Of Integer))
            Dim Parameters As New List(Of SqlParameter)
            Dim Sql As String = "DELETE FROM RIBBON_CONFIGURATION WHERE ProgramCode = @ProgramCode AND Id IN (" & SqlInList("Item", ListItems, Parameters) & ")"
            Parameters.Add(SqlParam("@ProgramCode", ProgramCode))
            SqlHelper.ExecuteNonQuery(Sql, ConnectionString, Parameters.ToArray())
        End Sub

        ''' <summary>
        ''' Quita los grupos sin opciones y después las páginas sin grupos.
        ''' </summary>
        Public Sub RibbonRemoveEmtyPagesAndGroups()
            SqlHelper.ExecuteNonQuery(
                "DELETE FROM RIBBON_CONFIGURATION WHERE ItemType = 1 AND NOT EXISTS (SELECT 1 FROM RIBBON_CONFIGURATION c WHERE c.ParentId = RIBBON_CONFIGURATION.Id); " &
                "DELETE FROM RIBBON_CONFIGURATION WHERE ItemType = 0 AND NOT EXISTS (SELECT 1 FROM RIBBON_CONFIGURATION c WHERE c.ParentId = RIBBON_CONFIGURATION.Id)", ConnectionString)
        End Sub

        Private Function ScalarInteger(Sql As String, ParamArray Parameters As SqlParameter()) As Integer
            Dim Value As Object = SqlHelper.ExecuteScalar(Sql, ConnectionString, Parameters)
            If Value Is Nothing OrElse IsDBNull(Value) Then Return 0
            Return CInt(Value)
        End Function

    End Class
End Namespace
