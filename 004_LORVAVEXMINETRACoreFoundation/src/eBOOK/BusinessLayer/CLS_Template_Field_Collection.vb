Namespace eBook.BusinessLayer
''' <summary>
''' The fields of a book template. Field names are column names, so two fields may not share one
''' (compared without regard to case or surrounding blanks).
''' </summary>
Public Class CLS_Template_Field_Collection
    Inherits List(Of CLS_Template_Fields)

    ''' <summary>
    ''' Adds Field; throws when it is Nothing, has no name, or repeats the name of a field already
    ''' in the collection.
    ''' </summary>
    Public Shadows Sub Add(ByVal Field As CLS_Template_Fields)
        If Field Is Nothing Then Throw New ArgumentNullException("Field")
        If String.IsNullOrWhiteSpace(Field.FieldName) Then Throw New ArgumentException("El campo no tiene nombre.", "Field")
        If GetField(Field.FieldName) IsNot Nothing Then Throw New ArgumentException(String.Format("El campo {0} ya existe en la plantilla.", Field.FieldName.Trim), "Field")
        MyBase.Add(Field)
    End Sub

    ''' <summary>
    ''' The field named FieldName, or Nothing.
    ''' </summary>
    Public Function GetField(ByVal FieldName As String) As CLS_Template_Fields
        If FieldName Is Nothing Then Return Nothing
        Return Me.Find(Function(f) String.Equals(f.FieldName.Trim, FieldName.Trim, StringComparison.OrdinalIgnoreCase))
    End Function

    ''' <summary>
    ''' The fields of one section ("E" header, "D" detail), in collection order.
    ''' </summary>
    Public Function GetSectionFields(ByVal SectionType As Char) As List(Of CLS_Template_Fields)
        Dim Wanted As Char = Char.ToUpperInvariant(SectionType)
        Return Me.FindAll(Function(f) Char.ToUpperInvariant(f.SectionType) = Wanted)
    End Function
End Class
End Namespace
