Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.BusinessLayer
Imports LORVAVEX.EVRERA.Classes
Imports LORVAVEX.EVRERA.DataAccess
Imports Xunit

''' <summary>
''' These cases need no database; the SavePermissions case returns before its connection string is
''' used.
''' </summary>
Public Class PermisosTests
    <Fact>
    Public Sub APermissionOutsideTheTableIsNotGranted()
        Dim permissions As New CLS_PERMISOS
        ' Only index 100 is set. Index 101 must read false, and index -1, which no table slot has,
        ' must also give False, because an exception would fail the test.
        permissions(100) = True
        Assert.True(permissions.HasPermission(100))
        Assert.False(permissions.HasPermission(101))
        Assert.False(permissions.HasPermission(-1))
    End Sub

    <Fact>
    Public Sub ItemPermitsMatchTypeAndCodeIgnoringCaseAndSpaces()
        Dim permits As New CLS_ITEM_PERMITS With {.Items = New List(Of CLS_ITEM_PERMITS.CLS_ITEM_INFO) From {
            New CLS_ITEM_PERMITS.CLS_ITEM_INFO With {.Type = "WHS", .Code = "01"}}}
        ' Type and code are compared after trimming and regardless of case, so " whs " and "01 "
        ' match the stored "WHS" and "01".
        Assert.True(permits.HasPermission(" whs ", "01 "))
        ' A different type with the same code must not match.
        Assert.False(permits.HasPermission("COMP", "01"))
        ' The one-argument overload matches by code alone, so "01" is found without any type.
        Assert.True(permits.HasPermission("01"))
    End Sub

    <Fact>
    Public Sub SavingItemPermitsWithoutAGroupDoesNothing()
        Dim permits As New CLS_ITEM_PERMITS With {.Items = New List(Of CLS_ITEM_PERMITS.CLS_ITEM_INFO)}
        ' The connection string is never used: a blank group returns before any statement runs.
        Assert.Equal(-1, permits.SavePermissions("  ", "Data Source=127.0.0.1,1;Connect Timeout=1"))
    End Sub
End Class

''' <summary>CLS_PERMISOS against a password database of the SQL Server stand-in.</summary>
<Collection("SQL Server")>
Public Class PermisosDatabaseTests

    Private ReadOnly _sql As SqlServerFixture

    Public Sub New(ByVal sql As SqlServerFixture)
        _sql = sql
    End Sub

    <Fact>
    Public Sub AUsersSystemPermissionsAreReadGrantedOrNot()
        Dim pass As String = _sql.CreateProjectDatabase("PermisosUsuario", "Pass")
        ' SISTEMA rows 1 and 2 are VTA and CMP. PERMISOS defines 3 and 5 for system 1 and 3 for
        ' system 2, and PERMISOS_USUARIO grants user 1 permission 5 in system 1 and permission 3
        ' in system 2.
        SqlHelper.ExecuteNonQuery("INSERT INTO USUARIO (CVEUSU, LOGIN) VALUES ('AR', 'ana'); INSERT INTO SISTEMA (CLAVE_SISTEMA) VALUES ('VTA'), ('CMP'); " &
                                  "INSERT INTO PERMISOS (SISTEMA_ID, ID_PERM) VALUES (1, 3), (1, 5), (2, 3); INSERT INTO PERMISOS_USUARIO (ID_USUA, NM_SIST, ID_PERM) VALUES (1, 1, 5), (1, 2, 3)", pass)

        ' The lookup goes by login and system key, not by the CVEUSU code.
        Dim permissions = CLS_PERMISOS.GetPermissions("ana", "VTA", pass)
        Assert.True(permissions(5))
        ' Permission 3 is granted to her in the other system only.
        Assert.False(permissions(3))
    End Sub

    <Fact>
    Public Sub AGroupsPermissionsOnAMenuOptionReplaceItsFormerOnesAndClearTheUsersOnes()
        Dim pass As String = _sql.CreateProjectDatabase("PermisosOpcion", "Pass")
        ' Group CAJA starts with permission 9 on VTA_CLIENTES and 4 on VTA_PRECIOS, and the user
        ' table holds a matching row for each option.
        SqlHelper.ExecuteNonQuery("INSERT INTO SISTEMA (CLAVE_SISTEMA) VALUES ('VTA'); " &
                                  "INSERT INTO PERMISOS_GRUPOS_MENU_OPCIONES (GROUP_CODE, NM_SIST, OPTION_KEY, ID_PERM) VALUES ('CAJA', 1, 'VTA_CLIENTES', 9), ('CAJA', 1, 'VTA_PRECIOS', 4); " &
                                  "INSERT INTO PERMISOS_MENU_OPCIONES_USUARIO (CLAVE_SISTEMA, OPTION_KEY, USER_CODE, ID_PERM) VALUES ('VTA', 'VTA_CLIENTES', 'ana', 9), ('VTA', 'VTA_PRECIOS', 'ana', 4)", pass)
        Dim previous = [GLOBAL].CONFIG
        Try
            [GLOBAL].CONFIG = New CLS_Config99 With {.PassConnectionString = pass}
            [GLOBAL].CONFIG.CONN_STRING_PASS = pass
            ' Sistema is given as the Id text "1", the NM_SIST value the saved rows are expected
            ' to carry.
            Dim permissions As New CLS_PERMISOS With {.Sistema = "1"}
            permissions(2) = True
            permissions(7) = True
            ' Expected outcome: CAJA's rows for VTA_CLIENTES become 2 and 7 (9 is gone),
            ' VTA_PRECIOS keeps 4, and the user's row for VTA_CLIENTES is deleted while the one
            ' for VTA_PRECIOS stays.
            permissions.SaveMenuOptionPermission("VTA_CLIENTES", "CAJA")

            Assert.Equal({"CAJA 1 VTA_CLIENTES 2", "CAJA 1 VTA_CLIENTES 7", "CAJA 1 VTA_PRECIOS 4"},
                         Rows("SELECT GROUP_CODE, NM_SIST, OPTION_KEY, ID_PERM FROM PERMISOS_GRUPOS_MENU_OPCIONES ORDER BY OPTION_KEY, ID_PERM", pass))
            ' SELECT * is joined in table column order, so that order is part of the expected
            ' string.
            Assert.Equal({"VTA VTA_PRECIOS ana 4"}, Rows("SELECT * FROM PERMISOS_MENU_OPCIONES_USUARIO", pass))
            ' Reading back by group and system key "VTA" spans both options, which is why 2, 7 and
            ' 4 must all be true.
            Dim saved = CLS_PERMISOS.GetMenuOptionGroupPermissions("CAJA", "VTA", pass)
            Assert.True(saved(2) AndAlso saved(7) AndAlso saved(4))
        Finally
            [GLOBAL].CONFIG = previous
        End Try
    End Sub

    <Fact>
    Public Sub OnAMenuOptionThatHisGroupConfiguresAUserHasOnlyThePermissionsGivenHimThere()
        Dim pass As String = _sql.CreateProjectDatabase("PermisosOpcionUsuario", "Pass")
        ' The user is in group CAJA and holds permission 3 system-wide, and holds 9 on
        ' VTA_CLIENTES through both the group table and the user table.
        SqlHelper.ExecuteNonQuery("INSERT INTO USUARIO (CVEUSU, LOGIN) VALUES ('AR', 'ana'); INSERT INTO GRUPO (GROUP_CODE, LOGIC) VALUES ('CAJA', 'LOGIC_CAJA'); " &
                                  "INSERT INTO GruposUsuarios (IdGrupo, IdUsuario) VALUES (1, 1); INSERT INTO SISTEMA (CLAVE_SISTEMA) VALUES ('VTA'); " &
                                  "INSERT INTO PERMISOS (SISTEMA_ID, ID_PERM) VALUES (1, 3), (1, 9); INSERT INTO PERMISOS_USUARIO (ID_USUA, NM_SIST, ID_PERM) VALUES (1, 1, 3); " &
                                  "INSERT INTO PERMISOS_GRUPOS_MENU_OPCIONES (GROUP_CODE, NM_SIST, OPTION_KEY, ID_PERM) VALUES ('CAJA', 1, 'VTA_CLIENTES', 9); " &
                                  "INSERT INTO PERMISOS_MENU_OPCIONES_USUARIO (CLAVE_SISTEMA, OPTION_KEY, USER_CODE, ID_PERM) VALUES ('VTA', 'VTA_CLIENTES', 'ana', 9)", pass)

        ' On an option that his group configures, the system-wide permission 3 is expected to be
        ' absent, leaving only 9.
        Dim permissions = CLS_PERMISOS.GetGlobalPermissions("ana", "VTA", "VTA_CLIENTES", pass)
        Assert.True(permissions(9))
        Assert.False(permissions(3))
    End Sub

    Private Shared Function Rows(ByVal Sql As String, ByVal ConnectionString As String) As String()
        ' Each row becomes its values joined by single spaces, the form of the expected strings
        ' above.
        Return SqlHelper.ExecuteDatatable(Sql, ConnectionString).Rows.Cast(Of DataRow).Select(Function(r) String.Join(" ", r.ItemArray)).ToArray()
    End Function
End Class
