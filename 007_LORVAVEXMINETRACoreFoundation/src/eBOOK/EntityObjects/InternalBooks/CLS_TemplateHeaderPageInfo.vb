' Holds one header page of a template as a plain data record. Five auto-properties carry the
' values, and their component-model attributes tell a designer surface such as a PropertyGrid how
' to show and edit them. The nested FieldName class lists the field name paired with each
' property. Nothing runs by itself; callers fill the properties and read them back.
Imports System
Imports System.ComponentModel

Namespace eBook.EntityObjects.InternalBooks
    Public Class CLS_TemplateHeaderPageInfo

#Region "Propiedades"

#Region "Id"

        ''' <summary>
        ''' [ReadOnly](True) and Browsable(False) only shape the designer view, where Id and
        ''' TemplateId are hidden and locked; code can still assign them through the public setters.
        ''' </summary>
        <[ReadOnly](True)>
        <DesignOnly(False)>
        <Browsable(False)>
        <Bindable(False)>
        <Category("Datos")>
        <Description("Indicates the control's id assigned in database.")>
        Public Property Id As Integer

#End Region

#Region "TemplateId"

        <[ReadOnly](True)>
        <DesignOnly(False)>
        <Browsable(False)>
        <Bindable(False)>
        <Category("Datos")>
        <Description("Indicates the number id of the template assigned.")>
        Public Property TemplateId As Integer


#End Region

#Region "Name"

        ''' <summary>
        ''' DefaultValue tells a designer which value counts as the default for resetting and
        ''' highlighting, but it assigns nothing. A new instance starts with the String.Empty from
        ''' the initializer.
        ''' </summary>
        <DesignOnly(False)>
        <Browsable(True)>
        <Bindable(False)>
        <[ReadOnly](False)>
        <DefaultValue("Nombre")>
        <Category("Datos")>
        <Description("Indica el nombre de la pestaña de encabezado.")>
        Public Property Name As String = String.Empty

#End Region

#Region "Description"

        <DesignOnly(False)>
        <Browsable(True)>
        <Bindable(False)>
        <[ReadOnly](False)>
        <DefaultValue("Descripción")>
        <Category("Datos")>
        <Description("Indica la descripción larga de la página de encabezado.")>
        Public Property Description As String = String.Empty

#End Region

#Region "order"

        ''' <summary>
        ''' Unlike Id, Order is shown in the designer but locked there, and its DefaultValue of 0
        ''' matches the Integer starting value.
        ''' </summary>
        <[ReadOnly](True)>
        <DesignOnly(False)>
        <Browsable(True)>
        <Bindable(False)>
        <DefaultValue(0)>
        <Category("Datos")>
        <Description("Indica el orden asignado a la página.")>
        Public Property Order As Integer

#End Region

#End Region

#Region "Nombre de los Campos"

        ''' <summary>
        ''' For Id ("num_doc"), Name ("PageName"), Description and Order, the constant values differ
        ''' from the property names, so a property name cannot stand in for its field name.
        ''' </summary>
        Public Class FieldName

            ''' <summary>
            ''' Nombre del Campo ID
            ''' </summary>
            Public Const Id As String = "num_doc"

            ''' <summary>
            ''' Nombre del Campo TemplateId
            ''' </summary>
            Public Const TemplateId As String = "TemplateId"

            ''' <summary>
            ''' Nombre del Campo Name
            ''' </summary>
            Public Const PageName As String = "PageName"

            ''' <summary>
            ''' Nombre del campo Description
            ''' </summary>
            Public Const PageDescription As String = "PageDescription"

            ''' <summary>
            ''' Nombre del campo Order
            ''' </summary>
            Public Const PageOrder As String = "PageOrder"

        End Class

#End Region

    End Class
End Namespace
