' Holds one report definition as a plain property bag with no behaviour of its own, while the
' nested FieldsNames class supplies the string keys that pair each property with a stored field
' name. Nothing in the code links a property to its key, so a renamed property or key must be
' changed in both places.
Namespace eBook.EntityObjects
Public Class CLS_ReportInfo

    Public Property Id As Integer
    Public Property Name As String
    ''' <summary>
    ''' Configuration, SQLStatement, StoredProcedure and Description start as empty strings, but
    ''' Name has no initializer and stays Nothing until it is assigned.
    ''' </summary>
    Public Property Configuration As String = String.Empty
    Public Property IsBasic As Boolean = False
    Public Property SQLStatement As String = String.Empty

    ''' <summary>
    ''' ReporteX, IsActive and ActualizarPorChk default to True, so a freshly created instance
    ''' counts as active before any value is loaded.
    ''' </summary>
    Public Property ReporteX As Boolean = True
    Public Property BookWorkSpaceId As Integer
    Public Property StoredProcedure As String = String.Empty
    Public Property IsActive As Boolean = True
    Public Property IsCommonTemplate As Boolean = False
    Public Property GenerateXls As Boolean
    Public Property GenerateXml As Boolean
    Public Property IdMailHelp As Integer
    Public Property Description As String = String.Empty
    Public Property ReportType As eReportType
    Public Property ActualizarPorChk As Boolean = True

    ''' <summary>
    ''' The members take the implicit Integer values 0, 1 and 2 in declaration order, so reordering
    ''' them changes the number behind each stored value.
    ''' </summary>
    Public Enum eReportType
        ReportesDeUsuario
        ReportesDeLosModulos
        ReportesInternos
    End Enum
    Public Class FieldsNames
        Public Const Id As String = "ID"
        Public Const Name As String = "NOMBRE"
        Public Const Configuration As String = "CADENA"
        ''' <summary>
        ''' Some key names differ from their properties, such as Basico for IsBasic and MailHelpId
        ''' for IdMailHelp.
        ''' </summary>
        Public Const Basico As String = "BASICO"
        Public Const SQLStatement As String = "SENTENCIASQL"

        Public Const ReporteX As String = "REPORTEX"
        Public Const BookWorkspaceId As String = "TABLERO"
        Public Const StoredProcedure As String = "STOREDPROC"
        Public Const IsActive As String = "ESTATUS"
        Public Const IsCommonTemplate As String = "COMMON_TEMPLATE"
        Public Const GenerateXls As String = "GENERATEXLS"
        Public Const GenerateXml As String = "GENERATEXML"
        Public Const MailHelpId As String = "IdHelpMail"
        Public Const Description As String = "Description"
        Public Const ReportType As String = "ReportType"
        Public Const ActualizarPorChk As String = "ActualizarPorChk"
    End Class

End Class
End Namespace
