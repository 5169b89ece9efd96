Namespace eBook.BusinessLayer.InternalBooks
''' <summary>
''' An internal book with its own data: the book definition of BusinessLayer.IInternalBook plus
''' its connection, its simple help table and its whole book structure.
''' </summary>
Public Interface IInternalBook
    Inherits BusinessLayer.IInternalBook
    Property ConnectionString As String
    Function GetSimpleHelpTable() As DataTable
    Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
End Interface
End Namespace
