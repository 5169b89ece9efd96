Imports LORVAVEX.MINETRA.CoreFoundation.eBook.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects

''' <summary>
''' The internal book of the import settings: its header table (CONF_IMPORT_EXCEL) holds one saved
''' column mapping per imported book (CLS_EXCEL_IMPORT_CNF, CLS_FILE_VIRTUAL_CNF).
''' </summary>
Public NotInheritable Class CLS_CONFIGIMPORTEXCEL

    Public Const BOOK_NAME As String = "CONFIGIMPORTEXCEL"
    Public Const TABLE_NAME As String = "CONF_IMPORT_EXCEL"

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Code of the settings book in the book registry, registering it the first time; 0 when the
    ''' registry cannot be reached.
    ''' </summary>
    Public Shared Function getBookId() As Integer
        Try
            Dim Registry As New CLS_Conf_Bloq()
            Dim BookId As Integer = Registry.GetBookId(BOOK_NAME)
            If BookId > 0 Then Return BookId
            Return Registry.Insert(New CLS_BookInfo With {.Name = BOOK_NAME, .Description = "Configuración de importaciones", .IsInternalBook = True,
                                                          .Status = CLS_BookInfo.eStatus.Active, .CreateDate = Now, .LastModification = Now,
                                                          .HeaderTableName = TABLE_NAME})
        Catch ex As Exception
            Return 0
        End Try
    End Function

End Class
