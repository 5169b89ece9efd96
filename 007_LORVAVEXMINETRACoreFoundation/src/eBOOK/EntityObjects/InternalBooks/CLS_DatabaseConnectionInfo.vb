' Carries the settings for one database connection tied to a program and a section of that
' program: the engine type, server, database and credentials, plus an integer id. The nested
' FieldName class gives the string keys for each stored value.
Namespace eBook.EntityObjects.InternalBooks
    ''' <summary>
    ''' Información de una conexión a base de datos
    ''' </summary>
    Public Class CLS_DatabaseConnectionInfo

        ''' <summary>
        ''' The key for Id is "num_doc", not a name derived from the property.
        ''' </summary>
        Public Class FieldName
            Public Const Id As String = "num_doc"
            Public Const ProgramName As String = "eProgramName"
            Public Const ProgramSectionName As String = "eProgramSectionName"
            Public Const DatabaseType As String = "eDatabaseType"
            Public Const Server As String = "eServer"
            Public Const Database As String = "eDatabase"
            Public Const UserName As String = "eUserName"
            Public Const Password As String = "ePassword"
        End Class

        ''' <summary>
        ''' Tipo de motor de base de datos(Solo esta disponible SQL por ahora)
        ''' </summary>
        Public Enum eDatabaseType
            ''' <summary>
            ''' SQL is the only member, with the implicit value 0, so a new instance already has
            ''' DatabaseType = SQL.
            ''' </summary>
            SQL
        End Enum

        ''' <summary>
        ''' Every string starts as String.Empty, so code reading a fresh instance gets empty text
        ''' rather than Nothing. Id stays 0.
        ''' </summary>
        Public Sub New()
            Me.ProgramName = String.Empty
            Me.ProgramSectionName = String.Empty
            Me.Server = String.Empty
            Me.Database = String.Empty
            Me.UserName = String.Empty
            Me.Password = String.Empty
        End Sub

        Public Property Id As Integer
        Public Property ProgramName As String
        Public Property ProgramSectionName As String
        Public Property DatabaseType As eDatabaseType
        Public Property Server As String
        Public Property Database As String
        Public Property UserName As String
        Public Property Password As String

    End Class

End Namespace
