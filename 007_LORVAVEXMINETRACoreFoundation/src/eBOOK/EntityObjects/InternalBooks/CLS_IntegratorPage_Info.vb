' Describes one page of an integrator configuration, tied to it through ConfigurationKey. The
' nested enums give the relation kind, page kind and report kind, and their Description attributes
' carry the display text. FieldNames maps properties to stored field names, and its Details class
' covers the rows of FieldsRelations, each pairing a parent field name with a field name.
Imports System.ComponentModel

Namespace eBOOK.EntityObjects.InternalBooks
Partial Public Class CLS_IntegratorPage_Info

    Public Enum eRelationType
        <Description("Uno a Uno")> ONE_TO_ONE
        <Description("Uno a Muchos")> ONE_TO_MANY
    End Enum

    Public Enum ePageType
        <Description("Captura")> CAPTURE
        <Description("Consulta")> QUERY
    End Enum

    Public Enum eReportType
        <Description("Reporte")> REPORT
        <Description("Dashboard")> DASHBOARD
        <Description("Cubo de datos")> OLAPCUBE
    End Enum

    Public Class FieldNames
        ''' <summary>
        ''' Id maps to "NUM_DOC", as in the configuration and subset classes, while a detail row's
        ''' Id maps to "idDet".
        ''' </summary>
        Public Const Id As String = "NUM_DOC"
        Public Const ConfigurationKey As String = "ConfigurationKey"
        Public Const Name As String = "Name"
        Public Const Description As String = "Description"
        Public Const RelationType As String = "RelationType"
        Public Const OrderIndex As String = "OrderIndex"
        Public Const PageType As String = "PageType"
        Public Const BookName As String = "BookName"
        Public Const ViewKey As String = "ViewKey"
        Public Const ReportType As String = "ReportType"
        Public Const ReportKey As String = "ReportKey"
        Public Const ImportExportExcel As String = "ImportExportExcel"

        Public Class Details
            Public Const Id As String = "idDet"
            Public Const ParentFieldName As String = "ParentFieldName"
            Public Const FieldName As String = "FieldName"
        End Class

    End Class

    Public Property Id As Integer
    Public Property ConfigurationKey As String
    Public Property Name As String
    Public Property Description As String
    ''' <summary>
    ''' Enum properties default to their first member: ONE_TO_ONE, CAPTURE and REPORT.
    ''' </summary>
    Public Property RelationType As eRelationType
    Public Property OrderIndex As Integer
    Public Property PageType As ePageType
    Public Property BookName As String
    Public Property ViewKey As String
    Public Property ReportType As eReportType
    Public Property ReportKey As String


    Public Class CLS_FieldRelation_Info
        Public Property Id As Integer
        Public Property ParentFieldName As String
        Public Property FieldName As String
    End Class


    ''' <summary>
    ''' The list starts empty rather than Nothing, so relations can be added right after
    ''' construction.
    ''' </summary>
    Public Property FieldsRelations As New List(Of CLS_FieldRelation_Info)
    ''' <summary>
    ''' Indica si la página debe permitir exportar o importar datos de Excel
    ''' </summary>
    Public Property ImportExportExcel As Boolean
End Class
End Namespace
