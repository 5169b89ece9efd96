Imports System.Text
Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.Classes
Imports LORVAVEX.EVRERA.DataAccess

Namespace Welravia.DataLayer
''' <summary>
''' Reads and writes menu permission flags in EST_MENUS, where each menu item is a row and each
''' user, position or group owns a column named by a prefix (USR_, POS_, GRP_) plus its key. The
''' save and activate methods build PL/SQL text, passing the column name through QuoteColumnName,
''' and run it with SqlHelper.ExecuteNonQuery. The read methods build SELECT text with single quotes
''' doubled and return SqlHelper.ExecuteDatatable results. ConnectionString is the only instance
''' state, and most methods need it set before they are called. GetGroupUser and GetMenuAll use
''' CONFIG connection strings instead.
''' </summary>
Public Class CLS_MenuPermitions

    Public Property ConnectionString As String


    ''' <summary>
    ''' Constructor
    ''' </summary>
    Public Sub New()
        ' When CONFIG is Nothing, ConnectionString stays Nothing and must be assigned before any
        ' method that uses it is called.
        If Not (CONFIG Is Nothing) Then
            ConnectionString = CONFIG.WelraviaConnectionString
        End If
    End Sub

    ''' <summary>
    ''' Constructor con cadena de conexión.
    ''' </summary>
    Public Sub New(ConnectionString As String)
        Me.ConnectionString = ConnectionString
    End Sub

    ''' <summary>
    ''' Guarda un permiso de usuario
    ''' </summary>
    Public Function SaveMenuPermition(Initials As String, ItemId As Integer, Permition As Boolean) As Boolean
        ' {0} is the quoted column, {1} the item id and {2} the 0/1 flag. Errors inside the block
        ' are caught by WHEN OTHERS and rolled back there, so they do not reach the caller.
        Dim sqlQry As String = "BEGIN
                                    UPDATE EST_MENUS
                                       SET {0} = {2}
                                     WHERE ITEM_ID = {1};
                                     COMMIT;
                                 EXCEPTION
                                   WHEN OTHERS THEN
                                     ROLLBACK;
                                 END;"

        ' For example, Initials "ab", ItemId 7 and True give SET "USR_AB" = 1 WHERE ITEM_ID = 7.
        sqlQry = String.Format(sqlQry, QuoteColumnName("USR_" & Initials), ItemId, IIf(Permition, 1, 0))

        SqlHelper.ExecuteNonQuery(sqlQry, ConnectionString)

        ' The result is True whenever ExecuteNonQuery returns without throwing.
        Return True
    End Function


    ''' <summary>
    ''' Guarda un permiso de usuario
    ''' </summary>
    Public Function SaveMenuPermition(Initials As String, Data As DataTable, tipo As Integer) As Boolean
        Dim qry As StringBuilder
        Dim fld As String = String.Empty
        Dim fldWhere As String = String.Empty

        ' tipo picks the column prefix and the key column used on EST_PERMISOS_*: 1 gives USR_ and
        ' USER_, 2 gives POS_ for both, and 3 gives GRP_ and GRP_CVE. Any other value leaves both
        ' strings empty.
        If tipo = 1 Then
            fld = "USR_"
            fldWhere = "USER_"
        End If

        If tipo = 2 Then
            fld = "POS_"
            fldWhere = "POS_"
        End If

        If tipo = 3 Then
            fld = "GRP_"
            fldWhere = "GRP_CVE"
        End If

        qry = New StringBuilder("BEGIN")
        qry.AppendLine()
        qry.AppendLine("UPDATE EST_MENUS")
        Dim column As String = QuoteColumnName(fld & Initials)
        ' One CASE updates every listed item in a single statement instead of one UPDATE per row.
        qry.AppendLine(String.Format("   SET {0} = CASE ITEM_ID", column))
        Dim Permition As Integer

        ' Each row needs ITEM_ID and TIENE_PERMISOS. Rows (10, True) and (11, False) produce WHEN
        ' 10 THEN 1 and WHEN 11 THEN 0.
        For Each dmnu As DataRow In Data.Rows
            qry.Append(String.Format("         WHEN {0}", Convert.ToInt32(dmnu("ITEM_ID"))))
            Permition = 0
            If Convert.ToBoolean(dmnu("TIENE_PERMISOS")) Then
                Permition = 1
            End If
            qry.AppendLine(String.Format(" THEN {0}", Permition))
        Next
        qry.AppendLine()
        ' ELSE writes the column's current value back, so items not in Data keep their flag. The
        ' WHERE clause limits the update to items whose SCR_ID has an EST_PERMISOS_ row for this
        ' key.
        qry.AppendLine(String.Format("         ELSE {0}
                   END
     WHERE ITEM_ID IN (SELECT EM.SCR_ID FROM EST_PERMISOS_{1} EP, EST_MENUS EM WHERE EM.SCR_ID = EP.SCR_ID and {2} = @Initials);", column, fld, fldWhere))
        qry.AppendLine()
        ' For each SCR_ID in EST_MENUS, the MERGE updates the existing permission row for this
        ' key. When no row exists, it inserts one with the key, the SCR_ID and 0.
        qry.AppendLine(String.Format("MERGE INTO EST_PERMISOS_{0} EP
USING (SELECT SCR_ID FROM EST_MENUS) EM
   ON (EP.SCR_ID = EM.SCR_ID
  AND {1} = @Initials)
 WHEN MATCHED THEN UPDATE
       SET {0} = EM.{0}
 WHEN NOT MATCHED THEN 
INSERT ({1}, SCR_ID, {0})
VALUES(@Initials, EM.SCR_ID, 0);", fld, fldWhere))
        qry.AppendLine("
COMMIT;
EXCEPTION
  WHEN OTHERS THEN
    ROLLBACK;
END;")

        ' Initials reaches the SQL through the @Initials parameter, and the column name reaches it
        ' through the quoted identifier built above.
        SqlHelper.ExecuteNonQuery(qry.ToString(), ConnectionString, New SqlClient.SqlParameter("@Initials", Initials))

        Return True

    End Function

    ''' <summary>
    ''' Sets the user's USR_ column to 1 for every item returned by GetSimpleMenuTable.
    ''' </summary>
    Public Function ActivateMenuForUser(Initials As String) As Boolean
        Dim ClsNivmen As New CLS_NIVMEN00() With {.ConnectionString = ConnectionString}
        Dim TableMenu As DataTable = ClsNivmen.GetSimpleMenuTable()

        If TableMenu IsNot Nothing AndAlso TableMenu.Rows.Count > 0 Then
            Dim sb As New StringBuilder
            ' The column name is quoted once and reused for every item.
            Dim ColumnName As String = QuoteColumnName("USR_" & Initials)
            For Each dr As DataRow In TableMenu.Rows
                ' Each item gets its own nested block with its own COMMIT and rollback handler, so
                ' a failing item does not undo the items before it.
                sb.AppendLine(String.Format("BEGIN
                                    UPDATE EST_MENUS
                                       SET {0} = {2}
                                     WHERE ITEM_ID = {1};
                                     COMMIT;
                                 EXCEPTION
                                   WHEN OTHERS THEN
                                     ROLLBACK;
                                 END;", ColumnName, dr("ITEM_ID"), 1))
            Next

            ' The outer BEGIN ... END wraps all the nested blocks, so they run in a single
            ' ExecuteNonQuery call.
            SqlHelper.ExecuteNonQuery("BEGIN" & Environment.NewLine & sb.ToString & "END;", ConnectionString)
            ' When the menu table is Nothing or has no rows, no SQL runs and the function ends
            ' without Return, so it yields False, the Boolean default.
            Return True
        End If
    End Function

    ''' <summary>
    ''' Guarda un permiso de puesto
    ''' </summary>
    Public Function SavePositionMenuPermition(PositionCode As String, ItemId As Integer, Permition As Boolean) As Boolean
        Dim sqlQry As String = "BEGIN
                                    UPDATE EST_MENUS
                                       SET {0} = {2}
                                     WHERE ITEM_ID = {1};
                                     COMMIT;
                                 EXCEPTION
                                   WHEN OTHERS THEN
                                     ROLLBACK;
                                 END;"

        ' The position code is trimmed before the POS_ prefix is added. QuoteColumnName then trims
        ' and upper-cases the whole name.
        sqlQry = String.Format(sqlQry, QuoteColumnName("POS_" & PositionCode.Trim()), ItemId, IIf(Permition, 1, 0))
        SqlHelper.ExecuteNonQuery(sqlQry, ConnectionString)

        Return True
    End Function

    ''' <summary>
    ''' Guarda un permiso de grupo
    ''' </summary>
    Public Function SaveGroupMenuPermition(GroupCode As String, ItemId As Integer, Permition As Boolean) As Boolean
        Dim sqlQry As String = "BEGIN
                                    UPDATE EST_MENUS
                                       SET {0} = {2}
                                     WHERE ITEM_ID = {1};
                                     COMMIT;
                                 EXCEPTION
                                   WHEN OTHERS THEN
                                     ROLLBACK;
                                 END;"

        ' Same as the position version, but the column is GRP_ plus the trimmed group code.
        sqlQry = String.Format(sqlQry, QuoteColumnName("GRP_" & GroupCode.Trim()), ItemId, IIf(Permition, 1, 0))
        SqlHelper.ExecuteNonQuery(sqlQry, ConnectionString)

        Return True
    End Function

    ''' <summary>
    ''' Obtiene todos los permisos que tiene un usuario en concreto.
    ''' </summary>
    ''' <param name="Initials">Iniciales del usuario.</param>
    ''' <returns>Table con el reporte de de relación de permisos del usuario.</returns>
    Public Function GetMenuPermitionsByUser(Initials As String) As DataTable
        ' Filters on SCRCON_PADRE matching the key. The position and group readers below use the
        ' same query with their own key.
        Const sqlQry As String = "SELECT ITEM_ID, TIENE_PERMISOS FROM EST_MENUS A, EST_MENUS_VISTA_HIJOS H WHERE A.SCR_ID = H.SCR_ID AND H.SCRCON_PADRE = '{0}' "
        ' Trim throws when Initials is Nothing. Doubling single quotes keeps a value such as O'B
        ' inside the literal.
        Dim QueryString As String = String.Format(sqlQry, Replace(Initials.Trim(), "'", "''"))
        Return SqlHelper.ExecuteDatatable(QueryString, ConnectionString)
    End Function

    ''' <summary>
    ''' Obtiene todos los permisos que tiene un puesto en concreto.
    ''' </summary>
    ''' <param name="PositionCode">Clave del puesto</param>
    ''' <returns>Table con el reporte de relación de permisos del usuario.</returns>
    Public Function GetMenuPermitionByPositionCode(PositionCode As String) As DataTable
        Const sqlQry As String = "SELECT ITEM_ID, TIENE_PERMISOS FROM EST_MENUS A, EST_MENUS_VISTA_HIJOS H WHERE A.SCR_ID = H.SCR_ID AND H.SCRCON_PADRE = '{0}'"
        Dim QueryString As String = String.Format(sqlQry, Replace(PositionCode.Trim, "'", "''"))
        Return SqlHelper.ExecuteDatatable(QueryString, ConnectionString)
    End Function

    ''' <summary>
    ''' Obtiene todos los permisos que tiene un grupo en concreto.
    ''' </summary>
    ''' <param name="GroupCode">Clave del grupo.</param>
    ''' <returns>Table con el reporte de relación de permisos del usuario.</returns>
    Public Function GetMenuPermitionByGroupCode(GroupCode As String) As DataTable
        Const sqlQry As String = "SELECT ITEM_ID, TIENE_PERMISOS FROM EST_MENUS A, EST_MENUS_VISTA_HIJOS H WHERE A.SCR_ID = H.SCR_ID AND H.SCRCON_PADRE = '{0}'"
        Dim QueryString As String = String.Format(sqlQry, Replace(GroupCode.Trim(), "'", "''"))
        Return SqlHelper.ExecuteDatatable(QueryString, ConnectionString)
    End Function

    ''' <summary>
    ''' Obtiene la relación de todos los permisos del usuario.
    ''' </summary>
    ''' <param name="Initials">Iniciales del usuario.</param>
    ''' <returns>Tabla con la relación de los permisos.</returns>
    Public Function GetAllUserPermitions(Initials As String, PositionCode As String, GroupCode As String) As DataTable
        ' Unlike the single readers, this method does not trim the keys before querying.
        Dim QueryString As String = String.Format("SELECT ITEM_ID, TIENE_PERMISOS FROM EST_MENUS A, EST_MENUS_VISTA_HIJOS H WHERE A.SCR_ID = H.SCR_ID AND H.SCRCON_PADRE = '{0}'", Replace(Initials, "'", "''"))
        Dim ItemIdByUser As DataTable = SqlHelper.ExecuteDatatable(QueryString, ConnectionString)

        QueryString = String.Format("SELECT ITEM_ID, TIENE_PERMISOS FROM EST_MENUS A, EST_MENUS_VISTA_HIJOS H WHERE A.SCR_ID = H.SCR_ID AND H.SCRCON_PADRE = '{0}'", Replace(PositionCode, "'", "''"))
        Dim ItemIdByPosition As DataTable = SqlHelper.ExecuteDatatable(QueryString, ConnectionString)

        Dim ItemIdByGroup As DataTable

        'Valida si se busca por grupo o por usuario.

        If String.IsNullOrWhiteSpace(Initials) Then
            QueryString = String.Format("SELECT ITEM_ID, TIENE_PERMISOS FROM EST_MENUS A, EST_MENUS_VISTA_HIJOS H WHERE A.SCR_ID = H.SCR_ID AND H.SCRCON_PADRE = '{0}'", Replace(GroupCode, "'", "''"))
        Else
            Dim User As CLS_USUARIO = CLS_USUARIO.GetUsuaurioByIniciales_(Initials)
            ' Starting with "1 = 0" makes the OR chain valid with any number of groups. Groups A
            ' and B give (1 = 0 OR "GRP_A" = 1 OR "GRP_B" = 1), and zero groups give (1 = 0),
            ' which matches no rows.
            Dim StrGroups As String = "(1 = 0"

            For Each gr As CLS_GROUP In User.GroupsInfo
                StrGroups &= String.Format(" OR {0} = 1", QuoteColumnName("GRP_" & gr.Clave))
            Next
            StrGroups &= ")"

            ' Each result row reports SCR_ID as ITEM_ID with TIENE_PERMISOS fixed at 1. A row is
            ' returned only when a group column is 1 and the screen has at least one command
            ' assignment.
            QueryString = String.Format("SELECT SCR_ID as ITEM_ID, 1 as TIENE_PERMISOS FROM EST_MENUS WHERE {0} AND (SELECT count(*) TOT FROM EST_CMD_SISTEMA EM, EST_CMDS_ASIGNACION EMA WHERE EM.CMD_ID = EMA.CMD_ID AND EM.SCR_ID = EST_MENUS.SCR_ID) > 0", StrGroups)
        End If

        ItemIdByGroup = SqlHelper.ExecuteDatatable(QueryString, ConnectionString)

        Dim Index As Integer
        ' The loops run from 1 to Count and read Index - 1, so an empty table skips them.
        Dim TotalRows As Integer = ItemIdByPosition.Rows.Count
        For Index = 1 To TotalRows
            ' ImportRow appends copies to the user table without removing duplicates, so one
            ' ITEM_ID can appear once per source.
            ItemIdByUser.ImportRow(ItemIdByPosition.Rows(Index - 1))
        Next

        TotalRows = ItemIdByGroup.Rows.Count

        For Index = 1 To TotalRows
            ItemIdByUser.ImportRow(ItemIdByGroup.Rows(Index - 1))
        Next

        ' The returned table is the user query's table with the position and group rows added to
        ' it.
        Return ItemIdByUser
    End Function

    ''' <summary>
    ''' Builds one query over every key at once, giving an IN list such as ('ab', 'p1', 'g1', 'g2').
    ''' </summary>
    Public Function GetAllUserPermitionsv2(Initials As String, PositionCode As String, GroupCode As String) As DataTable
        Dim qry As New StringBuilder("SELECT ITEM_ID, MAX(TIENE_PERMISOS) TIENE_PERMISOS
  FROM EST_MENUS A, EST_MENUS_VISTA_HIJOS H
 WHERE A.SCR_ID = H.SCR_ID
   AND H.SCRCON_PADRE IN ")
        qry.AppendLine()
        qry.AppendLine(String.Format("( '{0}'", Replace(Initials, "'", "''")))
        qry.AppendLine(String.Format(", '{0}'", Replace(PositionCode, "'", "''")))
        Dim tblGrupos As DataTable
        Dim strGroups As String
        'Valida si se busca por grupo o por usuario.
        If String.IsNullOrWhiteSpace(Initials) Then
            ' The closing parenthesis is written here in this branch and after the group loop in
            ' the other.
            qry.AppendLine(String.Format(", '{0}')", Replace(GroupCode, "'", "''")))
        Else
            tblGrupos = GetGroupUser(Initials)
            strGroups = String.Empty
            ' When the user has no groups, the list closes right after the position, as ('ab',
            ' 'p1').
            For Each dr As DataRow In tblGrupos.Rows
                strGroups &= String.Format(", '{0}'", Replace(dr("GRP_CVE"), "'", "''"))
            Next
            qry.AppendLine(strGroups & ")")

        End If
        ' Grouping with MAX(TIENE_PERMISOS) merges sources. If the user row has 0 and a group row
        ' has 1 for the same ITEM_ID and PADRE_ID, the result is 1.
        qry.AppendLine(" GROUP BY A.ITEM_ID, H.PADRE_ID")
        Return SqlHelper.ExecuteDatatable(qry.ToString, ConnectionString)
    End Function

    Public Function GetAllUserPermitionsMenu(Initials As String, PositionCode As String, GroupCode As String) As DataTable
        ' Same merge as GetAllUserPermitionsv2, but the joins to EST_CMD_SISTEMA and
        ' EST_CMDS_ASIGNACION keep only screens that have command assignments.
        Dim qry As New StringBuilder("SELECT EM.ITEM_ID,
       MAX(EM.TIENE_PERMISOS) TIENE_PERMISOS
  FROM EST_MENUS_VISTA_HIJOS EM,
       EST_CMD_SISTEMA ES,
       EST_CMDS_ASIGNACION EA
 WHERE EM.SCR_ID = ES.SCR_ID
   AND ES.CMD_ID = EA.CMD_ID
   AND EM.SCRCON_PADRE IN ")
        qry.AppendLine()
        qry.AppendLine(String.Format("( '{0}'", Replace(Initials, "'", "''")))
        qry.AppendLine(String.Format(", '{0}'", Replace(PositionCode, "'", "''")))
        Dim tblGrupos As DataTable
        Dim strGroups As String
        'Valida si se busca por grupo o por usuario.
        If String.IsNullOrWhiteSpace(Initials) Then
            qry.AppendLine(String.Format(", '{0}')", Replace(GroupCode, "'", "''")))
        Else
            tblGrupos = GetGroupUser(Initials)
            strGroups = String.Empty
            For Each dr As DataRow In tblGrupos.Rows
                ' Here the group codes are inserted without doubling their quotes.
                strGroups &= String.Format(", '{0}'", dr("GRP_CVE"))
            Next
            strGroups &= ")"
            qry.AppendLine(strGroups)

        End If
        qry.AppendLine(" GROUP BY ITEM_ID, PADRE_ID")
        Return SqlHelper.ExecuteDatatable(qry.ToString, ConnectionString)
    End Function


    Public Function GetGroupUser(INICPW As String) As DataTable
        Dim sb As New StringBuilder
        sb.AppendLine(String.Format("SELECT GRP_CVE FROM CG_USUARIOS_GRUPO WHERE INICPW = '{0}'", Replace(INICPW, "'", "''")))

        ' Reads group memberships through CONFIG.CONN_STRING_PASS, not through this instance's
        ' ConnectionString.
        Return SqlHelper.ExecuteDatatable(sb.ToString, CONFIG.CONN_STRING_PASS)
    End Function

    ''' <summary>
    ''' Obtiene todos los registros de la tabla de menus.
    ''' </summary>
    ''' <remarks>Se usa solo para activar los menus.</remarks>
    Public Function GetMenuAll() As DataTable
        Dim Qry As New StringBuilder("SELECT * FROM EST_MENUS")
        Qry.AppendLine()

        ' Uses CONFIG.CONN_STRING_SIST, so it works even when ConnectionString is unset.
        Return SqlHelper.ExecuteDatatable(Qry.ToString, CONFIG.CONN_STRING_SIST)
    End Function

    ''' <summary>
    ''' Devuelve el nombre de columna como identificador entrecomillado de Oracle.
    ''' </summary>
    Private Shared Function QuoteColumnName(ColumnName As String) As String
        ' Trims and upper-cases the name, so " usr_ab" becomes USR_AB.
        Dim Name As String = ColumnName.Trim().ToUpperInvariant()
        ' A double quote or a NUL character could break out of the quoted identifier, and an empty
        ' name gives no column. All three cases throw ArgumentException.
        If Name.Length = 0 OrElse Name.IndexOf(""""c) >= 0 OrElse Name.IndexOf(ChrW(0)) >= 0 Then
            Throw New ArgumentException("Nombre de columna no válido.", NameOf(ColumnName))
        End If
        ' The double quotes make the database match the name exactly as upper-cased here.
        Return """" & Name & """"
    End Function

End Class
End Namespace
