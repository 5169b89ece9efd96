' Holds one integrator configuration: its identifying text, display and schedule flags, add, edit
' and delete process ids, and its lists of pages and subsets. The nested FieldNames class maps
' each scalar property to its stored field name; most names match the property, but Id maps to
' "NUM_DOC". The nested Permissions class supplies a system code and an enum of permission kinds
' whose Description attributes carry the Spanish display text. RefreshDataTime is the only
' property with logic, and it keeps its value within a fixed range.
Imports System.ComponentModel

Namespace eBOOK.EntityObjects.InternalBooks
Partial Public Class CLS_IntegratorConfig_Info

    Public Class Permissions
        ''' <summary>
        ''' SystemCode and SystemName hold the same text.
        ''' </summary>
        Public Const SystemCode As String = "INTEGRADOR"
        Public Const SystemName As String = "INTEGRADOR"

        ''' <summary>
        ''' Permisos para agregar, editar o borrar
        ''' </summary>
        Enum ePermissions
            <Description("Agregar")> AGREGAR
            <Description("Editar")> EDITAR
            <Description("Borrar")> BORRAR
            <Description("Solo lectura")> SOLO_LECTURA
            <Description("Exportar Excel")> EXPORTAR_EXCEL

        End Enum
    End Class

    Public Class FieldNames
        Public Const Id As String = "NUM_DOC"
        Public Const Key As String = "Key"
        Public Const Name As String = "Name"
        Public Const Description As String = "Description"
        Public Const ShowEmailButton As String = "ShowEmailButton"
        Public Const SummaryTypeNum As String = "SummaryTypeNum"
        Public Const UseSchedule As String = "UseSchedule"
        Public Const BookName As String = "BookName"
        Public Const ViewKey As String = "ViewKey"
        Public Const ScheduleKey As String = "ScheduleKey"
        Public Const AddProcessId As String = "AddProcessId"
        Public Const EditProcessId As String = "EditProcessId"
        Public Const DeleteProcessId As String = "DeleteProcessId"
        Public Const RefreshDataTime As String = "RefreshDataTime"
        Public Const AllowUsercustomization As String = "AllowUsercustomization"
    End Class

    Public Property Id As Integer
    Public Property Key As String
    Public Property Name As String
    Public Property Description As String
    Public Property ShowEmailButton As Boolean
    Public Property SummaryTypeNum As Boolean
    Public Property UseSchedule As Boolean
    Public Property BookName As String

    Public Property ViewKey As String
    Public Property ScheduleKey As String
    Public Property AddProcessId As Integer
    Public Property EditProcessId As Integer
    Public Property DeleteProcessId As Integer

    ''' <summary>
    ''' Indica si se le brinda a la estación la opción de personalizar el perfil
    ''' </summary>
    Public Property AllowUsercustomization As Boolean
    ''' <summary>
    ''' Pages and Subsets have no initializer, so they stay Nothing until assigned; callers must
    ''' assign a list before adding items.
    ''' </summary>
    Public Property Pages As List(Of CLS_IntegratorPage_Info)
    Public Property Subsets As List(Of CLS_IntegratorSubset_Info)
    ''' <summary>
    ''' The value is clamped to 0 through 24 * 60 = 1440 on both set and get. For example, setting
    ''' 2000 stores 1440, and setting -5 stores 0.
    ''' </summary>
    Public Property RefreshDataTime As Integer
        Get
            Return Math.Min(Math.Max(Me._RefreshDataTime, 0), 24 * 60)
        End Get
        Set(value As Integer)
            Me._RefreshDataTime = Math.Min(Math.Max(value, 0), 24 * 60)
        End Set
    End Property

    ''' <summary>
    ''' The backing field starts at 0, so the getter returns 0 until a value is set.
    ''' </summary>
    Private _RefreshDataTime As Integer

End Class
End Namespace
