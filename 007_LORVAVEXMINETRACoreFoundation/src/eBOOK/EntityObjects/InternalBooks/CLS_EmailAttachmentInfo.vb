' Describes one file attached to an email template: its own id, the id of the template it belongs
' to, a content id and a file name. The System.ComponentModel attributes tell designers and
' property grids which members to show and which to lock. The two ids are hidden and read-only,
' while ContentId and FileName are shown and editable, and none of them are bindable.
Imports System.ComponentModel

Namespace eBook.EntityObjects.InternalBooks

    Public Class CLS_EmailAttachmentInfo

        Public Class FieldName
            Public Const Id As String = "num_doc"
            Public Const TemplateId As String = "TemplateId"
            Public Const AttachmentType As String = "AttachmentType"
            Public Const ContentId As String = "ContentId"
            Public Const FileName As String = "FileName"

        End Class

        ''' <summary>
        ''' The values are implicit: None = 0 and Report = 1. The FieldName keys include
        ''' AttachmentType, but this class has no property that holds one.
        ''' </summary>
        Public Enum eAttachmentType
            None
            Report
        End Enum


        ''' <summary>
        ''' FileName starts as String.Empty, and the three integer ids start at 0.
        ''' </summary>
        Public Sub New()
            Me.FileName = String.Empty
        End Sub

        <[ReadOnly](True)> _
        <Description("Indicates the control's id assigned in database.")> _
        <Category("Datos")> _
        <DesignOnly(False)> _
        <Browsable(False)> _
        <Bindable(False)> _
        Public Property Id As Integer

        <Browsable(False)> _
        <Category("Datos")> _
        <Bindable(False)> _
        <[ReadOnly](True)> _
        <Description("Indicates the number id of the template assigned.")> _
        <DesignOnly(False)> _
        Public Property TemplateId As Integer


        ''' <summary>
        ''' ContentId holds an integer, is shown in the grid and can be edited there.
        ''' </summary>
        <Category("Datos")> _
        <[ReadOnly](False)> _
        <Bindable(False)> _
        <Browsable(True)> _
        <Description("Indica el nombre de la pestaña de encabezado.")> _
        <DesignOnly(False)> _
        Public Property ContentId As Integer


        <Category("Datos")> _
        <DesignOnly(False)> _
        <Browsable(True)> _
        <Bindable(False)> _
        <Description("Indica la descripción larga de la página de encabezado.")> _
        <[ReadOnly](False)> _
        Public Property FileName As String

    End Class
End Namespace
