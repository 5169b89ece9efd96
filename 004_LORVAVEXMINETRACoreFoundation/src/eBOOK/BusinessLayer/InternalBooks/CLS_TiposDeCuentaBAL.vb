Namespace eBook.BusinessLayer.InternalBooks
''' <summary>
''' The account types of the chart of accounts (book TiposDeCuenta).
''' </summary>
Public Class CLS_TiposDeCuentaBAL
    Inherits CLS_InternalBook

    Public Const m_BookName As String = "TiposDeCuenta"
    Private Shared ReadOnly Columns As String() = {"Clave", "Descripcion"}

    Public Overrides ReadOnly Property BookName As String
        Get
            Return m_BookName
        End Get
    End Property

    Public Overrides ReadOnly Property BookDescription As String
        Get
            Return "Tipos de cuenta contable"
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
        Return HeaderFields({Columns(0), "Clave del tipo de cuenta", TemplateFieldType.VarChar, 5}, {Columns(1), "Descripción", TemplateFieldType.VarChar, 50})
    End Function

    ''' <summary>
    ''' Adds the account types the book lacks: assets, liabilities, equity, income, expenses and
    ''' memorandum accounts.
    ''' </summary>
    Public Overrides Sub InsertaRegistrosDefault()
        AddMissingRows(m_BookName, ConnectionString, Columns, {"A", "Activo"}, {"P", "Pasivo"}, {"C", "Capital"}, {"I", "Ingresos"}, {"E", "Egresos"}, {"O", "Orden"})
    End Sub
End Class
End Namespace
