Namespace eBook.BusinessLayer.InternalBooks
''' <summary>
''' The documents scanned into the books (book iDigitalizador_Doctos): book, document, file and
''' when it was scanned.
''' </summary>
Public Class CLS_iDigitalizador_DoctosBAL
    Inherits CLS_InternalBook

    Public Const m_BookName As String = "iDigitalizador_Doctos"

    Public Overrides ReadOnly Property BookName As String
        Get
            Return m_BookName
        End Get
    End Property

    Public Overrides ReadOnly Property BookDescription As String
        Get
            Return "Documentos digitalizados"
        End Get
    End Property

    Public Overrides ReadOnly Property Version As String
        Get
            Return "1.1.0"
        End Get
    End Property

    Public Overrides ReadOnly Property FixedHeaderTable As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides Function GetTemplateFieldStruct() As CLS_Template_Field_Collection
        Return HeaderFields({"IdLibro", "Libro", TemplateFieldType.Int}, {"IdDocumento", "Documento", TemplateFieldType.Int},
                            {"Archivo", "Archivo digitalizado", TemplateFieldType.VarChar, 260}, {"FechaDigitalizacion", "Fecha de digitalización", TemplateFieldType.Date},
                            {"Paginas", "Páginas", TemplateFieldType.Int})
    End Function

    ''' <summary>
    ''' Adds to the book's table the columns of its stored template that the table lacks (a table
    ''' made by an earlier version). Returns how many columns were added.
    ''' </summary>
    Public Function AlterTable_iDigitalizador() As Integer
        Dim Book As EntityObjects.CLS_BookInfo = New DataLayer.CLS_Conf_Bloq(ConnectionString).GetBook(m_BookName)
        If Book.Id <= 0 OrElse Book.TemplateId <= 0 Then Return 0
        Return New DataLayer.CLS_MAESTRA With {.ConnectionString = ConnectionString}.CreateTabEnc(DataLayer.CLS_MAESTRA.HeaderTableOf(Book), Book.TemplateId)
    End Function
End Class
End Namespace
