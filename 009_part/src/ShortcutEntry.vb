Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA.DataAccess

''' <summary>
''' A shortcut of the user's shortcut bar (table ACCESOS_DIRECTOS of the Welravia database): it
''' runs a menu option (its MENU_ID, an entry of NIVMEN00) or, without one, starts a file.
''' </summary>
Public Class ShortcutEntry

#Region "  Propiedades de miembros "

    ''' <summary>
    ''' Save inserts when this is 0 or less and otherwise updates the row with this OPTION_ID;
    ''' DeleteNavBarItem deletes by it.
    ''' </summary>
    Private _iconoId As Integer
    ''' <summary>
    ''' Each string setter turns Nothing into String.Empty, so the getters and the parameters of
    ''' Save never hold Nothing.
    ''' </summary>
    Private _caption As String = String.Empty
    Private _hint As String = String.Empty
    Private _shortDescription As String = String.Empty
    Private _longDescription As String = String.Empty
    ''' <summary>
    ''' Save overwrites _userNumber and _userid from the signed-in user, so values set through
    ''' SetUserNumber and SetUserid are not what gets stored.
    ''' </summary>
    Private _userNumber As String = String.Empty
    Private _menuOptionID As Integer
    Private _userid As Integer
    Private _executeFile As String = String.Empty

#End Region

#Region "  Propiedades públicas "

    ''' <summary>
    ''' The shortcut's id (OPTION_ID); 0 until it is saved.
    ''' </summary>
    Public Function GetIconoId() As Integer
        Return Me._iconoId
    End Function

    Public Sub SetIconoId(ByVal value As Integer)
        Me._iconoId = value
    End Sub

    ''' <summary>
    ''' Read-only alias of the caption, the same value GetCaption gives.
    ''' </summary>
    Public ReadOnly Property Name As String
        Get
            Return Me._caption
        End Get
    End Property

    Public Function GetCaption() As String
        Return Me._caption
    End Function

    Public Sub SetCaption(ByVal value As String)
        Me._caption = If(value, String.Empty)
    End Sub

    Public Function GetHint() As String
        Return Me._hint
    End Function

    Public Sub SetHint(ByVal value As String)
        Me._hint = If(value, String.Empty)
    End Sub

    Public Function GetShortDescription() As String
        Return Me._shortDescription
    End Function

    Public Sub SetShortDescription(ByVal value As String)
        Me._shortDescription = If(value, String.Empty)
    End Sub

    Public Function GetLongDescription() As String
        Return Me._longDescription
    End Function

    Public Sub SetLongDescription(ByVal value As String)
        Me._longDescription = If(value, String.Empty)
    End Sub

    Public Function GetUserNumber() As String
        Return Me._userNumber
    End Function

    Public Sub SetUserNumber(ByVal value As String)
        Me._userNumber = If(value, String.Empty)
    End Sub

    ''' <summary>
    ''' The menu entry the shortcut runs; 0 when it starts GetExecuteFile instead.
    ''' </summary>
    Public Function GetMenuOptionID() As Integer
        Return Me._menuOptionID
    End Function

    Public Sub SetMenuOptionID(ByVal value As Integer)
        Me._menuOptionID = value
    End Sub

    Public Function GetUserid() As Integer
        Return Me._userid
    End Function

    Public Sub SetUserid(ByVal value As Integer)
        Me._userid = value
    End Sub

    Public Function GetExecuteFile() As String
        Return Me._executeFile
    End Function

    Public Sub SetExecuteFile(ByVal value As String)
        Me._executeFile = If(value, String.Empty)
    End Sub

    ''' <summary>
    ''' The icon of the file the shortcut starts, or Nothing when there is no such file.
    ''' </summary>
    Public Function GetImage() As Image
        ' A blank path, or a path to no existing file, gives Nothing before any icon is read; this
        ' covers shortcuts that run a menu option and are saved with an empty path.
        If String.IsNullOrWhiteSpace(Me._executeFile) OrElse Not IO.File.Exists(Me._executeFile) Then Return Nothing
        Try
            ' The icon is disposed when the Using block ends; ToBitmap makes a separate bitmap, so
            ' the returned image stays usable.
            Using fileIcon As Icon = Icon.ExtractAssociatedIcon(Me._executeFile)
                Return If(fileIcon Is Nothing, Nothing, fileIcon.ToBitmap())
            End Using
        Catch ex As ArgumentException
            Return Nothing
        End Try
    End Function

#End Region

#Region "  Métodos Públicos "

    ''' <summary>
    ''' The shortcuts of the user Login, in the order they were made.
    ''' </summary>
    Public Shared Function GetShortcut(ByVal Login As String) As DataTable
        ' Gives rows, not ShortcutEntry objects. The columns are the fields of the class, with
        ' OPTION_ID being the id of SetIconoId.
        Return SqlHelper.ExecuteDatatable("SELECT OPTION_ID, CAPTION, HINT, SHORT_DESC, LARGE_DESC, USER_NUMBER, MENU_ID, USER_ID, EXEC_FILE FROM ACCESOS_DIRECTOS WHERE LOGIN = @LOGIN ORDER BY OPTION_ID",
                                          ConnectionString(), New SqlParameter("@LOGIN", Login))
    End Function

    ''' <summary>
    ''' Stores the shortcut as the signed-in user's: a new one gets its id, one already stored is
    ''' changed. Gives the id.
    ''' </summary>
    Public Function Save() As Integer
        ' A user must be signed in, because gUsuario supplies the login, id and initials stored
        ' with the shortcut.
        Dim user = LORVAVEX.EVRERA.GLOBAL.gUsuario
        Me._userid = user.ID
        Me._userNumber = If(user.Iniciales, String.Empty)
        ' One parameter array serves both statements, and @OPTION_ID is read only by the UPDATE.
        ' MENU_ID is written as NULL when the menu id is 0 or less: a file shortcut stores NULL,
        ' and menu id 7 stores 7.
        Dim parameters As SqlParameter() = {New SqlParameter("@LOGIN", user.Login), New SqlParameter("@CAPTION", Me._caption), New SqlParameter("@HINT", Me._hint),
                                            New SqlParameter("@SHORT_DESC", Me._shortDescription), New SqlParameter("@LARGE_DESC", Me._longDescription),
                                            New SqlParameter("@USER_NUMBER", Me._userNumber), New SqlParameter("@MENU_ID", If(Me._menuOptionID > 0, CObj(Me._menuOptionID), DBNull.Value)),
                                            New SqlParameter("@USER_ID", Me._userid), New SqlParameter("@EXEC_FILE", Me._executeFile), New SqlParameter("@OPTION_ID", Me._iconoId)}
        If Me._iconoId > 0 Then
            SqlHelper.ExecuteNonQuery("UPDATE ACCESOS_DIRECTOS SET LOGIN = @LOGIN, CAPTION = @CAPTION, HINT = @HINT, SHORT_DESC = @SHORT_DESC, LARGE_DESC = @LARGE_DESC, " &
                                      "USER_NUMBER = @USER_NUMBER, MENU_ID = @MENU_ID, USER_ID = @USER_ID, EXEC_FILE = @EXEC_FILE WHERE OPTION_ID = @OPTION_ID", ConnectionString(), parameters)
        Else
            ' The INSERT and SCOPE_IDENTITY run in one batch, so the id read is the one of this
            ' insert. It is kept in _iconoId so a second Save updates that row instead of adding
            ' another.
            Me._iconoId = CInt(SqlHelper.ExecuteScalar("INSERT INTO ACCESOS_DIRECTOS (LOGIN, CAPTION, HINT, SHORT_DESC, LARGE_DESC, USER_NUMBER, MENU_ID, USER_ID, EXEC_FILE) " &
                                                       "VALUES (@LOGIN, @CAPTION, @HINT, @SHORT_DESC, @LARGE_DESC, @USER_NUMBER, @MENU_ID, @USER_ID, @EXEC_FILE); SELECT CAST(SCOPE_IDENTITY() AS INT)",
                                                       ConnectionString(), parameters))
        End If
        ' Both branches give the id: the existing one after an update, the new one after an
        ' insert.
        Return Me._iconoId
    End Function

    ''' <summary>
    ''' Deletes the stored shortcut.
    ''' </summary>
    Public Sub DeleteNavBarItem()
        ' The row is matched by OPTION_ID alone, and the object's fields, its id included, are
        ' left as they were.
        SqlHelper.ExecuteNonQuery("DELETE FROM ACCESOS_DIRECTOS WHERE OPTION_ID = @OPTION_ID", ConnectionString(), New SqlParameter("@OPTION_ID", Me._iconoId))
    End Sub

#End Region

#Region "  Métodos privados "

    ''' <summary>
    ''' This is read on every call, so after GLOBAL.CONFIG is replaced, as TrainingForm does,
    ''' shortcuts are read and written in the new project's Welravia database.
    ''' </summary>
    Private Shared Function ConnectionString() As String
        Return LORVAVEX.EVRERA.GLOBAL.CONFIG.WelraviaConnectionString
    End Function

#End Region

End Class
