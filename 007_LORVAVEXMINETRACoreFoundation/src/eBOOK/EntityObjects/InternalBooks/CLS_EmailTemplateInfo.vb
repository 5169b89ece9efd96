' Holds one email template: its name, sender, display name, subject and body, a program section
' and its id, a flag for sending through a web service, and lists of file paths and recipients.
' The attributes decide what a property grid shows. Most fields are visible but read-only, while
' Body, ProgramSec and IdSec are hidden, and those last two are also marked design-only.
Imports System.ComponentModel

Namespace eBook.EntityObjects.InternalBooks

    Public Class CLS_EmailTemplateInfo

        ''' <summary>
        ''' The numbering starts at 1, so the value 0 matches no named member. No property in this
        ''' class uses the enum.
        ''' </summary>
        Public Enum MailTypes
            Minetra = 1
            Integrador = 2
            ValidaNET = 3
            ReciboNET = 4
        End Enum


        ''' <summary>
        ''' Only the five text fields are set to String.Empty. ProgramSec stays Nothing, and so do
        ''' both lists, until a caller assigns them.
        ''' </summary>
        Public Sub New()
            Me.Name = String.Empty
            Me.EmailSender = String.Empty
            Me.DisplayName = String.Empty
            Me.Subject = String.Empty
            Me.Body = String.Empty
        End Sub


        Public Property Id As Integer

        <DesignOnly(False)> _
        <[ReadOnly](True)> _
        <Browsable(True)> _
        <Category("Datos")> _
        <DisplayName("Nombre")> _
        <Description("Nombre")> _
        <Bindable(True)> _
        Public Property Name As String

        <DisplayName("Remitente")> _
        <Category("Datos")> _
        <DesignOnly(False)> _
        <Browsable(True)> _
        <Description("Remitente")> _
        <[ReadOnly](True)> _
        <Bindable(True)> _
        Public Property EmailSender As String

        <Category("Datos")> _
        <DisplayName("Nombre a Mostrar")> _
        <Description("Nombre a Mostrar")> _
        <DesignOnly(False)> _
        <Browsable(True)> _
        <[ReadOnly](True)> _
        <Bindable(True)> _
        Public Property DisplayName As String

        <DisplayName("Asunto")> _
        <Category("Datos")> _
        <[ReadOnly](True)> _
        <Bindable(True)> _
        <DesignOnly(False)> _
        <Browsable(True)> _
        <Description("Asunto")> _
        Public Property Subject As String

        <Category("Datos")> _
        <Description("Cuerpo")> _
        <DesignOnly(False)> _
        <DisplayName("Cuerpo del correo")> _
        <[ReadOnly](True)> _
        <Browsable(False)> _
        <Bindable(True)> _
        Public Property Body As String

        ''' <summary>
        ''' DesignOnly(True) is set on this property and on IdSec only. Every other attributed
        ''' property uses False.
        ''' </summary>
        <DisplayName("Seccion del programa")> _
        <DesignOnly(True)> _
        <Bindable(True)> _
        <[ReadOnly](True)> _
        <Browsable(False)> _
        <Category("Datos")> _
        <Description("Seccion del programa")> _
        Public Property ProgramSec As String

        <DisplayName("Id de la seccion")> _
        <[ReadOnly](True)> _
        <Bindable(True)> _
        <DesignOnly(True)> _
        <Browsable(False)> _
        <Category("Datos")> _
        <Description("Id de la seccion")> _
        Public Property IdSec As Integer

        ''' <summary>
        ''' Defaults to False, so a new template does not use the web service unless this is set.
        ''' </summary>
        <[ReadOnly](True)> _
        <Bindable(True)> _
        <DisplayName("Enviar x WebService")> _
        <DesignOnly(False)> _
        <Category("Datos")> _
        <Browsable(True)> _
        <Description("Indica si el correo debe usarse mediante el webservice de minetra.")> _
        Public Property SendViaMinetraWebService As Boolean


        ''' <summary>
        ''' The constructor never creates this list. A caller must assign a List(Of String) before
        ''' calling Add, or the call fails on Nothing.
        ''' </summary>
        Public Property FilesPath As List(Of String)

        ''' <summary>
        ''' Like FilesPath, this list is Nothing until it is assigned.
        ''' </summary>
        Public Property Destinatarios As List(Of String)

    End Class
End Namespace
