Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks

Namespace eBook.BusinessLayer.InternalBooks
''' <summary>
''' The movement types of the accounting entries (book TipoMovimientos): charge and credit.
''' </summary>
Public Class CLS_TipoMovimientosBAL
    Inherits CLS_InternalBook

    Public Const m_BookName As String = "TipoMovimientos"
    ''' <summary>
    ''' Clave comes first because AddMissingRows looks up existing rows by the first column; the
    ''' same array orders the default values in InsertaRegistrosDefault.
    ''' </summary>
    Private Shared ReadOnly Columns As String() = {CLS_TipoMovimientosInfo.FieldNames.Clave, CLS_TipoMovimientosInfo.FieldNames.Descripcion}

    Public Overrides ReadOnly Property BookName As String
        Get
            Return m_BookName
        End Get
    End Property

    Public Overrides ReadOnly Property BookDescription As String
        Get
            Return "Tipos de movimiento"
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
        ' Clave is the first definition, so HeaderFields makes it mandatory at row 0 with length
        ' 5; Descripcion goes to row 1 (TabIndex 4, Coord_Y 26) with length 50.
        Return HeaderFields({Columns(0), "Clave del movimiento", TemplateFieldType.VarChar, 5}, {Columns(1), "Descripción", TemplateFieldType.VarChar, 50})
    End Function

    Public Overrides Sub InsertaRegistrosDefault()
        ' Each pair is inserted only when no row holds its Clave, so running this again adds
        ' nothing; the returned count is discarded.
        AddMissingRows(m_BookName, ConnectionString, Columns, {"C", "Cargo"}, {"A", "Abono"})
    End Sub
End Class
End Namespace
