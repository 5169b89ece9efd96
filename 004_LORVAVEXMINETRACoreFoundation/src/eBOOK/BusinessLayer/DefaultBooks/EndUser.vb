Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects

Namespace eBook.BusinessLayer.DefaultBooks
''' <summary>
''' The end users' directory: name, e-mail, telephone and company of each contact.
''' </summary>
Public Class EndUser
    Inherits CLS_BaseDefaultBook

    ''' <summary>
    ''' Name given by BookInfo. Verify_DefaultBook looks the book up under it and uses it as the
    ''' code of the book's generic help.
    ''' </summary>
    Public Const DEFAULT_BOOK_NAME As String = "iDirectorioSistema"

    Public Overrides ReadOnly Property BookInfo As CLS_BookInfo
        Get
            ' A new record is built on each read, so changing it does not alter the default.
            Return New CLS_BookInfo With {.Name = DEFAULT_BOOK_NAME, .Description = "Directorio de usuarios"}
        End Get
    End Property

    ''' <summary>
    ''' Header fields in this order: Nombre, Email, Telefono, Empresa. The generic help built by
    ''' Verify_DefaultBook takes the first two, so it lists Nombre and Email with the headings
    ''' "Nombre" and "Correo electrónico".
    ''' </summary>
    Public Overrides Function GetTemplateFieldStruct() As CLS_Template_Field_Collection
        Dim Fields As New CLS_Template_Field_Collection
        Fields.Add(New CLS_Template_Fields With {.FieldName = "Nombre", .Description = "Nombre", .FieldType = TemplateFieldType.VarChar, .Length = 100, .SectionType = "E"c,
                                                .IsMandatory = True, .TabIndex = 0, .Coord_X = 5, .Coord_Y = 5})
        Fields.Add(New CLS_Template_Fields With {.FieldName = "Email", .Description = "Correo electrónico", .FieldType = TemplateFieldType.VarChar, .Length = 100, .SectionType = "E"c,
                                                .IsEmail = True, .TabIndex = 4, .Coord_X = 5, .Coord_Y = 26})
        Fields.Add(New CLS_Template_Fields With {.FieldName = "Telefono", .Description = "Teléfono", .FieldType = TemplateFieldType.VarChar, .Length = 30, .SectionType = "E"c,
                                                .TabIndex = 8, .Coord_X = 5, .Coord_Y = 47})
        Fields.Add(New CLS_Template_Fields With {.FieldName = "Empresa", .Description = "Empresa", .FieldType = TemplateFieldType.VarChar, .Length = 100, .SectionType = "E"c,
                                                .TabIndex = 12, .Coord_X = 5, .Coord_Y = 68})
        Return Fields
    End Function

    ''' <summary>
    ''' The structure that creates a directory book named BookName.
    ''' </summary>
    Public Function GetEndUserBookStructure(ByVal BookName As String) As CLS_BookStructure
        ' The template is named after BookName, so each directory book made under a different name
        ' gets its own template. Its description stays "Directorio de usuarios".
        Return GetBookStructure(BookName)
    End Function
End Class
End Namespace
