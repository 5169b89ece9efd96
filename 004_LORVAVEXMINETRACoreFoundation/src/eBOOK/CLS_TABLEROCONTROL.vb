Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA.DataAccess

Namespace eBook
''' <summary>
''' The dashboards (tableros) of a work area: the area's settings (table TABLEROCONTROL), its
''' dashboards (TABLEROS), the levels of its reference structure (TABLERO_NIVELES) and the folder
''' tree of all dashboards (CECCONMAEITE). The work area is a book flagged as work space.
''' </summary>
Public Class CLS_TABLEROCONTROL
    Public Const TABLE_CONTROL As String = "TABLEROCONTROL"
    Public Const TABLE_DASHBOARDS As String = "TABLEROS"
    Public Const TABLE_LEVELS As String = "TABLERO_NIVELES"
    Public Const TABLE_FOLDERS As String = "CECCONMAEITE"

    Private ReadOnly m_WorkSpaceId As Integer

    ''' <summary>
    ''' Loads the settings of work area WorkSpaceId and, with LoadBook, its book.
    ''' </summary>
    Public Sub New(ByVal WorkSpaceId As Integer, ByVal LoadBook As Boolean)
        m_WorkSpaceId = WorkSpaceId
        Dim Settings As DataTable = SqlHelper.ExecuteDatatable(String.Format("SELECT ARCHIVO_CONFIGURACION, ARCHIVO_BASE, PERMITIR_CEROS FROM {0} WHERE ID_AREA = @area", TABLE_CONTROL),
                                                               SystemConnection, New SqlParameter("@area", WorkSpaceId))
        If Settings IsNot Nothing AndAlso Settings.Rows.Count > 0 Then
            Dim Row As DataRow = Settings.Rows(0)
            If Not IsDBNull(Row("ARCHIVO_CONFIGURACION")) Then ARCHIVOCONFIGURACION = CStr(Row("ARCHIVO_CONFIGURACION")).Trim
            If Not IsDBNull(Row("ARCHIVO_BASE")) Then getAreaTrabajo = CInt(Row("ARCHIVO_BASE"))
            If Not IsDBNull(Row("PERMITIR_CEROS")) Then ALLOWZEROS = CBool(Row("PERMITIR_CEROS"))
        End If
        WorkSpace = New WorkSpaceInfo With {.Id = WorkSpaceId}
        If LoadBook Then
            Dim Book As EntityObjects.CLS_BookInfo = New DataLayer.CLS_Conf_Bloq(SystemConnection).GetBook(WorkSpaceId)
            If Book.Id > 0 Then WorkSpace.Book = New BookTables With {.TAB_ENC = DataLayer.CLS_MAESTRA.HeaderTableOf(Book), .TAB_DET = DataLayer.CLS_MAESTRA.DetailTableOf(Book)}
        End If
    End Sub

    ''' <summary>
    ''' The table that holds the reference configuration of the area ("" when it has none).
    ''' </summary>
    Public ReadOnly Property ARCHIVOCONFIGURACION As String = String.Empty

    ''' <summary>
    ''' Whether the area's dashboards show the references whose amounts are zero.
    ''' </summary>
    Public ReadOnly Property ALLOWZEROS As Boolean

    ''' <summary>
    ''' The base file (ARCHIVO_BASE of TALD015) of the area's headings; 0 when it has none.
    ''' </summary>
    Public ReadOnly Property getAreaTrabajo As Integer

    ''' <summary>
    ''' The work area and, when it was loaded, the tables of its book.
    ''' </summary>
    Public ReadOnly Property WorkSpace As WorkSpaceInfo

    Public Class WorkSpaceInfo
        Public Property Id As Integer
        Public Property Book As New BookTables
    End Class

    Public Class BookTables
        Public Property TAB_ENC As String = String.Empty
        Public Property TAB_DET As String = String.Empty
    End Class

    ''' <summary>
    ''' Stores whether the area's dashboards show zero amounts.
    ''' </summary>
    Public Sub update_AllowZeros(ByVal AllowZeros As Boolean)
        SqlHelper.ExecuteNonQuery(String.Format("UPDATE {0} SET PERMITIR_CEROS = @zeros WHERE ID_AREA = @area", TABLE_CONTROL), SystemConnection,
                                  New SqlParameter("@zeros", AllowZeros), New SqlParameter("@area", m_WorkSpaceId))
        _ALLOWZEROS = AllowZeros
    End Sub

    ''' <summary>
    ''' The levels of the area's reference structure, in order: nombre_campo, tipo (NIVEL for a
    ''' level), cadena_validar (the check string that follows a level) and prioridad (its ORDEN).
    ''' </summary>
    Public Function GetNiveles() As DataTable
        Return SqlHelper.ExecuteDatatable(String.Format("SELECT nombre_campo, tipo, cadena_validar, ORDEN AS prioridad FROM {0} WHERE ID_AREA = @area ORDER BY ORDEN", TABLE_LEVELS), SystemConnection,
                                          New SqlParameter("@area", m_WorkSpaceId))
    End Function

    ''' <summary>
    ''' The dashboards of the area: NOMBRE and TABLERO (its title).
    ''' </summary>
    Public Function GetAyudaTableros() As DataTable
        Return SqlHelper.ExecuteDatatable(String.Format("SELECT NOMBRE, TABLERO FROM {0} WHERE ID_AREA = @area ORDER BY NOMBRE", TABLE_DASHBOARDS), SystemConnection,
                                          New SqlParameter("@area", m_WorkSpaceId))
    End Function

    ''' <summary>
    ''' The dashboards that read configuration table ConfigFile: NOMBRE and TABLERO.
    ''' </summary>
    Public Shared Function FindbyConfigFile(ByVal ConfigFile As String) As DataTable
        Return SqlHelper.ExecuteDatatable(String.Format("SELECT NOMBRE, TABLERO FROM {0} WHERE ARCHIVO_CONFIGURACION = @file ORDER BY NOMBRE", TABLE_DASHBOARDS), SystemConnection,
                                          New SqlParameter("@file", If(ConfigFile, String.Empty).Trim))
    End Function

    ''' <summary>
    ''' The whole tree of dashboards and folders: CECCONKEY (key), CECFALTEM (parent key, 0 at the
    ''' root), CECACCTOD (caption) and CECFALIND ("S" for a folder).
    ''' </summary>
    Public Shared Function getAllTablerosandFolders() As DataTable
        Return SqlHelper.ExecuteDatatable(String.Format("SELECT CECCONKEY, CECFALTEM, CECACCTOD, CECFALIND FROM {0}", TABLE_FOLDERS), SystemConnection)
    End Function

    Private Shared ReadOnly Property SystemConnection As String
        Get
            Return LORVAVEX.EVRERA.[GLOBAL].CONFIG.SystemConnectionString
        End Get
    End Property
End Class
End Namespace
