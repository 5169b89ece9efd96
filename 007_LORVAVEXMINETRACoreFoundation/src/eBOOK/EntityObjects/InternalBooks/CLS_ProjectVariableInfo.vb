' Holds one program variable as a record keyed by program, section and variable name, with a
' variable type, a value type and five value slots for key, text, number, date and file. The
' nested DBFieldName class gives the column name each property is read from or written to.
Namespace eBook.EntityObjects.InternalBooks
Public Class CLS_ProjectVariableInfo
#Region "Properties"

    ''' <summary>
    ''' Each constant is the column name for the property of the same name, except Id, which maps to
    ''' the Num_doc column.
    ''' </summary>
    Public Class DBFieldName
        Public Const Id As String = "Num_doc"
        Public Const ProgramName As String = "ProgramName"
        Public Const SectionName As String = "SectionName"
        Public Const VariableName As String = "VariableName"
        Public Const VariableType As String = "VariableType"
        Public Const ValueType As String = "ValueType"
        Public Const ClaveValue As String = "ClaveValue"
        Public Const TextoValue As String = "TextoValue"
        Public Const NumeroValue As String = "NumeroValue"
        Public Const FechaValue As String = "FechaValue"
        Public Const FileValue As String = "FileValue"
    End Class

    Public Property Id() As Integer
    ''' <summary>
    ''' String properties start as empty strings, so a new instance returns an empty value rather
    ''' than Nothing for them, unlike FileValue below.
    ''' </summary>
    Public Property ProgramName() As String = String.Empty
    Public Property SectionName() As String = String.Empty
    Public Property VariableName() As String = String.Empty
    Public Property VariableType() As String = String.Empty
    Public Property ValueType() As String = String.Empty
    Public Property ClaveValue() As String = String.Empty
    Public Property TextoValue() As String = String.Empty

    Public Property NumeroValue() As Double

    ''' <summary>
    ''' This is a public backing field, so callers can set it without going through the property.
    ''' Until it is assigned, it holds DateTime.MinValue.
    ''' </summary>
    Public m_FechaValue As DateTime
    Public Property FechaValue() As DateTime
        Get
            Return Me.m_FechaValue
        End Get
        Set(ByVal value As DateTime)
            m_FechaValue = value
        End Set
    End Property

    ''' <summary>
    ''' This field has no initializer, so FileValue returns Nothing until it is assigned.
    ''' </summary>
    Public m_FileValue As String
    Public Property FileValue() As String
        Get
            Return Me.m_FileValue
        End Get
        Set(ByVal value As String)
            m_FileValue = value
        End Set
    End Property

#End Region

End Class
End Namespace
