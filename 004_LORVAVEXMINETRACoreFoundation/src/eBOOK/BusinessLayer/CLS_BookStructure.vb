Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects

Namespace eBook.BusinessLayer
''' <summary>
''' Everything needed to create a book: its type (or the assembly that defines it), the book
''' record, a description and the template with its fields.
''' </summary>
Public Class CLS_BookStructure
    Public Sub New(ByVal BookType As String, ByVal Book As CLS_BookInfo, ByVal Description As String, ByVal Template As CLS_Template)
        Me.BookType = BookType
        Me.Book = Book
        Me.Description = Description
        Me.Template = Template
    End Sub

    Public Property BookType As String
    Public Property Book As CLS_BookInfo
    Public Property Description As String
    Public Property Template As CLS_Template

End Class
End Namespace
