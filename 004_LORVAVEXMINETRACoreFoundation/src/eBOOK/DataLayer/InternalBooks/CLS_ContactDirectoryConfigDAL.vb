' Converts rows of the iDirectoryConfig book to CLS_ContactDirectoryConfigInfo objects and back.
' Reads run the base Query against the registered header table. Each row becomes an entity in
' GetDirectoryConfig(Row), either alone through First or as a list in FindBy. Writes build a
' column dictionary in Values and pass it to the base Insert or Update. Insert and Update do no
' validation; ConfigurationIsValid checks the required fields and uses GetId to check that the
' code is unique.
Imports System.Data.SqlClient
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks

Namespace eBook.DataLayer.InternalBooks
''' <summary>
''' The contact directory configurations (book iDirectoryConfig): which book holds each directory.
''' The columns are the fields of the book's template (CLS_ContactDirectoryConfigBAL); the entity's
''' IsPublic has none and is not stored.
''' </summary>
Public Class CLS_ContactDirectoryConfigDAL
    Inherits CLS_InternalBookDAL

    ''' <summary>
    ''' BookName returns this value, so it is the name looked up in the book registry.
    ''' </summary>
    Public Const m_BookName As String = "iDirectoryConfig"

    Public Class Column
        Public Const Code As String = "Codigo"
        Public Const Name As String = "Nombre"
        Public Const Description As String = "Descripcion"
        Public Const BookId As String = "Id_Libro"
    End Class

    Protected Overrides ReadOnly Property BookName As String
        Get
            Return m_BookName
        End Get
    End Property

    ''' <summary>
    ''' A missing column or NULL gives 0 or an empty string, and text is trimmed. IsPublic has no
    ''' column, so it is always False.
    ''' </summary>
    Public Function GetDirectoryConfig(ByVal Row As DataRow) As CLS_ContactDirectoryConfigInfo
        If Row Is Nothing Then Return Nothing
        Return New CLS_ContactDirectoryConfigInfo With {
            .Id = Field(Of Integer)(Row, CLS_MAESTRA.KEY_COLUMN),
            .Code = Field(Of String)(Row, Column.Code, String.Empty),
            .Name = Field(Of String)(Row, Column.Name, String.Empty),
            .Description = Field(Of String)(Row, Column.Description, String.Empty),
            .BookId = Field(Of Integer)(Row, Column.BookId),
            .IsPublic = False}
    End Function

    Public Function GetDirectoryConfig(ByVal Id As Integer) As CLS_ContactDirectoryConfigInfo
        ' Query orders by Id, so if several rows match, First takes the one with the lowest Id.
        Return First(Query(CLS_MAESTRA.KEY_COLUMN & " = @id", New SqlParameter("@id", Id)))
    End Function

    Public Function GetDirectoryConfig(ByVal Code As String) As CLS_ContactDirectoryConfigInfo
        ' A Nothing code is searched as an empty string. Surrounding spaces are removed to match
        ' the trimmed codes that Field returns.
        Return First(Query(Column.Code & " = @code", New SqlParameter("@code", If(Code, String.Empty).Trim)))
    End Function

    ''' <summary>
    ''' Id of the configuration with code DirectoryCode, or 0.
    ''' </summary>
    Public Function GetId(ByVal DirectoryCode As String) As Integer
        Return FirstId(Query(Column.Code & " = @code", New SqlParameter("@code", If(DirectoryCode, String.Empty).Trim)))
    End Function

    ''' <summary>
    ''' A configuration needs a code no other configuration has, a name and a book.
    ''' </summary>
    Public Function ConfigurationIsValid(ByVal Configuration As CLS_ContactDirectoryConfigInfo) As Boolean
        ' A failed check throws with a Spanish message and never returns False, so callers get
        ' either True or an exception.
        If Configuration Is Nothing Then Throw New Exception("No se recibió la configuración del directorio.")
        If String.IsNullOrWhiteSpace(Configuration.Code) Then Throw New Exception("La configuración del directorio no tiene código.")
        If String.IsNullOrWhiteSpace(Configuration.Name) Then Throw New Exception("La configuración del directorio no tiene nombre.")
        If Configuration.BookId <= 0 Then Throw New Exception("La configuración del directorio no tiene libro.")
        ' Example: updating Id 7 with code "A01" finds Id 7 itself and passes. A new configuration
        ' (Id 0) with the code that Id 7 holds throws.
        Dim Existing As Integer = GetId(Configuration.Code)
        If Existing > 0 AndAlso Existing <> Configuration.Id Then Throw New Exception(String.Format("Ya existe un directorio con el código {0}.", Configuration.Code.Trim))
        Return True
    End Function

    Public Function Delete(ByVal Id As Integer) As Integer
        ' Returns the rows deleted, which is 0 when no row has this Id.
        Return MyBase.Delete(CLS_MAESTRA.KEY_COLUMN & " = @id", New SqlParameter("@id", Id))
    End Function

    Public Function GetSimpleHelpTable() As DataTable
        ' An empty Where makes the base query return every row, ordered by Id.
        Return Query(String.Empty)
    End Function

    Public Function GetSimpleHelpTable(ByVal BookId As Integer) As DataTable
        Return Query(Column.BookId & " = @book", New SqlParameter("@book", BookId))
    End Function

    ''' <summary>
    ''' Configurations matching the values set in Configuration (Id, Code, Name, BookId).
    ''' </summary>
    Public Function FindBy(ByVal Configuration As CLS_ContactDirectoryConfigInfo) As List(Of CLS_ContactDirectoryConfigInfo)
        ' Only the filled fields become conditions, joined with AND. Example: Code " D1 " and
        ' BookId 3 give "Codigo = @code AND Id_Libro = @book" with @code = "D1". If Configuration
        ' is Nothing or all its fields are empty, every row is returned.
        Dim Conditions As New List(Of String)
        Dim Parameters As New List(Of SqlParameter)
        If Configuration IsNot Nothing Then
            If Configuration.Id > 0 Then Conditions.Add(CLS_MAESTRA.KEY_COLUMN & " = @id") : Parameters.Add(New SqlParameter("@id", Configuration.Id))
            If Not String.IsNullOrWhiteSpace(Configuration.Code) Then Conditions.Add(Column.Code & " = @code") : Parameters.Add(New SqlParameter("@code", Configuration.Code.Trim))
            ' Name matches as a substring anywhere in the stored name.
            If Not String.IsNullOrWhiteSpace(Configuration.Name) Then Conditions.Add(Column.Name & " LIKE @name") : Parameters.Add(New SqlParameter("@name", "%" & Configuration.Name.Trim & "%"))
            If Configuration.BookId > 0 Then Conditions.Add(Column.BookId & " = @book") : Parameters.Add(New SqlParameter("@book", Configuration.BookId))
        End If
        Dim Result As New List(Of CLS_ContactDirectoryConfigInfo)
        For Each Row As DataRow In Query(String.Join(" AND ", Conditions), Parameters.ToArray).Rows
            Result.Add(GetDirectoryConfig(Row))
        Next
        Return Result
    End Function

    Public Function Insert(ByVal Configuration As CLS_ContactDirectoryConfigInfo) As Integer
        ' Configuration must not be Nothing. Storing the new identity back on the object lets the
        ' same instance be passed to Update later.
        Configuration.Id = MyBase.Insert(Values(Configuration))
        Return Configuration.Id
    End Function

    ''' <summary>
    ''' Writes Configuration; returns its Id.
    ''' </summary>
    Public Function Update(ByVal Configuration As CLS_ContactDirectoryConfigInfo) As Integer
        ' The count of rows written is discarded, so this returns Id even when no row matched.
        MyBase.Update(Configuration.Id, Values(Configuration))
        Return Configuration.Id
    End Function

    Private Function First(ByVal Table As DataTable) As CLS_ContactDirectoryConfigInfo
        ' An empty result gives Nothing, so callers must check for Nothing.
        If Table Is Nothing OrElse Table.Rows.Count = 0 Then Return Nothing
        Return GetDirectoryConfig(Table.Rows(0))
    End Function

    ''' <summary>
    ''' Id and IsPublic are not written: Id is the identity key that Update uses in WHERE, and
    ''' IsPublic has no column. The values go in as given, without trimming.
    ''' </summary>
    Private Shared Function Values(ByVal Configuration As CLS_ContactDirectoryConfigInfo) As Dictionary(Of String, Object)
        Return New Dictionary(Of String, Object) From {
            {Column.Code, Configuration.Code},
            {Column.Name, Configuration.Name},
            {Column.Description, Configuration.Description},
            {Column.BookId, Configuration.BookId}}
    End Function
End Class
End Namespace
