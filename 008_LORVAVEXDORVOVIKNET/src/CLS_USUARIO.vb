Imports LORVAVEX.EVRERA, System.Text, System.Data.SqlClient, LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.eBook
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer
''' <summary>
''' Maps one user between this object and the USUARIO table, and keeps three related stores in step
''' with each write: the user's single GruposUsuarios link, a book entry maintained through
''' ModFunciones, and the permissions held in m_PERMISOS. Insert, Update and Delete each run SQL
''' through SqlHelper on CONFIG.CONN_STRING_PASS. They then look up the book named by bookName and
''' touch the book only when its Id is positive. The three shared lookups all build their object
''' through m_filles_of_, which also loads permissions for the configured system. Errors are shown
''' in a MessageBox instead of being rethrown, so callers get 0 or Nothing back.
''' </summary>
<Serializable()> _
Public NotInheritable Class CLS_USUARIO
    Inherits Classes.CLS_USUARIO

    ''' <summary>
    ''' Every write method looks up this book name; when GetBook returns an Id of 0 or less, the
    ''' book step is skipped and only the database changes.
    ''' </summary>
    Private bookName As String = "FLCT"
    Public Sub New()
        ' A user created without a boss writes cveJefe = 0, and a loaded user whose cveJefe column
        ' is null keeps this 0.
        m_IdJefe = 0
    End Sub

    ''' <summary>
    ''' Returns the new IDUSUARIO, read from the SCOPE_IDENTITY() that runs in the same batch as the
    ''' INSERT; on any exception it shows the message and returns Nothing, which is 0 for an
    ''' Integer.
    ''' </summary>
    Public Overrides Function Insert() As Integer
        Dim datatable As System.Data.DataTable
        Dim dInfo As CLS_BookInfo
        Dim res As Integer
        Dim query As String
        datatable = New System.Data.DataTable
        Dim dat As DataAccess.CLS_DATA
        dat = New DataAccess.CLS_DATA([GLOBAL].CONFIG.CONN_STRING_PASS)
        Try
            ' Text values have single quotes doubled so they stay inside their literals, e.g.
            ' O'Neil is written as O''Neil; numbers go in unquoted. Both hours are written as
            ' HH:mm:ss time of day, and the password is passed through Codifica_ before quoting.
            res = SqlHelper.ExecuteScalar( _
                    "INSERT INTO USUARIO (CVEUSU, NOMBRE, LOGIN, " & _
                    "PASS, EMAIL, CVEPTO, NIVELUS, DIAINI, DIAFIN, DIAS, " & _
                    "HORAINI, HORAFIN, CVECIA,cveJefe,useEmail) " & _
                    "VALUES ('" & _
                    Replace(m_INICIALES, "'", "''") & "','" & Replace(m_NOMBRE, "'", "''") & "','" & Replace(m_LOGIN, "'", "''") & "','" & _
                    Replace(LORVAVEX.EVRERA.Funciones.Codifica_(m_PASS), "'", "''") & "','" & Replace(m_EMAIL, "'", "''") & "'," & _
                    m_PUESTO.ToString & "," & m_NIVEL.ToString & "," & _
                    m_DIAINI.ToString & "," & m_DIAFIN.ToString & ",'" & _
                    Replace(m_DIAS, "'", "''") & "','" & _
                    Format(m_HORAINI, "HH:mm:ss") & "','" & Format(m_HORAFIN, "HH:mm:ss") & _
                    "','" & Replace(m_CODIGO, "'", "''") & "'," & CStr(m_IdJefe) & "," & CStr(m_UseEmail) & ") " & _
                    "SELECT SCOPE_IDENTITY()", [GLOBAL].CONFIG.CONN_STRING_PASS)

            ' Deleting and then inserting in one batch leaves the user with a single
            ' GruposUsuarios row for MyBase.GroupId. IdUsuarioA records the ID of the global user
            ' who is logged in.
            If res > 0 Then
                SqlHelper.ExecuteNonQuery("DELETE GruposUsuarios WHERE IdUsuario=" & CStr(res) & " INSERT INTO GruposUsuarios(IdGrupo, IdUsuario ,IdUsuarioA) VALUES(" & CStr(MyBase.GroupId) & "," & CStr(res) & ", " & CStr(LORVAVEX.EVRERA.GLOBAL.gUsuario.ID) & ")", [GLOBAL].CONFIG.CONN_STRING_PASS)
            End If

            '//Insert .book
            dInfo = (New CLS_Book).GetBook(bookName)
            ' The book gets the row as re-read from USUARIO, so it carries the new identity and
            ' the stored, encoded values rather than the in-memory fields.
            If dInfo.Id > 0 And res > 0 Then
                query = String.Format("SELECT * FROM USUARIO WHERE IDUSUARIO={0}", res)
                dat.SetDataAdapter_(query)
                dat.DataAdapter.Fill(datatable)
                ModFunciones.insertTabPassBook(datatable, dInfo.HeaderTableName, dInfo.Id)

            End If

            ' Permissions are saved only under a positive new ID, after the user row exists.
            If res > 0 Then m_PERMISOS.Save(res)

            Return res
        Catch ex As Exception
            MessageBox.Show(String.Format("El usuario no pudo ser ingresado.{0}Contacte al administrador.", ex.Message))
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Matches the row by CVEUSU, so the initials cannot be changed through this method. The value
    ''' returned is whatever m_PERMISOS.Save returns, not the count of updated rows.
    ''' </summary>
    Public Overrides Function Update() As Integer
        Dim datatable As System.Data.DataTable
        Dim dInfo As CLS_BookInfo
        datatable = New System.Data.DataTable
        Dim dat As DataAccess.CLS_DATA
        dat = New DataAccess.CLS_DATA([GLOBAL].CONFIG.CONN_STRING_PASS)
        Try
            Dim query As String
            Dim res As Integer
            res = SqlHelper.ExecuteNonQuery( _
                    "UPDATE USUARIO SET " & _
                    "NOMBRE = '" & Replace(m_NOMBRE, "'", "''") & "'," & _
                    "LOGIN = '" & Replace(m_LOGIN, "'", "''") & "'," & _
                    "PASS = '" & Replace(Funciones.Codifica_(m_PASS), "'", "''") & "'," & _
                    "EMAIL = '" & Replace(m_EMAIL, "'", "''") & "'," & _
                    "CVEPTO = " & m_PUESTO.ToString & "," & _
                    "NIVELUS = " & m_NIVEL.ToString & "," & _
                    "DIAINI = " & m_DIAINI.ToString & "," & _
                    "DIAFIN = " & m_DIAFIN.ToString & "," & _
                    "DIAS = '" & Replace(m_DIAS, "'", "''") & "'," & _
                    "HORAINI = '" & Format(m_HORAINI, "HH:mm:ss") & "'," & _
                    "HORAFIN = '" & Format(m_HORAFIN, "HH:mm:ss") & "'," & _
                    "CVECIA = '" & Replace(m_CODIGO, "'", "''") & "'," & _
                    "cveJefe = " & CStr(m_IdJefe) & "," & _
                    "useEmail = " & CStr(m_UseEmail) & _
                    " WHERE CVEUSU = '" & Replace(m_INICIALES, "'", "''") & "'", _
                    [GLOBAL].CONFIG.CONN_STRING_PASS)

            ' A positive row count switches res to MyBase.ID so the group link can be rebuilt.
            ' When no row matched, the group link is left alone, but the book and permission steps
            ' below still run.
            If res > 0 Then
                res = MyBase.ID
                SqlHelper.ExecuteNonQuery("DELETE GruposUsuarios WHERE IdUsuario=" & CStr(res) & " INSERT INTO GruposUsuarios(IdGrupo, IdUsuario ,IdUsuarioA) VALUES(" & CStr(MyBase.GroupId) & "," & CStr(res) & ", " & CStr(LORVAVEX.EVRERA.GLOBAL.gUsuario.ID) & ")", [GLOBAL].CONFIG.CONN_STRING_PASS)
            End If

            '//Update Global pass.book
            dInfo = (New CLS_Book).GetBook(bookName)
            ' The book is refreshed from the row re-read by initials, whether or not the UPDATE
            ' matched a row.
            If dInfo.Id > 0 Then
                query = String.Format("SELECT * FROM USUARIO WHERE CVEUSU='{0}'", Replace(m_INICIALES, "'", "''"))
                dat.SetDataAdapter_(query)
                dat.DataAdapter.Fill(datatable)
                ModFunciones.updateTabPassBook(datatable, dInfo.HeaderTableName, dInfo.Id)
            End If

            res = m_PERMISOS.Save(m_ID)
            Return res
        Catch ex As Exception
            MessageBox.Show(String.Format("El usuario no pudo ser actualizado.{0}Contacte al administrador del sistema.", ex.Message))
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Builds a user from the first row of any SELECT on USUARIO and ignores any further rows. A
    ''' null table or zero rows gives Nothing. An exception shows the error and reaches End
    ''' Function, which also returns Nothing. The query must return the groupId, GroupCode and
    ''' PositionCode columns, or reading them fails into the catch.
    ''' </summary>
    Private Shared Function m_filles_of_(ByVal SQLSelect As String) As CLS_USUARIO
        Dim item As DataRow
        Dim tabla As DataTable
        Dim usuario As CLS_USUARIO

        usuario = New CLS_USUARIO
        Try
            tabla = SqlHelper.ExecuteDatatable(SQLSelect, [GLOBAL].CONFIG.CONN_STRING_PASS)
            If Not tabla Is Nothing Then
                If tabla.Rows.Count > 0 Then
                    item = tabla.Rows(0)
                    usuario.ID = item("IDUSUARIO")
                    usuario.m_INICIALES = item("CVEUSU")
                    usuario.m_NOMBRE = item("NOMBRE")
                    usuario.m_LOGIN = item("LOGIN")
                    ' Reverses the Codifica_ applied by Insert and Update.
                    usuario.m_PASS = Funciones.Decodifica_(item("PASS"))
                    ' A null EMAIL or CVECIA becomes an empty string.
                    usuario.m_EMAIL = IIf(IsDBNull(item("EMAIL")), String.Empty, item("EMAIL"))
                    usuario.m_CODIGO = IIf(IsDBNull(item("CVECIA")), String.Empty, item("CVECIA"))
                    usuario.m_PUESTO = (item("CVEPTO"))
                    If Not IsDBNull(item("cveJefe")) Then
                        usuario.m_IdJefe = CInt(item("cveJefe"))
                    End If
                    usuario.m_NIVEL = CInt(item("NIVELUS"))
                    usuario.m_DIAINI = CInt(item("DIAINI"))
                    usuario.m_DIAFIN = CInt(item("DIAFIN"))
                    usuario.m_HORAINI = CDate(item("HORAINI"))
                    usuario.m_HORAFIN = CDate(item("HORAFIN"))
                    usuario.m_DIAS = item("DIAS")
                    ' A null value turns into empty text through ToString, so null or blank gives
                    ' 0; otherwise the trimmed text goes to CInt, e.g. " 1 " gives 1.
                    usuario.m_UseEmail = CInt(IIf(item("useEmail").ToString.Trim.Length = 0, 0, item("useEmail").ToString.Trim))
                    ' A null groupId falls back to group 1.
                    usuario.m_GroupId = IIf(IsDBNull(item("groupId")), 1, item("groupId"))
                    usuario.m_GroupCode = item("GroupCode").ToString.Trim
                    usuario.m_PositionCode = item("PositionCode").ToString.Trim
                    ' m_DIAS is read as a mask: character 1 drives m_LUNES and so on through
                    ' character 7 for m_DOMINGO. A non-blank character sets the flag; a space, or
                    ' a position beyond the string's end where Mid returns "", clears it. E.g. "X
                    ' X" sets only the first and third.
                    usuario.m_LUNES = IIf(Trim(Mid(usuario.m_DIAS, 1, 1)) = String.Empty, False, True)
                    usuario.m_MARTES = IIf(Trim(Mid(usuario.m_DIAS, 2, 1)) = String.Empty, False, True)
                    usuario.m_MIERCOLES = IIf(Trim(Mid(usuario.m_DIAS, 3, 1)) = String.Empty, False, True)
                    usuario.m_JUEVES = IIf(Trim(Mid(usuario.m_DIAS, 4, 1)) = String.Empty, False, True)
                    usuario.m_VIERNES = IIf(Trim(Mid(usuario.m_DIAS, 5, 1)) = String.Empty, False, True)
                    usuario.m_SABADO = IIf(Trim(Mid(usuario.m_DIAS, 6, 1)) = String.Empty, False, True)
                    usuario.m_DOMINGO = IIf(Trim(Mid(usuario.m_DIAS, 7, 1)) = String.Empty, False, True)

                    ' Permissions are loaded only from the first system row whose CLAVESIS equals
                    ' CONFIG.CLAVE_SISTEMA, passing that row's IDUSUARIO and the user's ID. When
                    ' no row matches, m_PERMISOS keeps its default.
                    Dim IS_SISTEMAS As DataTable = Classes.CLS_SISTEMA.GetAllSistemas_()
                    If Not IS_SISTEMAS Is Nothing Then
                        For Each reg As DataRow In IS_SISTEMAS.Rows
                            If reg.Item("CLAVESIS") = [GLOBAL].CONFIG.CLAVE_SISTEMA Then
                                usuario.m_PERMISOS = Classes.CLS_PERMISOS.GetPermisosByUserAndSystem_(reg.Item("IDUSUARIO"), usuario.ID)
                                Exit For
                            End If
                        Next
                    End If

                    Return usuario
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        Catch ex As Exception
            MessageBox.Show("Error al recuperar los usuarios con el mensaje: " & ex.Message & vbCrLf & ex.StackTrace)
        End Try

    End Function

    ''' <summary>
    ''' Returns Nothing when no user has this login or when the lookup fails.
    ''' </summary>
    Public Shared Function GetUser_ByLogin(ByVal login As String) As CLS_USUARIO
        Dim usuario As CLS_USUARIO = Nothing
        Try
            usuario = m_filles_of_("SELECT * FROM USUARIO WHERE LOGIN='" & Replace(login, "'", "''") & "'")
        Catch ex As Exception
            MessageBox.Show("Error al consultar el usuario con el mensaje:" & ex.Message)
        End Try
        Return usuario
    End Function

    ''' <summary>
    ''' Looks the user up by CVEUSU, the same key that Update writes by.
    ''' </summary>
    Public Shared Function GetUser_ByInitials(ByVal Inicial As String) As CLS_USUARIO
        Dim usuario As CLS_USUARIO = Nothing
        Try
            usuario = m_filles_of_("SELECT * FROM USUARIO WHERE CVEUSU='" & Replace(Inicial, "'", "''") & "'")
        Catch ex As Exception
            MessageBox.Show("Error al consultar el usuario con el mensaje: " & ex.Message)
        End Try
        Return usuario
    End Function

    ''' <summary>
    ''' Id is numeric and is concatenated without quotes.
    ''' </summary>
    Public Shared Function GetUser_ById(ByVal Id As Integer) As CLS_USUARIO
        Dim usuario As CLS_USUARIO = Nothing
        Try
            usuario = m_filles_of_("SELECT * FROM USUARIO WHERE IDUSUARIO=" & Id & " ")
        Catch ex As Exception
            MessageBox.Show(String.Format("Error al consultar el usuario con el mensaje: {0}", ex.Message))
        End Try
        Return usuario
    End Function

    ''' <summary>
    ''' Returns the rows affected by the two-statement DELETE batch, e.g. 2 for one group link and
    ''' one user. On failure it shows a message and ends with no Return, which gives 0.
    ''' </summary>
    Public Overrides Function Delete() As Integer
        Dim dInfo As CLS_BookInfo
        Dim dat As DataAccess.CLS_DATA
        Dim query As String
        Dim datatable As New System.Data.DataTable
        dat = New DataAccess.CLS_DATA([GLOBAL].CONFIG.CONN_STRING_PASS)
        Try
            Dim res As Integer
            ' The GruposUsuarios rows are deleted before the USUARIO row within the same batch.
            query = " DELETE GruposUsuarios WHERE IdUsuario=" & m_ID.ToString & " DELETE FROM USUARIO WHERE IDUSUARIO=" & m_ID.ToString & " "
            '//Delet pass.book
            dInfo = (New CLS_Book).GetBook(bookName)
            ' The row is read for the book before the DELETE runs, because afterwards the SELECT
            ' would return nothing to remove.
            If dInfo.Id > 0 Then
                Dim query2 As String = "SELECT * FROM USUARIO WHERE IDUSUARIO=" & m_ID.ToString & " "
                dat.SetDataAdapter_(query2)
                dat.DataAdapter.Fill(datatable)
                ModFunciones.DeleteTabPassBook(datatable, dInfo.HeaderTableName)
            End If

            res = SqlHelper.ExecuteNonQuery(query, [GLOBAL].CONFIG.CONN_STRING_PASS)

            ' Permissions are removed last, keyed by the same m_ID.
            m_PERMISOS.DeleteByUser(m_ID)
            Return res
        Catch ex As Exception
            MessageBox.Show(String.Format("El usuario no pudo ser eliminado.{0}Contacte al administrador.", ex.Message), "Borrar usuario")
        End Try
    End Function

    ''' <summary>
    ''' Resynchronises the book with the whole USUARIO table by passing every row to
    ''' updateTabPassBook. It does nothing when the book is not found.
    ''' </summary>
    Public Sub Update_PassBook()
        Dim dInfo As CLS_BookInfo
        Dim dat As DataAccess.CLS_DATA
        Dim query As String
        Dim datatable As New System.Data.DataTable
        dat = New DataAccess.CLS_DATA([GLOBAL].CONFIG.CONN_STRING_PASS)
        Try
            dInfo = (New CLS_Book).GetBook(bookName)
            If dInfo.Id > 0 Then
                query = "SELECT * FROM USUARIO"
                dat.SetDataAdapter_(query)
                dat.DataAdapter.Fill(datatable)
                ModFunciones.updateTabPassBook(datatable, dInfo.HeaderTableName, dInfo.Id)
            End If
        Catch ex As Exception
            MessageBox.Show("Error al actualizar el Pass.Book. " & ex.Message)
        End Try
    End Sub
End Class
