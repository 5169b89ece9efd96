Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks

Namespace eBook.BusinessLayer.InternalBooks
''' <summary>
''' The search keys of the accounting policies (book ClavesBusqueda) with their SAT policy type.
''' </summary>
Public Class CLS_ClaveBusquedaBAL
    Inherits CLS_InternalBook

    Public Const m_BookName As String = "ClavesBusqueda"
    ''' <summary>
    ''' The column names come from CLS_ClaveBusquedaInfo.FieldNames, so the template and the default
    ''' rows use the same names the entity defines. The order here matches the order of the values
    ''' in InsertaRegistrosDefault.
    ''' </summary>
    Private Shared ReadOnly Columns As String() = {CLS_ClaveBusquedaInfo.FieldNames.CveBusqueda, CLS_ClaveBusquedaInfo.FieldNames.Descripcion,
                                                   CLS_ClaveBusquedaInfo.FieldNames.CveEquivContpaq, CLS_ClaveBusquedaInfo.FieldNames.TipoPolizaSAT}

    Public Overrides ReadOnly Property BookName As String
        Get
            Return m_BookName
        End Get
    End Property

    Public Overrides ReadOnly Property BookDescription As String
        Get
            Return "Claves de búsqueda de pólizas"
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
        ' The key, the CONTPAQ equivalent and the SAT type are each limited to 5 characters of
        ' text; only the description gets 50.
        Return HeaderFields({Columns(0), "Clave de búsqueda", TemplateFieldType.VarChar, 5}, {Columns(1), "Descripción", TemplateFieldType.VarChar, 50},
                            {Columns(2), "Clave equivalente en CONTPAQ", TemplateFieldType.VarChar, 5}, {Columns(3), "Tipo de póliza SAT", TemplateFieldType.VarChar, 5})
    End Function

    ''' <summary>
    ''' Adds the income, expense and journal policies the book lacks.
    ''' </summary>
    Public Overrides Sub InsertaRegistrosDefault()
        ' Each row gives key, description, CONTPAQ equivalent and SAT type in Columns order. The
        ' numbers go in as strings because those columns are VarChar. Income maps to "1" in both
        ' codes, expense to "2" and journal to "3".
        AddMissingRows(m_BookName, ConnectionString, Columns, {"I", "Ingresos", "1", "1"}, {"E", "Egresos", "2", "2"}, {"D", "Diario", "3", "3"})
    End Sub
End Class
End Namespace
