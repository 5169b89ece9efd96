Namespace eBook
''' <summary>
''' Error texts of the book layer; {0} takes the message of the error that caused them.
''' </summary>
Public NotInheritable Class Log_Messages
    ''' <summary>
    ''' The private constructor, together with NotInheritable, means the class cannot be created or
    ''' derived from; it only holds constants.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' These first four texts have no placeholder and are complete messages. Passing them through
    ''' String.Format leaves them unchanged.
    ''' </summary>
    Public Const ERR_INCOMPLETE_DATA As String = "Los datos del libro están incompletos."
    Public Const ERR_NO_OBJECT As String = "No se recibió un objeto válido."
    Public Const ERR_BOOKID_NOTFOUND As String = "El libro no tiene un identificador válido."
    Public Const ERR_CREATING_BOOK_TABLES As String = "No se pudieron crear las tablas del libro."
    ''' <summary>
    ''' Being Const, each text is compiled into the calling assemblies, so changing one takes effect
    ''' only after those callers are rebuilt.
    ''' </summary>
    Public Const ERR_REGISTER_BLOQ As String = "No se pudo registrar el libro. {0}"
    Public Const ERR_GETFILENAME_ATTACH As String = "No se pudo obtener el nombre del archivo del modelo. {0}"
    Public Const ERR_CREATING_REGISTER_TABLES As String = "No se pudieron crear las tablas de registro del libro. {0}"
    Public Const ERR_GETBOOKNAME As String = "No se pudo obtener el nombre del libro. {0}"
    Public Const ERR_GETTING_FIXEDFIELDS As String = "No se pudieron obtener los campos fijos. {0}"
    Public Const ERR_VERIFYING_MODULE_STRU As String = "No se pudo verificar la estructura del libro. {0}"
    Public Const ERR_CREATING_MODULE As String = "No se pudo crear el libro. {0}"
    Public Const ERR_VERIFYING_DEFAULTBOOKHELPS As String = "No se pudieron verificar las ayudas de los libros por defecto. {0}"
    Public Const FIND_EXTERNAL_OBJ As String = "No se pudo obtener el libro externo. {0}"
End Class
End Namespace
