Imports System.Threading
Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.BusinessLayer
Imports LORVAVEX.EVRERA.DataAccess
Imports Xunit
Imports Usuario = LORVAVEX.DORVOVIK_NET.CLS_USUARIO

''' <summary>
''' Saving a user of LORVAVEX.DORVOVIK_NET (008) with its group and permissions, in a project's
''' password database (Pass) and system database (eBook) on the SQL Server stand-in.
''' </summary>
<Collection("SQL Server")>
Public Class DorvovikNetUserTests

    ''' <summary>
    ''' Fixture shared by the "SQL Server" collection; InProject asks it for the project databases
    ''' of each test.
    ''' </summary>
    Private ReadOnly _sql As SqlServerFixture

    Public Sub New(ByVal sql As SqlServerFixture)
        _sql = sql
    End Sub

    ''' <summary>
    ''' Runs Work with the configuration's connection strings on new Pass and eBook databases and
    ''' user 7 signed in. 008 reports a failure in a message box, which never closes here: a call
    ''' that has not ended after 30 seconds fails the test.
    ''' </summary>
    Private Sub InProject(ByVal Name As String, ByVal Work As Action(Of String, String))
        ' Each test passes its own Name, so every test gets its own Pass and eBook databases. The
        ' second argument names which of the two kinds is created.
        Dim Pass As String = _sql.CreateProjectDatabase(Name & "Pass", "Pass")
        Dim System As String = _sql.CreateProjectDatabase(Name & "eBook", "eBook")
        ' CONFIG and gUsuario are global state shared by every test. They are saved here and
        ' restored in Finally, so a failing test cannot leave its configuration or signed-in user
        ' to the next test.
        Dim PreviousConfig As CLS_Config99 = [GLOBAL].CONFIG
        Dim PreviousUser As Classes.CLS_USUARIO = [GLOBAL].gUsuario
        Try
            ' Pass goes into both CONN_STRING_PASS and PassConnectionString, so whichever one 008
            ' reads points at this test's password database.
            [GLOBAL].CONFIG = New CLS_Config99 With {.CONN_STRING_PASS = Pass, .PassConnectionString = Pass, .SystemConnectionString = System}
            [GLOBAL].gUsuario = New Classes.CLS_USUARIO With {.ID = 7}
            Dim Failure As Exception = Nothing
            ' Work runs on its own thread so that a message box opened by 008 blocks only that
            ' thread. An exception, including a failed assertion inside Work, is captured in
            ' Failure instead of being lost on the worker.
            Dim Worker As New Thread(Sub()
                                         Try
                                             Work(Pass, System)
                                         Catch ex As Exception
                                             Failure = ex
                                         End Try
                                     End Sub) With {.IsBackground = True}
            Worker.Start()
            ' Join returns False once the 30 seconds pass. Because the thread is a background
            ' thread, the process can still end while it stays blocked.
            Assert.True(Worker.Join(TimeSpan.FromSeconds(30)), "008 showed an error message instead of saving.")
            ' The captured exception is rethrown on the test thread with the original as
            ' InnerException, so xUnit reports the worker's failure.
            If Failure IsNot Nothing Then Throw New Exception(Failure.Message, Failure)
        Finally
            [GLOBAL].CONFIG = PreviousConfig
            [GLOBAL].gUsuario = PreviousUser
        End Try
    End Sub

    Private Shared Function NewUser(ByVal Login As String, ByVal GroupId As Integer) As Usuario
        Return New Usuario With {.Iniciales = UCase(Login.Substring(0, 2)), .Nombre = "Ana García", .Login = Login, .Password = "O'Neil-7", .GroupId = GroupId}
    End Function

    <Fact>
    Public Sub ANewUserIsSavedWithItsEncodedPasswordAndItsGroupAssignedByTheSignedInUser()
        InProject("UserInsert", Sub(Pass, System)
                                    Dim Id As Integer = NewUser("ana", 3).Insert()

                                    Assert.True(Id > 0)
                                    ' The stored PASS differs from the plain text, yet
                                    ' ExistUsuario_ still matches the login with the plain
                                    ' password.
                                    Assert.NotEqual("O'Neil-7", CStr(SqlHelper.ExecuteScalar("SELECT PASS FROM USUARIO WHERE IDUSUARIO = " & Id, Pass)))
                                    Assert.True(Classes.CLS_USUARIO.ExistUsuario_("ana", "O'Neil-7", Pass))
                                    ' Exactly one GruposUsuarios row links the user to group 3,
                                    ' and it records IdUsuarioA = 7, the user signed in by
                                    ' InProject.
                                    Dim Groups As DataTable = SqlHelper.ExecuteDatatable("SELECT IdGrupo, IdUsuarioA FROM GruposUsuarios WHERE IdUsuario = " & Id, Pass)
                                    Assert.Equal(1, Groups.Rows.Count)
                                    Assert.Equal(3, CInt(Groups.Rows(0)("IdGrupo")))
                                    Assert.Equal(7, CInt(Groups.Rows(0)("IdUsuarioA")))
                                End Sub)
    End Sub

    <Fact>
    Public Sub AUserIsReadBackByHisLoginInitialsAndIdWithHisGroupAndPosition()
        InProject("UserRead", Sub(Pass, System)
                                  ' The test expects group 2 to read back as VTA and position 1 as
                                  ' GER, matching the second GRUPO row and the only PUESTO row
                                  ' inserted into this new database.
                                  SqlHelper.ExecuteNonQuery("INSERT INTO GRUPO (GROUP_CODE) VALUES ('ADM') INSERT INTO GRUPO (GROUP_CODE) VALUES ('VTA') " &
                                                            "INSERT INTO PUESTO (CLAVE) VALUES ('GER')", Pass)
                                  Dim Saved As Usuario = NewUser("ana", 2)
                                  Saved.Puesto = 1
                                  Dim Id As Integer = Saved.Insert()

                                  ' All three lookups must return the same user with the same
                                  ' fields. The password comes back as the plain text, not the
                                  ' encoded value stored in PASS.
                                  For Each Read As Usuario In {Usuario.GetUser_ByLogin("ana"), Usuario.GetUser_ByInitials("AN"), Usuario.GetUser_ById(Id)}
                                      Assert.Equal({CStr(Id), "Ana García", "O'Neil-7", "2", "VTA", "GER"},
                                                   {CStr(Read.ID), Read.Nombre, Read.Password, CStr(Read.GroupId), Read.GroupCode, Read.PositionCode})
                                  Next
                              End Sub)
    End Sub

    <Fact>
    Public Sub UpdatingAUserByItsInitialsReplacesItsGroup()
        InProject("UserUpdate", Sub(Pass, System)
                                    Dim Id As Integer = NewUser("luis", 3).Insert()
                                    ' Changed keeps the initials LU and takes the saved Id. After
                                    ' Update, the row with CVEUSU 'LU' carries the new name.
                                    Dim Changed As Usuario = NewUser("luis", 5)
                                    Changed.ID = Id
                                    Changed.Nombre = "Luis Pérez"
                                    Changed.Update()

                                    Assert.Equal("Luis Pérez", CStr(SqlHelper.ExecuteScalar("SELECT NOMBRE FROM USUARIO WHERE CVEUSU = 'LU'", Pass)))
                                    Dim Groups As DataTable = SqlHelper.ExecuteDatatable("SELECT IdGrupo FROM GruposUsuarios WHERE IdUsuario = " & Id, Pass)
                                    ' The user's groups become exactly {5}: the group 3 row is
                                    ' removed, not kept beside the new one.
                                    Assert.Equal({5}, Groups.Rows.Cast(Of DataRow).Select(Function(r) CInt(r("IdGrupo"))).ToArray())
                                End Sub)
    End Sub

    <Fact>
    Public Sub DeletingAUserTakesItsGroupAndEveryPermissionWithItOnly()
        InProject("UserDelete", Sub(Pass, System)
                                    Dim Id As Integer = NewUser("eva", 3).Insert()
                                    Dim Other As Integer = NewUser("raul", 3).Insert()
                                    ' The deleted user gets permissions in systems 1 and 2 and the
                                    ' other user gets one, so the counts below show that Delete
                                    ' reaches every system but only the one user.
                                    SqlHelper.ExecuteNonQuery(String.Format("INSERT INTO PERMISOS_USUARIO (ID_USUA, NM_SIST, ID_PERM) VALUES ({0}, 1, 4) " &
                                                                            "INSERT INTO PERMISOS_USUARIO (ID_USUA, NM_SIST, ID_PERM) VALUES ({0}, 2, 9) " &
                                                                            "INSERT INTO PERMISOS_USUARIO (ID_USUA, NM_SIST, ID_PERM) VALUES ({1}, 1, 4)", Id, Other), Pass)
                                    ' Only ID comes from the insert; the other fields repeat those
                                    ' of the saved user.
                                    Dim Deleted As Usuario = NewUser("eva", 3)
                                    Deleted.ID = Id
                                    Deleted.Delete()

                                    Assert.Equal(0, CInt(SqlHelper.ExecuteScalar("SELECT COUNT(*) FROM USUARIO WHERE IDUSUARIO = " & Id, Pass)))
                                    Assert.Equal(0, CInt(SqlHelper.ExecuteScalar("SELECT COUNT(*) FROM GruposUsuarios WHERE IdUsuario = " & Id, Pass)))
                                    Assert.Equal(0, CInt(SqlHelper.ExecuteScalar("SELECT COUNT(*) FROM PERMISOS_USUARIO WHERE ID_USUA = " & Id, Pass)))
                                    ' The other user's permission and group row are still there
                                    ' after the delete.
                                    Assert.Equal(1, CInt(SqlHelper.ExecuteScalar("SELECT COUNT(*) FROM PERMISOS_USUARIO WHERE ID_USUA = " & Other, Pass)))
                                    Assert.Equal(1, CInt(SqlHelper.ExecuteScalar("SELECT COUNT(*) FROM GruposUsuarios WHERE IdUsuario = " & Other, Pass)))
                                End Sub)
    End Sub

    <Fact>
    Public Sub ASavedUserIsKeptInThePasswordsBookWhenTheProjectHasOne()
        InProject("UserBook", Sub(Pass, System)
                                  ' A CONF_BLOQ row named FLCT points at PassBookEnc as its header
                                  ' table, which is created with the columns checked below. After
                                  ' an insert and a login change, the book holds a single row with
                                  ' the new login, so Update changed the existing row instead of
                                  ' adding a second one.
                                  SqlHelper.ExecuteNonQuery("INSERT INTO CONF_BLOQ (NOMBRE, ESTATUS, TAB_ENC, TAB_DET) VALUES ('FLCT', 0, 'PassBookEnc', 'PassBookDet') " &
                                                            "CREATE TABLE PassBookEnc (Id INT IDENTITY(1,1) PRIMARY KEY, IDUSUARIO INT, CVEUSU NVARCHAR(20), LOGIN NVARCHAR(50))", System)
                                  Dim Id As Integer = NewUser("ana", 3).Insert()
                                  Dim Changed As Usuario = NewUser("ana", 3)
                                  Changed.ID = Id
                                  Changed.Login = "ana.garcia"
                                  Changed.Update()

                                  Dim Book As DataTable = SqlHelper.ExecuteDatatable("SELECT IDUSUARIO, CVEUSU, LOGIN FROM PassBookEnc", System)
                                  Assert.Equal(1, Book.Rows.Count)
                                  Assert.Equal(Id, CInt(Book.Rows(0)("IDUSUARIO")))
                                  Assert.Equal("ana.garcia", CStr(Book.Rows(0)("LOGIN")))
                              End Sub)
    End Sub

    <Fact>
    Public Sub AUserHoldsHisOwnPermissionsAndThoseOfHisPositionAndGroupInHisSystemOnly()
        InProject("UserPermits", Sub(Pass, System)
                                     Dim Id As Integer = NewUser("ana", 3).Insert()
                                     Dim Own As New Classes.CLS_PERMISOS : Own(4) = True : Own.Save(Id, "1")
                                     Dim OtherSystem As New Classes.CLS_PERMISOS : OtherSystem(6) = True : OtherSystem.Save(Id, "2")
                                     ' Permission 7 goes to position 5 and permission 9 to group
                                     ' 3, both in system 1; permission 6 was given to the user
                                     ' directly in system 2.
                                     Dim OfPosition As New Classes.CLS_PERMISOS With {.Sistema = "1"} : OfPosition(7) = True : OfPosition.SetPermisosPuesto_(5)
                                     Dim OfGroup As New Classes.CLS_PERMISOS With {.Sistema = "1"} : OfGroup(9) = True : OfGroup.SetPermGroup_(3)
                                     Own(4) = False : Own(8) = True : Own.Save(Id, "1")

                                     ' For system 1, this user, position 5 and a final 0, the
                                     ' result joins own, position and group permissions: {8} + {7}
                                     ' + {9} = {7, 8, 9}. The system 2 permission 6 is absent.
                                     ' Only indexes 0 to 99 are scanned.
                                     Dim Granted As Classes.CLS_PERMISOS = Classes.CLS_PERMISOS.GetAllPerms_(1, Id, 5, 0)
                                     Assert.Equal({7, 8, 9}, Enumerable.Range(0, 100).Where(Function(i) Granted(i)).ToArray())
                                     ' The system 2 permission is read back through
                                     ' GetPermisosByUserAndSystem_ with system 2.
                                     Assert.True(Classes.CLS_PERMISOS.GetPermisosByUserAndSystem_(2, Id)(6))
                                 End Sub)
    End Sub

End Class
