Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects

Namespace eBook.BusinessLayer.DefaultBooks
''' <summary>
''' A book the system offers ready made. CLS_Book.VerifyDefaultBookHelps creates every direct
''' subclass and, for the one whose book it creates, calls Verify_DefaultBook.
''' </summary>
Public MustInherit Class CLS_BaseDefaultBook

    ''' <summary>
    ''' The book record this default book creates.
    ''' </summary>
    Public MustOverride ReadOnly Property BookInfo As CLS_BookInfo

    ''' <summary>
    ''' The fields of the book's template.
    ''' </summary>
    Public MustOverride Function GetTemplateFieldStruct() As CLS_Template_Field_Collection

    Public Property ConnectionString As String = If(LORVAVEX.EVRERA.[GLOBAL].CONFIG Is Nothing, Nothing, LORVAVEX.EVRERA.[GLOBAL].CONFIG.SystemConnectionString)

    ''' <summary>
    ''' Makes sure the book has its generic help: the definition, coded with the book name, that
    ''' lists the first two header fields of its header table. Returns the help Id, or 0 when the
    ''' book does not exist yet.
    ''' </summary>
    Public Overridable Function Verify_DefaultBook() As Integer
        Dim Book As CLS_BookInfo = New DataLayer.CLS_Conf_Bloq(ConnectionString).GetBook(BookInfo.Name)
        If Book.Id <= 0 Then Return 0
        Dim Help As New CLS_HELP With {.ConnectionString = ConnectionString}
        Dim Found As List(Of CLS_TabEstInfo) = Help.FindBy(New CLS_TabEstInfo With {.Code = Book.Name})
        If Found.Count > 0 Then Return Found(0).Id
        Dim Header As List(Of CLS_Template_Fields) = GetTemplateFieldStruct().GetSectionFields("E"c)
        Dim Entry As New CLS_TabEstInfo With {.Code = Book.Name, .Description = Book.Description, .TableName = DataLayer.CLS_MAESTRA.HeaderTableOf(Book)}
        If Header.Count > 0 Then Entry.Field1 = Header(0).FieldName : Entry.Header1 = Header(0).Description
        If Header.Count > 1 Then Entry.Field2 = Header(1).FieldName : Entry.Header2 = Header(1).Description
        Return Help.Save(Entry)
    End Function

    ''' <summary>
    ''' The structure that creates the book under BookName, with this default book's template.
    ''' </summary>
    Protected Function GetBookStructure(ByVal BookName As String) As CLS_BookStructure
        Dim Book As New CLS_BookInfo With {.Name = BookName, .Description = BookInfo.Description}
        Dim Template As New CLS_Template With {.Description = BookName, .Version = "1.0.0", .TemplateType = CLS_TemplateInfo.eType.Book, .Fields = GetTemplateFieldStruct()}
        Return New CLS_BookStructure(Constants.BOOKTYPE_SIMPLEBOOK, Book, BookInfo.Description, Template)
    End Function
End Class
End Namespace
