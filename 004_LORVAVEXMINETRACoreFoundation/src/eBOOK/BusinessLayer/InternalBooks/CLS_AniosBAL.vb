Namespace eBook.BusinessLayer.InternalBooks
''' <summary>
''' The working years (book Anios).
''' </summary>
Public Class CLS_AniosBAL
    Inherits CLS_InternalBook

    Public Const m_BookName As String = "Anios"
    ''' <summary>
    ''' Earliest year that InsertaRegistrosDefault seeds. This class never adds a year before it.
    ''' </summary>
    Public Const FIRST_YEAR As Integer = 2000
    ''' <summary>
    ''' GetTemplateFieldStruct and InsertaRegistrosDefault both read this array, so seeded values
    ''' land in the columns the template declares. Entry 0 holds the year and entry 1 its text.
    ''' </summary>
    Private Shared ReadOnly Columns As String() = {"Anio", "Descripcion"}

    Public Overrides ReadOnly Property BookName As String
        Get
            Return m_BookName
        End Get
    End Property

    Public Overrides ReadOnly Property BookDescription As String
        Get
            Return "Años de trabajo"
        End Get
    End Property

    Public Overrides ReadOnly Property Version As String
        Get
            Return "1.0.0"
        End Get
    End Property

    Public Overrides ReadOnly Property FixedHeaderTable As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides Function GetTemplateFieldStruct() As CLS_Template_Field_Collection
        Return HeaderFields({Columns(0), "Año", TemplateFieldType.Int}, {Columns(1), "Descripción", TemplateFieldType.VarChar, 20})
    End Function

    ''' <summary>
    ''' Adds the years from 2000 to the next one that the book lacks.
    ''' </summary>
    Public Overrides Sub InsertaRegistrosDefault()
        Dim Years As New List(Of Object())
        ' The upper bound is inclusive and one past the current year, so a current year Y gives Y
        ' - FIRST_YEAR + 2 rows.
        For Year As Integer = FIRST_YEAR To Today.Year + 1
            ' Values pair with Columns by position: the integer year goes to Anio and the same
            ' year as text to Descripcion.
            Years.Add({Year, CStr(Year)})
        Next
        AddMissingRows(m_BookName, ConnectionString, Columns, Years.ToArray)
    End Sub
End Class
End Namespace
