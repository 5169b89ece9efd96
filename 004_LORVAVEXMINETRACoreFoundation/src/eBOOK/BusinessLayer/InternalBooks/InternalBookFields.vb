Namespace eBook.BusinessLayer.InternalBooks
''' <summary>
''' Builds the template fields of the internal books, one under the other in the header section.
''' </summary>
Friend Module InternalBookFields
    Friend Const LINE_HEIGHT As Integer = 21

    ''' <summary>
    ''' A header field at row Position (0 the first) of the book's form.
    ''' </summary>
    Friend Function HeaderField(ByVal Position As Integer, ByVal FieldName As String, ByVal Description As String, ByVal FieldType As String,
                                Optional ByVal Length As Integer = 50, Optional ByVal Mandatory As Boolean = False) As CLS_Template_Fields
        Return New CLS_Template_Fields With {.FieldName = FieldName, .Description = Description, .FieldType = FieldType, .Length = Length, .IsMandatory = Mandatory,
                                             .SectionType = CLS_Template_Fields.Enumtype.Header, .TabIndex = Position * 4, .Coord_X = 5, .Coord_Y = 5 + Position * LINE_HEIGHT}
    End Function

    ''' <summary>
    ''' The fields (name, description, type, length) in order.
    ''' </summary>
    Friend Function HeaderFields(ByVal ParamArray Definitions()() As Object) As CLS_Template_Field_Collection
        Dim Result As New CLS_Template_Field_Collection
        For Each Definition As Object() In Definitions
            Result.Add(HeaderField(Result.Count, CStr(Definition(0)), CStr(Definition(1)), CStr(Definition(2)), If(Definition.Length > 3, CInt(Definition(3)), 50), Result.Count = 0))
        Next
        Return Result
    End Function

    ''' <summary>
    ''' Adds to book BookName the rows of Values (each one value per column of Columns) whose first
    ''' column's value the book does not hold yet. Returns how many rows were added.
    ''' </summary>
    Friend Function AddMissingRows(ByVal BookName As String, ByVal ConnectionString As String, ByVal Columns As String(), ByVal ParamArray Values()() As Object) As Integer
        Dim Rows As New DataLayer.InternalBooks.CLS_BookRowsDAL(BookName, ConnectionString)
        Dim Added As Integer = 0
        For Each Row As Object() In Values
            Dim Existing As DataTable = Rows.Rows(DataLayer.CLS_MAESTRA.QuoteName(Columns(0)) & " = @key", New SqlClient.SqlParameter("@key", Row(0)))
            If Existing.Rows.Count > 0 Then Continue For
            Dim Record As New Dictionary(Of String, Object)
            For i As Integer = 0 To Columns.Length - 1
                Record(Columns(i)) = Row(i)
            Next
            Rows.Add(Record)
            Added += 1
        Next
        Return Added
    End Function
End Module
End Namespace
