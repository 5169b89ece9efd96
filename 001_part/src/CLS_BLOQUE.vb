Imports LORVAVEX.MINETRA.CoreFoundation.eBook.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects

''' <summary>
''' A book of the registry (CONF_BLOQ) as the import windows create it: its name (DES_BLOQ), its
''' template (CVE_DOC) and kind (virtual, Excel), and the column definitions its new header and
''' detail tables start with.
''' </summary>
Public Class CLS_BLOQUE

    Public Property CVE_BLOQ As Integer
    Public Property DES_BLOQ As String = String.Empty
    Public Property CVE_DOC As Integer
    Public Property BOOKVIRTUAL As Integer
    Public Property EXCEL As Boolean

    ''' <summary>
    ''' Registers the book (active, named and described by DES_BLOQ) and returns its code, which
    ''' CVE_BLOQ takes.
    ''' </summary>
    Public Function insert() As Integer
        Dim Book As New CLS_BookInfo With {.Name = DES_BLOQ.Trim(), .Description = DES_BLOQ.Trim(), .TemplateId = CVE_DOC, .IsVirtualBook = (BOOKVIRTUAL = 1),
                                           .IsExcelBook = EXCEL, .Status = CLS_BookInfo.eStatus.Active, .CreateDate = Now, .LastModification = Now}
        If LORVAVEX.EVRERA.[GLOBAL].gUsuario IsNot Nothing Then Book.LastUser = LORVAVEX.EVRERA.[GLOBAL].gUsuario.Login
        CVE_BLOQ = New CLS_Conf_Bloq().Insert(Book)
        Return CVE_BLOQ
    End Function

    ''' <summary>
    ''' The key column of a book's header table.
    ''' </summary>
    Public ReadOnly Property sqlCamposENC As String
        Get
            Return CLS_MAESTRA.QuoteName(CLS_MAESTRA.KEY_COLUMN) & " INT IDENTITY(1,1) PRIMARY KEY"
        End Get
    End Property

    ''' <summary>
    ''' The key column of this book's detail table and the column that links each detail row to its
    ''' header row (the layout of CLS_MAESTRA).
    ''' </summary>
    Public ReadOnly Property sqlCamposDET As String
        Get
            Dim HeaderTable As String = CLS_MAESTRA.HeaderTableOf(New CLS_BookInfo With {.Id = CVE_BLOQ})
            Return CLS_MAESTRA.QuoteName(CLS_MAESTRA.KEY_COLUMN) & " INT IDENTITY(1,1) PRIMARY KEY, " & CLS_MAESTRA.QuoteName(CLS_MAESTRA.LinkColumnOf(HeaderTable)) & " INT NOT NULL"
        End Get
    End Property

    ''' <summary>
    ''' Code of the active book named Name, or 0.
    ''' </summary>
    Public Function GetBloquebyNombre(ByVal Name As String) As Integer
        Return New CLS_Conf_Bloq().GetBookId(Name)
    End Function

    ''' <summary>
    ''' Code of the template named Name, or 0.
    ''' </summary>
    Public Function GetPlantillabyNombre(ByVal Name As String) As Integer
        Return New CLS_Template().GetTemplateId(Name)
    End Function

    ''' <summary>
    ''' The active books for the F4 help: CODIGO, NOMBRE and DESCRIPCION.
    ''' </summary>
    Public Shared Function GetAllDescBloques() As DataTable
        Dim Books As DataTable = New CLS_Conf_Bloq().GetSimpleHelpTable(String.Empty)
        Books.Columns(CLS_Conf_Bloq.FieldName.Id).ColumnName = "CODIGO"
        Books.Columns(CLS_Conf_Bloq.FieldName.Name).ColumnName = "NOMBRE"
        Books.Columns(CLS_Conf_Bloq.FieldName.Description).ColumnName = "DESCRIPCION"
        Return Books
    End Function

    ''' <summary>
    ''' Code of the active book named Name, or -1 when there is none.
    ''' </summary>
    Public Shared Function getBookIdFromName(ByVal Name As String) As Integer
        Dim BookId As Integer = New CLS_Conf_Bloq().GetBookId(Name)
        Return If(BookId > 0, BookId, -1)
    End Function

End Class
