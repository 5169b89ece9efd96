' Saves position records and keeps a book's header table in step with them. Insert and Update
' build SQL text by joining fixed fragments with the record's fields, run it on the global
' connection string, and then look up the book named in the constructor. When that book exists,
' they load the matching rows into a DataTable and pass it to the inherited insertTabPuessBook or
' updateTabPuessBook, then refresh permissions through m_PERMISOS. GetInfo reads one row back into
' a new instance and fills defaults for null columns. Errors are shown in a message box and not
' rethrown.
Imports LORVAVEX.EVRERA.Classes
Imports LORVAVEX.MINETRA.CoreFoundation.eBook
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
<Serializable()> _
Public NotInheritable Class CLS_POSITION
    Inherits CLS_PUESTO

    ''' <summary>
    ''' Set once by the constructor and read by Insert, Update and Delete to pick the book whose
    ''' header table is kept in step.
    ''' </summary>
    Private bookName As String

    Sub New()
        bookName = s(3536)
    End Sub

#Region "INSERT UPDATE"

    Public Overrides Function Insert() As Integer
        Dim sqlCommand As String
        Dim result As Integer
        Dim dtHeaderTab As New DataTable
        Dim dtTemp As New LORVAVEX.EVRERA.DataAccess.CLS_DATA(LORVAVEX.EVRERA.GLOBAL.CONFIG.CONN_STRING_PASS)

        Try
            ' ExecuteScalar's first value is taken as the new record's id. Each single quote in a
            ' text value is doubled, so O'Neil is sent as O''Neil and the literal is not ended
            ' early. Times here use ToShortTimeString, while Update formats them with a pattern.
            Dim Esc As Integer = _
            LORVAVEX.EVRERA.DataAccess.SqlHelper.ExecuteScalar(s(3537) & _
            Replace(Me.Clave, "'", "''") & s(3538) & _
            Replace(Me.Descripcion, "'", "''") & s(3539) & _
            m_NIVEL.ToString & s(3540) & _
            m_DIAINI.ToString & s(3540) & _
            m_DIAFIN.ToString & s(3572) & _
            Replace(m_DIAS, "'", "''") & s(3538) & _
            m_HORAINI.ToShortTimeString & s(3538) & _
            m_HORAFIN.ToShortTimeString & s(3541), _
            LORVAVEX.EVRERA.GLOBAL.CONFIG.CONN_STRING_PASS)
            result = Esc
            Dim dt As CLS_BookInfo = New BusinessLayer.CLS_Book().GetBook(bookName)
            ' The book header is written only when the book exists (Id > 0) and the insert
            ' returned a positive id. Because And does not short-circuit, both sides are always
            ' evaluated.
            If dt.Id > 0 And result > 0 Then
                sqlCommand = s(3542) & CStr(result) & s(3543)
                dtTemp.SetDataAdapter_(sqlCommand)
                dtTemp.DataAdapter.Fill(dtHeaderTab)
                insertTabPuessBook(dtHeaderTab, dt.HeaderTableName, dt.Id)
            End If
            ' This call runs whatever the id is, so an id of 0 still reaches SetPermisosPuesto_.
            m_PERMISOS.SetPermisosPuesto_(result)
            Return result
        Catch ex As Exception
            MessageBox.Show(s(3544) & ex.Message)
            Return 0
        End Try
    End Function

    Public Overrides Function Update() As Integer
        Dim sqlCommand As String
        Dim result As Integer
        Dim dtHeaderTab As New DataTable
        Dim dtTemp As New LORVAVEX.EVRERA.DataAccess.CLS_DATA(LORVAVEX.EVRERA.GLOBAL.CONFIG.CONN_STRING_PASS)

        Try
            ' ExecuteNonQuery returns the affected row count, and that count becomes the return
            ' value. The row is matched by Clave, so Clave itself is not changed by this
            ' statement.
            Dim Esc As Integer = _
            LORVAVEX.EVRERA.DataAccess.SqlHelper.ExecuteNonQuery(s(3545) & _
            Replace(Me.Descripcion, "'", "''") & s(3546) & _
            m_NIVEL.ToString & s(3547) & _
            m_DIAINI.ToString & s(3548) & _
            m_DIAFIN.ToString & s(3549) & _
            Replace(m_DIAS, "'", "''") & s(3550) & _
            Format(m_HORAINI, s(3551)) & s(3552) & _
            Format(m_HORAFIN, s(3551)) & s(3553) & _
            Replace(Me.Clave, "'", "''") & s(3554), _
            LORVAVEX.EVRERA.GLOBAL.CONFIG.CONN_STRING_PASS)
            result = Esc
            Dim dt As CLS_BookInfo = New BusinessLayer.CLS_Book().GetBook(bookName)
            ' Unlike Insert, the sync here does not depend on the result, and header rows are
            ' found by Clave.
            If dt.Id > 0 Then
                sqlCommand = s(3555) & Replace(Me.Clave, "'", "''") & s(3556)
                dtTemp.SetDataAdapter_(sqlCommand)
                dtTemp.DataAdapter.Fill(dtHeaderTab)
                updateTabPuessBook(dtHeaderTab, dt.HeaderTableName, dt.Id)
            End If
            ' Permissions are keyed by Me.ID, so ID must already be set on this instance, for
            ' example by GetInfo.
            m_PERMISOS.SetPermisosPuesto_(Me.ID)
            Return result
        Catch ex As Exception
            MessageBox.Show(s(3557) & ex.Message)
            Return 0
        End Try
    End Function
#End Region


    Public Overloads Shared Function GetInfo(ByVal Clave As String) As CLS_POSITION
        Dim sqlCommand As String
        sqlCommand = s(3558)
        sqlCommand &= Replace(Clave, "'", "''") & s(3556)
        Return GetInfo(sqlCommand, True)
    End Function

    ''' <summary>
    ''' Returns Nothing when the table is Nothing, when it has no rows, or after an exception has
    ''' been shown. Only the first row is read.
    ''' </summary>
    Private Overloads Shared Function GetInfo(ByVal sqlCommand As String, ByVal isQuery As Boolean) As CLS_POSITION

        Dim position As New CLS_POSITION
        Dim drow As DataRow
        Dim dtable As DataTable
        Try
            dtable = LORVAVEX.EVRERA.DataAccess.SqlHelper.ExecuteDatatable(sqlCommand, LORVAVEX.EVRERA.GLOBAL.CONFIG.CONN_STRING_PASS)
            If dtable Is Nothing Then Return Nothing
            If dtable.Rows.Count > 0 Then
                drow = dtable.Rows(0)
                position.ID = drow(s(3559))
                position.Clave = drow(s(3560))
                position.Descripcion = drow(s(3561))
                ' When a column is null, it gets a default: level 99, start day 1, end day 31.
                position.m_NIVEL = IIf(IsDBNull(drow(s(3562))), 99, drow(s(3562)))
                position.m_DIAINI = IIf(IsDBNull(drow(s(3563))), 1, drow(s(3563)))
                position.m_DIAFIN = IIf(IsDBNull(drow(s(3616))), 31, drow(s(3616)))
                position.m_HORAINI = IIf(IsDBNull(drow(s(3564))), s(3565), drow(s(3564)))
                position.m_HORAFIN = IIf(IsDBNull(drow(s(3566))), s(3565), drow(s(3566)))
                position.m_DIAS = IIf(IsDBNull(drow(s(3567))), s(3568), drow(s(3567)))
                ' Each of the seven characters of m_DIAS sets one flag, in order from m_LUNES to
                ' m_DOMINGO, and a non-blank character means true. For "L M", m_LUNES and
                ' m_MIERCOLES are true and m_MARTES is false. Positions past the end make Mid
                ' return empty, so a short string leaves the later flags false.
                position.m_LUNES = IIf(Trim(Mid(position.m_DIAS, 1, 1)) = String.Empty, False, True)
                position.m_MARTES = IIf(Trim(Mid(position.m_DIAS, 2, 1)) = String.Empty, False, True)
                position.m_MIERCOLES = IIf(Trim(Mid(position.m_DIAS, 3, 1)) = String.Empty, False, True)
                position.m_JUEVES = IIf(Trim(Mid(position.m_DIAS, 4, 1)) = String.Empty, False, True)
                position.m_VIERNES = IIf(Trim(Mid(position.m_DIAS, 5, 1)) = String.Empty, False, True)
                position.m_SABADO = IIf(Trim(Mid(position.m_DIAS, 6, 1)) = String.Empty, False, True)
                position.m_DOMINGO = IIf(Trim(Mid(position.m_DIAS, 7, 1)) = String.Empty, False, True)
                Return position
            Else
                Return Nothing
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format(s(3569), ex.Message))
        End Try
        Return Nothing

    End Function

    ''' <summary>
    ''' Fills a table from a fixed query that uses no Clave, and passes it to updateTabPuessBook
    ''' when the book exists. Failures are shown in a message box.
    ''' </summary>
    Public Overloads Sub Delete()

        Dim sqlCommand As String

        Dim dtHeaderTab As New DataTable
        Dim dtTemp As New LORVAVEX.EVRERA.DataAccess.CLS_DATA(LORVAVEX.EVRERA.GLOBAL.CONFIG.CONN_STRING_PASS)
        Try

            Dim dt As CLS_BookInfo = New BusinessLayer.CLS_Book().GetBook(bookName)
            If dt.Id > 0 Then
                sqlCommand = s(3570)
                dtTemp.SetDataAdapter_(sqlCommand)
                dtTemp.DataAdapter.Fill(dtHeaderTab)
                updateTabPuessBook(dtHeaderTab, dt.HeaderTableName, dt.Id)
            End If

        Catch ex As Exception
            MessageBox.Show(String.Format(s(3571), ex.Message))
        End Try

    End Sub

End Class
