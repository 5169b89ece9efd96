Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Welravia.EntityObjects

Namespace Welravia.DataLayer
    ''' <summary>
    ''' Menús del sistema (tabla NIVMEN00). Cada renglón cuelga de su padre (IdPadre00, 0 en la raíz)
    ''' y lleva una clave jerárquica (Claves00) de dos dígitos por nivel: "01", "0102"...
    ''' </summary>
    Public Class CLS_NIVMEN00
        ''' <summary>
        ''' The SQL below writes NIVMEN00 out in full and does not use this constant.
        ''' </summary>
        Public Const TableName As String = "NIVMEN00"

        Public Property ConnectionString As String

        ''' <summary>
        ''' ConnectionString stays Nothing when [GLOBAL].CONFIG is not set. Use the other
        ''' constructor, or assign the property, before calling any method.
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
        ''' GetEntityObject(Integer) and FindBy share this column list, so GetMenuInfo sees the same
        ''' columns from both. The two table methods repeat the list by hand.
        ''' </summary>
        Private Const SelectColumns As String = "Id, IdPadre00, Claves00, Opcion00, Descri00, Activa00, ProgramCode00, UniqueName00"

        Public Function GetEntityObject(Id As Integer) As CLS_MenuInfo
            Dim dt As DataTable = SqlHelper.ExecuteDatatable(
                String.Format("SELECT {0} FROM NIVMEN00 WHERE Id = @Id", SelectColumns), ConnectionString, SqlParam("@Id", Id))
            ' Returns Nothing when the Id does not exist.
            If dt IsNot Nothing AndAlso dt.Rows.Count > 0 Then
                Return GetMenuInfo(dt.Rows(0))
            End If
            Return Nothing
        End Function

        ''' <summary>
        ''' Id del primer menú que cumple el filtro (ver FindBy); 0 si no hay ninguno.
        ''' </summary>
        Public Function GetEntityObject(MenuInfo As CLS_MenuInfo) As Integer
            ' FindBy sorts by Claves00 and then Id, so the "first" match is the one with the
            ' lowest key.
            Dim Found As List(Of CLS_MenuInfo) = FindBy(MenuInfo)
            If Found.Count > 0 Then Return Found(0).Id
            Return 0
        End Function

        ''' <summary>
        ''' Menú completo en orden de clave. Además de las columnas de la tabla lleva los nombres que
        ''' leen las pantallas: ITEM_ID, HEAD_ID (padre), MENU_ID (clave), TEXTO, LONG_DESC y
        ''' OPTION_ID (0 cuando el renglón es un submenú sin opción).
        ''' </summary>
        Public Function GetSimpleMenuTable() As DataTable
            ' OPTION_ID is the lowest FILE01 Id whose IdPadre01 points at this row. COALESCE turns
            ' a row with no option into 0. The alias columns repeat the raw columns under the
            ' names the screens read.
            Const Sql As String = "SELECT n.Id, n.IdPadre00, n.Claves00, n.Opcion00, n.Descri00, n.Activa00, n.ProgramCode00, n.UniqueName00, " &
                "n.Id AS ITEM_ID, n.IdPadre00 AS HEAD_ID, n.Claves00 AS MENU_ID, n.Opcion00 AS TEXTO, n.Descri00 AS LONG_DESC, " &
                "COALESCE((SELECT MIN(f.Id) FROM FILE01 f WHERE f.IdPadre01 = n.Id), 0) AS OPTION_ID " &
                "FROM NIVMEN00 n ORDER BY n.Claves00, n.Id"
            Return SqlHelper.ExecuteDatatable(Sql, ConnectionString)
        End Function

        ''' <summary>
        ''' Árbol del menú con el tipo de la opción de cada renglón (vacío en los submenús).
        ''' </summary>
        Public Function GetTreeMenuTable() As DataTable
            ' OptionId and OptionType are separate minimums. With several options, OptionType is
            ' the lowest tipo02 among their EXEC02 types and may belong to a different option than
            ' OptionId. With no option, OptionType is NULL.
            Const Sql As String = "SELECT n.Id, n.IdPadre00, n.Claves00, n.Opcion00, n.Descri00, n.Activa00, n.ProgramCode00, n.UniqueName00, " &
                "COALESCE((SELECT MIN(f.Id) FROM FILE01 f WHERE f.IdPadre01 = n.Id), 0) AS OptionId, " &
                "(SELECT MIN(e.tipo02) FROM FILE01 f INNER JOIN EXEC02 e ON e.Id = f.Tipo01 WHERE f.IdPadre01 = n.Id) AS OptionType " &
                "FROM NIVMEN00 n ORDER BY n.Claves00, n.Id"
            Return SqlHelper.ExecuteDatatable(Sql, ConnectionString)
        End Function

        ''' <summary>
        ''' Claves de programa que tienen menús; con ProgramCode, sólo esa si existe.
        ''' </summary>
        Public Function GetProgramCodes(ProgramCode As String) As DataTable
            ' A Nothing or empty code lists every distinct non-NULL ProgramCode00. Any other value
            ' returns at most one row, and none when no menu uses it.
            If String.IsNullOrEmpty(ProgramCode) Then
                Return SqlHelper.ExecuteDatatable(
                    "SELECT DISTINCT ProgramCode00 AS ProgramCode FROM NIVMEN00 WHERE ProgramCode00 IS NOT NULL ORDER BY ProgramCode00", ConnectionString)
            End If
            Return SqlHelper.ExecuteDatatable(
                "SELECT DISTINCT ProgramCode00 AS ProgramCode FROM NIVMEN00 WHERE ProgramCode00 = @ProgramCode", ConnectionString, SqlParam("@ProgramCode", ProgramCode))
        End Function

        ''' <summary>
        ''' Crea el renglón del menú bajo ParentId con la siguiente clave libre de ese nivel y, si se da,
        ''' su opción (FILE01) apuntando a él. Devuelve el Id del menú.
        ''' </summary>
        Public Function CreateMenuItem(MenuInfo As CLS_MenuInfo, OptionInfo As CLS_MenuOptionInfo) As Integer
            ' The key, Id and option wiring all depend on MenuInfo, so a missing one is rejected
            ' before anything is read or written.
            If MenuInfo Is Nothing Then Throw New ArgumentNullException(NameOf(MenuInfo))

            Dim ParentCode As String = String.Empty
            ' A ParentId of 0 or below keeps an empty prefix, which makes top-level keys two
            ' digits long.
            If MenuInfo.ParentId > 0 Then
                Dim Value As Object = SqlHelper.ExecuteScalar(
                    "SELECT Claves00 FROM NIVMEN00 WHERE Id = @Id", ConnectionString, SqlParam("@Id", MenuInfo.ParentId))
                ' A missing parent, or a parent with a NULL key, throws before any row is
                ' inserted.
                If Value Is Nothing OrElse IsDBNull(Value) Then Throw New Exception(String.Format("No existe el menú padre {0}.", MenuInfo.ParentId))
                ParentCode = CStr(Value).Trim()
            End If
            ' Siblings are chosen by IdPadre00. NextChildCode then ignores any sibling whose key
            ' does not match the parent prefix plus two digits.
            Dim Siblings As DataTable = SqlHelper.ExecuteDatatable(
                "SELECT Claves00 FROM NIVMEN00 WHERE IdPadre00 = @ParentId", ConnectionString, SqlParam("@ParentId", MenuInfo.ParentId))
            Dim SiblingCodes As New List(Of String)
            For Each row As DataRow In Siblings.Rows
                If Not IsDBNull(row(0)) Then SiblingCodes.Add(CStr(row(0)))
            Next
            ' Any Code the caller set is overwritten with the computed key, and the new key stays
            ' on MenuInfo.
            MenuInfo.Code = NextChildCode(ParentCode, SiblingCodes)

            ' The batch inserts the row and then selects SCOPE_IDENTITY, so one ExecuteScalar call
            ' returns the new Id.
            Const Sql As String = "INSERT INTO NIVMEN00 (IdPadre00, Claves00, Opcion00, Descri00, Activa00, ProgramCode00, UniqueName00) " &
                "VALUES (@IdPadre00, @Claves00, @Opcion00, @Descri00, @Activa00, @ProgramCode00, @UniqueName00); SELECT CAST(SCOPE_IDENTITY() AS INT)"
            MenuInfo.Id = CInt(SqlHelper.ExecuteScalar(Sql, ConnectionString, MenuParameters(MenuInfo).ToArray()))

            ' The option is tied to the new menu through MenuId. It inherits the menu's
            ' ProgramCode only when its own is Nothing, so an empty string is kept as given.
            If OptionInfo IsNot Nothing Then
                OptionInfo.MenuId = MenuInfo.Id
                If OptionInfo.ProgramCode Is Nothing Then OptionInfo.ProgramCode = MenuInfo.ProgramCode
                Dim Options As New CLS_FILE01(ConnectionString)
                Options.CreateMenuOption(OptionInfo)
            End If

            Return MenuInfo.Id
        End Function

        ''' <summary>
        ''' Siguiente clave de un hijo: la del padre más dos dígitos, uno más que el mayor de los
        ''' hermanos que tienen ese prefijo ("01" + {"0101", "0103"} da "0104"; sin hermanos, "0101").
        ''' </summary>
        Public Shared Function NextChildCode(ParentCode As String, SiblingCodes As IEnumerable(Of String)) As String
            ' A Nothing parent code is treated like the root, giving an empty prefix.
            Dim Prefix As String = If(ParentCode, String.Empty).Trim()
            Dim Last As Integer = 0
            If SiblingCodes IsNot Nothing Then
                For Each Code As String In SiblingCodes
                    Dim c As String = If(Code, String.Empty).Trim()
                    Dim n As Integer
                    ' A sibling counts only if its trimmed key is exactly two characters longer
                    ' than the prefix, starts with the prefix (ordinal comparison) and ends in an
                    ' integer. With prefix "01", the keys "0101", "0103", "02" and "010201" give
                    ' Last = 3, because only the first two qualify.
                    If c.Length = Prefix.Length + 2 AndAlso c.StartsWith(Prefix, StringComparison.Ordinal) AndAlso Integer.TryParse(c.Substring(Prefix.Length), n) Then
                        If n > Last Then Last = n
                    End If
                Next
            End If
            ' The level is limited to two digits, so a sibling ending in 99 stops creation instead
            ' of producing a three-digit suffix.
            If Last >= 99 Then Throw New InvalidOperationException(String.Format("El nivel '{0}' del menú ya tiene 99 elementos.", Prefix))
            ' The "00" format pads single digits: Last 0 gives "01", and Last 3 under "01" gives
            ' "0104".
            Return Prefix & (Last + 1).ToString("00")
        End Function

        Public Function Update(MenuInfo As CLS_MenuInfo) As Integer
            ' COALESCE keeps the stored key when MenuParameters sends Nothing for an empty Code. A
            ' change of IdPadre00 therefore does not change Claves00 unless a Code is supplied,
            ' and descendants' keys are never touched.
            Const Sql As String = "UPDATE NIVMEN00 SET IdPadre00 = @IdPadre00, Claves00 = COALESCE(@Claves00, Claves00), Opcion00 = @Opcion00, " &
                "Descri00 = @Descri00, Activa00 = @Activa00, ProgramCode00 = @ProgramCode00, UniqueName00 = @UniqueName00 WHERE Id = @Id"
            Dim Parameters As List(Of SqlParameter) = MenuParameters(MenuInfo)
            ' @Id is added after the shared parameters because only Update filters by it.
            Parameters.Add(SqlParam("@Id", MenuInfo.Id))
            Return SqlHelper.ExecuteNonQuery(Sql, ConnectionString, Parameters.ToArray())
        End Function

        ''' <summary>
        ''' Insert and Update share this list. An empty Code is passed as Nothing so that Update's
        ''' COALESCE can keep the existing key.
        ''' </summary>
        Private Function MenuParameters(MenuInfo As CLS_MenuInfo) As List(Of SqlParameter)
            Return New List(Of SqlParameter) From {
                SqlParam("@IdPadre00", MenuInfo.ParentId),
                SqlParam("@Claves00", If(String.IsNullOrEmpty(MenuInfo.Code), Nothing, MenuInfo.Code)),
                SqlParam("@Opcion00", MenuInfo.OptionName),
                SqlParam("@Descri00", MenuInfo.Description),
                SqlParam("@Activa00", MenuInfo.IsActive),
                SqlParam("@ProgramCode00", MenuInfo.ProgramCode),
                SqlParam("@UniqueName00", MenuInfo.UniqueName)}
        End Function

        ''' <summary>
        ''' Borra el menú, sus descendientes (las claves que empiezan con la suya) y sus opciones.
        ''' </summary>
        Public Function Delete(Id As Integer) As Boolean
            ' The self-join pairs the target row m with every row d that is either m itself or has
            ' a key beginning with m's key. For key "01", that covers "01", "0102" and "010203"
            ' but not "02". The m.Claves00 <> '' guard stops an empty key from matching every row
            ' through LIKE '%'. Options are deleted first, while the menu rows their subquery
            ' reads still exist.
            Const Sql As String = "DELETE FROM FILE01 WHERE IdPadre01 IN (SELECT d.Id FROM NIVMEN00 d, NIVMEN00 m " &
                "WHERE m.Id = @Id AND (d.Id = m.Id OR (m.Claves00 <> '' AND d.Claves00 LIKE m.Claves00 + '%'))); " &
                "DELETE FROM NIVMEN00 WHERE Id IN (SELECT d.Id FROM NIVMEN00 d, NIVMEN00 m " &
                "WHERE m.Id = @Id AND (d.Id = m.Id OR (m.Claves00 <> '' AND d.Claves00 LIKE m.Claves00 + '%')))"
            SqlHelper.ExecuteNonQuery(Sql, ConnectionString, SqlParam("@Id", Id))
            ' The return value is True whatever was deleted, including nothing, so the result
            ' carries no information about what happened.
            Return True
        End Function

        ''' <summary>
        ''' Quita los menús y las opciones de un programa satélite.
        ''' </summary>
        Public Function DeleteSatelliteMenu(ProgramCode As String) As Boolean
            ' Options are removed when either their own ProgramCode or their parent menu's
            ' ProgramCode00 matches. The menus go after them, because the first subquery needs
            ' those menu rows.
            Const Sql As String = "DELETE FROM FILE01 WHERE ProgramCode = @ProgramCode OR IdPadre01 IN (SELECT Id FROM NIVMEN00 WHERE ProgramCode00 = @ProgramCode); " &
                "DELETE FROM NIVMEN00 WHERE ProgramCode00 = @ProgramCode"
            SqlHelper.ExecuteNonQuery(Sql, ConnectionString, SqlParam("@ProgramCode", ProgramCode))
            Return True
        End Function

        ''' <summary>
        ''' Filtra por los datos capturados del ejemplo: Id y ParentId mayores que 0 y los textos no
        ''' vacíos. Un ejemplo vacío devuelve todo el menú.
        ''' </summary>
        Public Function FindBy(Menu As CLS_MenuInfo) As List(Of CLS_MenuInfo)
            Dim Conditions As New List(Of String)
            Dim Parameters As New List(Of SqlParameter)
            If Menu IsNot Nothing Then
                ' Id and ParentId filter only when above 0, so this method cannot select root
                ' items (ParentId 0) by parent. IsActive is never used as a filter.
                If Menu.Id > 0 Then Conditions.Add("Id = @Id") : Parameters.Add(SqlParam("@Id", Menu.Id))
                If Menu.ParentId > 0 Then Conditions.Add("IdPadre00 = @IdPadre00") : Parameters.Add(SqlParam("@IdPadre00", Menu.ParentId))
                If Not String.IsNullOrEmpty(Menu.Code) Then Conditions.Add("Claves00 = @Claves00") : Parameters.Add(SqlParam("@Claves00", Menu.Code))
                If Not String.IsNullOrEmpty(Menu.OptionName) Then Conditions.Add("Opcion00 = @Opcion00") : Parameters.Add(SqlParam("@Opcion00", Menu.OptionName))
                If Not String.IsNullOrEmpty(Menu.Description) Then Conditions.Add("Descri00 = @Descri00") : Parameters.Add(SqlParam("@Descri00", Menu.Description))
                If Not String.IsNullOrEmpty(Menu.ProgramCode) Then Conditions.Add("ProgramCode00 = @ProgramCode00") : Parameters.Add(SqlParam("@ProgramCode00", Menu.ProgramCode))
                If Not String.IsNullOrEmpty(Menu.UniqueName) Then Conditions.Add("UniqueName00 = @UniqueName00") : Parameters.Add(SqlParam("@UniqueName00", Menu.UniqueName))
            End If
            Dim Sql As String = String.Format("SELECT {0} FROM NIVMEN00", SelectColumns)
            If Conditions.Count > 0 Then Sql &= " WHERE " & String.Join(" AND ", Conditions)
            Sql &= " ORDER BY Claves00, Id"

            Dim Result As New List(Of CLS_MenuInfo)
            Dim dt As DataTable = SqlHelper.ExecuteDatatable(Sql, ConnectionString, Parameters.ToArray())
            ' A Nothing table produces an empty list, not Nothing.
            If dt IsNot Nothing Then
                For Each row As DataRow In dt.Rows
                    Result.Add(GetMenuInfo(row))
                Next
            End If
            Return Result
        End Function

        ''' <summary>
        ''' El Id del menú si existe; 0 si no.
        ''' </summary>
        Public Function GetIdNIVMEN00(OptionTypeId As Integer) As Integer
            ' The argument is matched against NIVMEN00.Id, so the result is either that same
            ' number or 0 when no such row exists.
            Dim Value As Object = SqlHelper.ExecuteScalar(
                "SELECT Id FROM NIVMEN00 WHERE Id = @Id", ConnectionString, SqlParam("@Id", OptionTypeId))
            If Value Is Nothing OrElse IsDBNull(Value) Then Return 0
            Return CInt(Value)
        End Function

        Public Function FindProgramCodeItem(ItemId As Integer) As String
            Dim Value As Object = SqlHelper.ExecuteScalar(
                "SELECT ProgramCode00 FROM NIVMEN00 WHERE Id = @Id", ConnectionString, SqlParam("@Id", ItemId))
            ' A missing row and a NULL ProgramCode00 both give an empty string.
            If Value Is Nothing OrElse IsDBNull(Value) Then Return String.Empty
            Return CStr(Value)
        End Function

        ''' <summary>
        ''' Número de menús del programa.
        ''' </summary>
        Public Function ExistProgramCode(ProgramCode As String) As Integer
            ' COUNT(*) yields 0 rather than NULL when nothing matches, so CInt always receives a
            ' number.
            Return CInt(SqlHelper.ExecuteScalar(
                "SELECT COUNT(*) FROM NIVMEN00 WHERE ProgramCode00 = @ProgramCode", ConnectionString, SqlParam("@ProgramCode", ProgramCode)))
        End Function

        ''' <summary>
        ''' Borra los menús (y sus opciones) cuyo Id no está en la lista. Sin lista no borra nada.
        ''' </summary>
        Public Sub RemoveMissingItem(ListMenu As List(Of Integer))
            ' A Nothing program code means the deletion is not limited to any program.
            RemoveMissing(Nothing, ListMenu)
        End Sub

        ''' <summary>
        ''' Como la anterior, sólo entre los menús del programa.
        ''' </summary>
        Public Sub RemoveMissingItem(ProgramCode As String, ListMenu As List(Of Integer))
            RemoveMissing(ProgramCode, ListMenu)
        End Sub

        Private Sub RemoveMissing(ProgramCode As String, ListMenu As List(Of Integer))
            ' An empty or missing list deletes nothing.
            If ListMenu Is Nothing OrElse ListMenu.Count = 0 Then Return
            Dim Parameters As New List(Of SqlParameter)
            ' SqlInList receives the shared Parameters list and the "Keep" prefix, and returns the
            ' text placed inside NOT IN.
            Dim Scope As String = "Id NOT IN (" & SqlInList("Keep", ListMenu, Parameters) & ")"
            ' The check is for Nothing only, so an empty ProgramCode still adds the filter and
            ' matches rows whose ProgramCode00 is ''.
            If ProgramCode IsNot Nothing Then
                Scope &= " AND ProgramCode00 = @ProgramCode"
                Parameters.Add(SqlParam("@ProgramCode", ProgramCode))
            End If
            ' The same Scope text goes into both statements, and they share one parameter set.
            ' Options are deleted before menus because their subquery reads the menu rows.
            Dim Sql As String = String.Format("DELETE FROM FILE01 WHERE IdPadre01 IN (SELECT Id FROM NIVMEN00 WHERE {0}); DELETE FROM NIVMEN00 WHERE {0}", Scope)
            SqlHelper.ExecuteNonQuery(Sql, ConnectionString, Parameters.ToArray())
        End Sub

        ''' <summary>
        ''' Arma la entidad con las columnas de NIVMEN00 que traiga el renglón; las que falten quedan
        ''' con su valor inicial.
        ''' </summary>
        Public Function GetMenuInfo(row As DataRow) As CLS_MenuInfo
            Dim Info As New CLS_MenuInfo
            ' Checking each column first lets this method read FindBy results and the wider
            ' GetSimpleMenuTable or GetTreeMenuTable rows alike. Extra columns are ignored.
            Dim Columns As DataColumnCollection = row.Table.Columns
            With Info
                If Columns.Contains(CLS_MenuInfo.FieldName.Id) AndAlso Not IsDBNull(row(CLS_MenuInfo.FieldName.Id)) Then .Id = row(CLS_MenuInfo.FieldName.Id)
                If Columns.Contains(CLS_MenuInfo.FieldName.ParentId) AndAlso Not IsDBNull(row(CLS_MenuInfo.FieldName.ParentId)) Then .ParentId = row(CLS_MenuInfo.FieldName.ParentId)
                ' The key is trimmed, as CreateMenuItem trims the parent key, so later prefix
                ' checks compare unpadded text.
                If Columns.Contains(CLS_MenuInfo.FieldName.Code) AndAlso Not IsDBNull(row(CLS_MenuInfo.FieldName.Code)) Then .Code = CStr(row(CLS_MenuInfo.FieldName.Code)).Trim()
                If Columns.Contains(CLS_MenuInfo.FieldName.OptionName) AndAlso Not IsDBNull(row(CLS_MenuInfo.FieldName.OptionName)) Then .OptionName = row(CLS_MenuInfo.FieldName.OptionName)
                ' Description is read from the column named by FieldName.OptionDescription.
                If Columns.Contains(CLS_MenuInfo.FieldName.OptionDescription) AndAlso Not IsDBNull(row(CLS_MenuInfo.FieldName.OptionDescription)) Then .Description = row(CLS_MenuInfo.FieldName.OptionDescription)
                If Columns.Contains(CLS_MenuInfo.FieldName.IsActive) AndAlso Not IsDBNull(row(CLS_MenuInfo.FieldName.IsActive)) Then .IsActive = CBool(row(CLS_MenuInfo.FieldName.IsActive))
                If Columns.Contains(CLS_MenuInfo.FieldName.ProgramCode) AndAlso Not IsDBNull(row(CLS_MenuInfo.FieldName.ProgramCode)) Then .ProgramCode = row(CLS_MenuInfo.FieldName.ProgramCode)
                If Columns.Contains(CLS_MenuInfo.FieldName.UniqueName) AndAlso Not IsDBNull(row(CLS_MenuInfo.FieldName.UniqueName)) Then .UniqueName = row(CLS_MenuInfo.FieldName.UniqueName)
            End With
            Return Info
        End Function

    End Class
End Namespace
