Namespace eBook.BusinessLayer
''' <summary>
''' Field types by their database type.
''' </summary>
Public NotInheritable Class TemplateFieldType
    ''' <summary>
    ''' Private constructor: the class only groups constants and is never instantiated.
    ''' </summary>
    Private Sub New()
    End Sub
    ''' <summary>
    ''' Each value is the type name stored for a field, and callers compare field types against
    ''' these strings.
    ''' </summary>
    Public Const VarChar As String = "Texto"
    Public Const Int As String = "Entero"
    Public Const [Decimal] As String = "Numero"
    Public Const [Date] As String = "Fecha"
    Public Const Bit As String = "SiNo"
    Public Const Memo As String = "Memo"
End Class
End Namespace
