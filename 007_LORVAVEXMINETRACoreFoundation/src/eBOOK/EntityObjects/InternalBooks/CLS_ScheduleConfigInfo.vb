' Holds one schedule configuration as a plain settings object: a book id, three help ids, three
' report ids, three mail template ids, visibility and notification flags, a view name and a filter
' for the second help. The properties carry no logic of their own. The nested constant class pairs
' each property with a database field name. ToString supplies the text a list or combo box shows
' for an instance.
#Region "Imports"


#End Region

Namespace eBook.EntityObjects.InternalBooks

    ''' <summary>
    ''' Only Id carries component-model attributes, so a property grid or designer shows it under
    ''' the "Datos" category with the display name "Id". The other properties get the default
    ''' designer treatment. Code, Name, Description and ViewName start as empty strings. The three
    ''' Help2 filter strings and EsAvanzada start as Nothing, so callers must check those for
    ''' Nothing before use.
    ''' </summary>
    Public Class CLS_ScheduleConfigInfo
        ''Propiedad Id
        <System.ComponentModel.Description("Indica el id de la configuracion de la agenda.")>
        <System.ComponentModel.ReadOnly(False)>
        <System.ComponentModel.Browsable(True)>
        <System.ComponentModel.Category("Datos")>
        <System.ComponentModel.BindableAttribute(False)>
        <System.ComponentModel.DisplayName("Id")>
        <System.ComponentModel.DesignOnlyAttribute(False)>
        Public Property Id As Int32

        ''Propiedad Code
        Public Property Code As String = String.Empty

        ''Propiedad Name
        Public Property Name As String = String.Empty

        ''Propiedad Description
        Public Property Description As String = String.Empty

        ''Propiedad BookId
        Public Property BookId As Int32

        ''Propiedad Help1Id
        Public Property Help1Id As Int32

        ''Propiedad Help2Id
        Public Property Help2Id As Int32

        ''Propiedad Help3Id
        Public Property Help3Id As Int32

        ''Propiedad IsPublic
        Public Property IsPublic As Boolean

        ''Propiedad ViewName
        Public Property ViewName As String = String.Empty

        ''Propiedad SeguimientoAlTerminar
        Public Property SeguimientoAlTerminar As Boolean

        ''Propiedad Notificar
        Public Property Notificar As Boolean

        ''Propiedad CampoFiltroHelp2
        Public Property CampoFiltroHelp2 As String

        ''Propiedad ValorFiltroHelp2
        Public Property ValorFiltroHelp2 As String

        ''Propiedad FiltroCadenaHelp2
        Public Property FiltroCadenaHelp2 As String

        ''Propiedad ReportId1
        Public Property ReportId1 As Int32

        ''Propiedad ReportId2
        Public Property ReportId2 As Int32

        ''Propiedad ReportId3
        Public Property ReportId3 As Int32

        ''Propiedad MailTemplateId1
        Public Property MailTemplateId1 As Int32

        ''Propiedad MailTemplateId2
        Public Property MailTemplateId2 As Int32

        ''Propiedad MailTemplateId3
        Public Property MailTemplateId3 As Int32

        ''Propiedad EsAvanzada
        Public Property EsAvanzada As String

        ''' <summary>
        ''' Returns Name so that bound lists show the configuration by its name. Name starts empty,
        ''' so an unset instance displays as a blank entry rather than as the type name.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return Me.Name
        End Function

        Public Class DatabaseFieldName
            ''' <summary>
            ''' Id maps to "NUM_DOC" rather than "Id". Every other constant in this class equals its
            ''' property name.
            ''' </summary>
            Public Const Id As String = "NUM_DOC"
            Public Const Code As String = "Code"
            Public Const Name As String = "Name"
            Public Const Description As String = "Description"
            Public Const BookId As String = "BookId"
            Public Const Help1Id As String = "Help1Id"
            Public Const Help2Id As String = "Help2Id"
            Public Const Help3Id As String = "Help3Id"
            Public Const IsPublic As String = "IsPublic"
            Public Const ViewName As String = "ViewName"
            Public Const SeguimientoAlTerminar As String = "SeguimientoAlTerminar"
            Public Const Notificar As String = "Notificar"
            Public Const CampoFiltroHelp2 As String = "CampoFiltroHelp2"
            Public Const ValorFiltroHelp2 As String = "ValorFiltroHelp2"
            Public Const FiltroCadenaHelp2 As String = "FiltroCadenaHelp2"
            Public Const ReportId1 As String = "ReportId1"
            Public Const ReportId2 As String = "ReportId2"
            Public Const ReportId3 As String = "ReportId3"
            Public Const MailTemplateId1 As String = "MailTemplateId1"
            Public Const MailTemplateId2 As String = "MailTemplateId2"
            Public Const MailTemplateId3 As String = "MailTemplateId3"
            Public Const EsAvanzada As String = "EsAvanzada"
        End Class

    End Class
End Namespace
