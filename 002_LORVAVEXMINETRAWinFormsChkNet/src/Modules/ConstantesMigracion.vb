''' <summary>
''' Steps (StepCustom), table names and messages of the project migration of
''' MigrateProjectsXtraUserControl.
''' </summary>
Public Module ConstantesMigracion
    ''' <summary>
    ''' Holds the strings that the project migration uses: the step names passed through its
    ''' progress callback, the project table name, the status labels shown for each project, and the
    ''' user messages, several of which are format strings.
    ''' </summary>
    Public Const DTB_PROJECT As String = "Projects"
    ''' <summary>
    ''' The default version text is a four-part dotted string, a form that System.Version.Parse
    ''' accepts.
    ''' </summary>
    Public Const VERSION_DEFAULT As String = "1.0.0.0"

    ''' <summary>
    ''' Steps are matched as plain strings, so senders and receivers should both use these constants
    ''' instead of literals, or a changed value stops matching.
    ''' </summary>
    Public Const STEP_GET As String = "STEP_GET"
    Public Const STEP_LOCAL_PROJECTS As String = "STEP_LOCAL_PROJECTS"
    Public Const STEP_NO_PROJECTS As String = "STEP_NO_PROJECTS"
    Public Const STEP_CLEAR_PROJECTS As String = "STEP_CLEAR_PROJECTS"
    Public Const STEP_FIN As String = "STEP_FIN"
    Public Const STEP_CANCEL As String = "STEP_CANCEL"
    Public Const STEP_ERROR_GET_PROJECTS As String = "STEP_ERROR_GET_PROJECTS"
    Public Const STEP_PROJECT_RESPONSE As String = "STEP_PROJECT_RESPONSE"
    Public Const STEP_PROJECT_RESPONSE_IMPORT As String = "STEP_PROJECT_RESPONSE_IMPORT"

    ''' <summary>
    ''' These labels tell a project that is new to the local database apart from one that already
    ''' exists there.
    ''' </summary>
    Public Const STATUS_PROJECT_NEW As String = "Nuevo"
    Public Const STATUS_PROJECT_EXIST As String = "Existente"
    Public Const STATUS_LOADDB_FILES As String = "Cargando los proyectos de la base de datos..."

    Public Const STEP_CANCEL_MESSAGE As String = "Se canceló la descarga de los proyectos."
    Public Const SHOW_MESSAGE_NO_PRJOECTS As String = "No hay proyectos para descargar."
    Public Const SHOW_MESSAGE_CLEAR_PROJECTS As String = "No hay proyectos para importar."
    ''' <summary>
    ''' Each string that contains {0} expects one argument, for example an exception message.
    ''' Passing none to String.Format throws FormatException.
    ''' </summary>
    Public Const SHOW_MESSAGE_ERROR_IMPORT_PROJECTS As String = "Error al importar los proyectos. ({0})"
    Public Const SHOW_MESSAGE_ERROR_IMPORT_PROJECT As String = "Error al importar el proyecto. ({0})"
    Public Const ERROR_SHOW_MESSAGE_SHOW_PROJECTS As String = "Error al mostrar los proyectos. ({0})"
    Public Const MESSAGE_INFO_UPLOAD As String = "Cargando proyectos"
    ''' <summary>{0} project number, {1} number of projects.</summary>
    Public Const MESSAGE_PROCESS As String = "Procesando el proyecto {0} de {1}"
    ''' <summary>{0} project name, {1} project number, {2} number of projects.</summary>
    Public Const MESSAGE_INFO_DOWNLOAD_PROJECTS As String = "Descargando el proyecto {0} ({1} de {2})"
    Public Const MESSAGE_ERROR_GET_INFO As String = "Error al obtener la información de los proyectos. ({0})"
    Public Const MESSAGE_GET_PROJECTS As String = "Error al obtener los proyectos. ({0})"
    Public Const MESSAGE_IMPORT_OK As String = "Los proyectos se importaron correctamente."
    Public Const MESSAGE_LOGIN_AGAIN As String = "Debe iniciar sesión de nuevo para ver los proyectos importados."
End Module
