Imports LORVAVEX.MINETRA.CoreFoundation.Common.EntityObjects

Namespace eBook.DataLayer
''' <summary>
''' One filter of a template as it is stored: the field it compares, how, and with which value.
''' </summary>
Public Class CLS_TemplateFilters_Detail
    Public Property Id As Integer
    Public Property FieldName As String = String.Empty
    Public Property VariableName As String = String.Empty
    Public Property Concatena As String = String.Empty
    Public Property [Operator] As String = String.Empty
    Public Property FieldDescription As String = String.Empty
    Public Property DefValue As String = String.Empty
    Public Property Ask As Boolean
    Public Property FieldBookType As String = String.Empty
    Public Property SectionType As String = String.Empty
    Public Property EnvironmentVariable As CLS_EnvironmentVariables.eVariable
    Public Property Obligatorio As Boolean
    Public Property SoloLectura As Boolean
    Public Property FieldHelpId As Integer
End Class
End Namespace
