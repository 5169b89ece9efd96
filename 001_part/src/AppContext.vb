Imports LORVAVEX.EVRERA.DataAccess

''' <summary>
''' What the program's windows share while it runs: the signed-in user and the data accessors on
''' the project's system (eBook) database.
''' </summary>
Public Module AppContext

    Private _SecondaryAccessor As CLS_SQL_DATA
    Private _SecondaryConnection As String

    ''' <summary>
    ''' The signed-in user (GLOBAL.gUsuario); Nothing until a user signs in.
    ''' </summary>
    Public ReadOnly Property UserProfile As LORVAVEX.EVRERA.Classes.CLS_USUARIO
        Get
            Return LORVAVEX.EVRERA.[GLOBAL].gUsuario
        End Get
    End Property

    ''' <summary>
    ''' An accessor on the system database of the configuration in force (GLOBAL.CONFIG); a new one
    ''' is made when that configuration's connection string changes.
    ''' </summary>
    Public ReadOnly Property SecondaryAccessor As CLS_SQL_DATA
        Get
            If LORVAVEX.EVRERA.[GLOBAL].CONFIG Is Nothing Then Throw New InvalidOperationException("No se ha leído la configuración del proyecto.")
            Dim connection As String = LORVAVEX.EVRERA.[GLOBAL].CONFIG.SystemConnectionString
            If _SecondaryAccessor Is Nothing OrElse Not String.Equals(connection, _SecondaryConnection) Then
                _SecondaryAccessor = New CLS_SQL_DATA(connection)
                _SecondaryConnection = connection
            End If
            Return _SecondaryAccessor
        End Get
    End Property

    ''' <summary>
    ''' The accessor of the table a window edits; the window sets it before use.
    ''' </summary>
    Public Property DataAccessor As CLS_DATA

End Module
