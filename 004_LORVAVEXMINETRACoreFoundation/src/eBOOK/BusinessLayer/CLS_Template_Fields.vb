Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects

Namespace eBook.BusinessLayer
''' <summary>
''' One field of a book template as the internal books declare it: the template field entity plus
''' the names the books use for sections, field types and default tab indexes.
''' </summary>
Public Class CLS_Template_Fields
    Inherits CLS_TemplateFieldInfo

    ''' <summary>
    ''' The field cannot be edited by the user (the entity's ReadOnly).
    ''' </summary>
    Public Property Read_Only As Boolean
        Get
            Return Me.ReadOnly
        End Get
        Set(value As Boolean)
            Me.ReadOnly = value
        End Set
    End Property

    ''' <summary>
    ''' Sections of a book: the header ("E") and the detail ("D").
    ''' </summary>
    Public NotInheritable Class Enumtype
        Private Sub New()
        End Sub
        Public Const Header As Char = "E"c
        Public Const Details As Char = "D"c
    End Class

    ''' <summary>
    ''' Spanish names of the sections.
    ''' </summary>
    Public NotInheritable Class enuSectionType
        Private Sub New()
        End Sub
        Public Const Encabezado As Char = "E"c
        Public Const Detalle As Char = "D"c
    End Class

    ''' <summary>
    ''' Field types by the control that edits them.
    ''' </summary>
    Public NotInheritable Class EnumFieldType
        Private Sub New()
        End Sub
        Public Const TextBox As String = "Texto"
        Public Const [Char] As String = "Texto"
        Public Const [DateTime] As String = "Fecha"
        Public Const [Boolean] As String = "SiNo"
    End Class

    ''' <summary>
    ''' Default tab indexes of the internal books' fields.
    ''' </summary>
    Public NotInheritable Class enuTabIndexDefault
        Private Sub New()
        End Sub
        Public Enum DestinatariosNotificacion
            Notificacion = 0
            NotifTipoDestinatario = 4
            NotifDestinatarioName = 8
            NotifDestinatarioEMail = 12
        End Enum
    End Class
End Class
End Namespace
