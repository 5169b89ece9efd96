Imports LORVAVEX.EVRERA.BusinessLayer

''' <summary>
''' Process-wide state shared by every part: the open project's configuration, the DbMinetra
''' (corporate) configuration and the signed-in user.
''' </summary>
Public Module [GLOBAL]

    ''' <summary>
    ''' Nothing until the program reads or builds the project's configuration.
    ''' </summary>
    Public CONFIG As CLS_Config99

    ''' <summary>
    ''' Settings of the corporate DbMinetra database, file "ConfigCorp"; Read loads them.
    ''' </summary>
    Public CONFIG_CORP As New CLS_ConfigCorp("ConfigCorp")

    ''' <summary>
    ''' Nothing until a user signs in.
    ''' </summary>
    Public gUsuario As Classes.CLS_USUARIO

    ''' <summary>
    ''' Set to SI by the start-up code once the DbMinetra connection has been checked; the data
    ''' layers that need it do nothing while it is NO.
    ''' </summary>
    Public ConnectionExistsDbMinetra As CLS_ENUMERATORS.eBoolean = CLS_ENUMERATORS.eBoolean.NO

    ''' <summary>
    ''' Makes the client configuration come from DbMinetra instead of the project database.
    ''' </summary>
    Public LoadFromDbMinetra As Boolean = False

    ''' <summary>
    ''' Name of the satellite product running in this process, written to the log.
    ''' </summary>
    Public SateliteProductName As String = String.Empty

    ''' <summary>
    ''' Makes the shell use the old password dialog (Funciones.ChPass_).
    ''' </summary>
    Public ForceUseOldEncrypt As Boolean = False

    ''' <summary>
    ''' Skin and culture of the user's windows; Apply puts them in force.
    ''' </summary>
    Public Customization As New Global.LORVAVEX.CLS_Customization

    Public Const MDI_FORM_CAPTION As String = "Welravia"

    ''' <summary>
    ''' Values of the spreadsheet import mapping grid: DB_CAT_VAL marks a column taken into the
    ''' import, DB_TEXT_VAL and DB_DATE_VAL the data types that are validated, and DB_ERROR is what
    ''' a failed validation returns.
    ''' </summary>
    Public Const DB_CAT_VAL As String = "Modificado"
    Public Const DB_TEXT_VAL As String = "Numérico"
    Public Const DB_DATE_VAL As String = "Fecha"
    Public Const DB_ERROR As String = "Error"

End Module
