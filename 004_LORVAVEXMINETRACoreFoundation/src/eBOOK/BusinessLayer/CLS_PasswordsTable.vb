Imports LORVAVEX.EVRERA.DataAccess

Namespace eBook.BusinessLayer
''' <summary>
''' The book of password tables: the copy, as a book, of table TABPASS, which lists the tables whose
''' fields hold passwords (the PasswordTable of a template field points at one of them).
''' </summary>
Public Class CLS_PasswordsTable
    Inherits CLS_InternalBook

    Public Const m_BookName As String = "TablasPassword"
    ''' <summary>
    ''' Source read by UpdateFromTabPass. The book's three columns have the same names as the
    ''' TABPASS columns, so each source row maps onto a book row column by column.
    ''' </summary>
    Public Const SOURCE_TABLE As String = "TABPASS"
    Public Const COLUMN_CODE As String = "CODIGO"
    Public Const COLUMN_DESCRIPTION As String = "DESCRIPCION"
    Public Const COLUMN_TABLE As String = "TABLA"

    Public Overrides ReadOnly Property BookName As String
        Get
            Return m_BookName
        End Get
    End Property

    Public Overrides ReadOnly Property BookDescription As String
        Get
            Return "Tablas de contraseñas"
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

    ''' <summary>
    ''' Header fields: CODIGO (up to 20 characters, unique and mandatory), DESCRIPCION (up to 100)
    ''' and TABLA (up to 100, mandatory). CODIGO is the key UpdateFromTabPass matches on.
    ''' </summary>
    Public Overrides Function GetTemplateFieldStruct() As CLS_Template_Field_Collection
        Dim Fields As New CLS_Template_Field_Collection
        Fields.Add(New CLS_Template_Fields With {.FieldName = COLUMN_CODE, .Description = "Clave de la tabla", .FieldType = TemplateFieldType.VarChar, .Length = 20, .SectionType = "E"c,
                                                .IsMandatory = True, .Unique = True, .TabIndex = 0, .Coord_X = 5, .Coord_Y = 5})
        Fields.Add(New CLS_Template_Fields With {.FieldName = COLUMN_DESCRIPTION, .Description = "Descripción", .FieldType = TemplateFieldType.VarChar, .Length = 100, .SectionType = "E"c,
                                                .TabIndex = 4, .Coord_X = 5, .Coord_Y = 26})
        Fields.Add(New CLS_Template_Fields With {.FieldName = COLUMN_TABLE, .Description = "Tabla de contraseñas", .FieldType = TemplateFieldType.VarChar, .Length = 100, .SectionType = "E"c,
                                                .IsMandatory = True, .TabIndex = 8, .Coord_X = 5, .Coord_Y = 47})
        Return Fields
    End Function

    ''' <summary>
    ''' Copies into the book the TABPASS rows it lacks (matched by code) and refreshes the
    ''' description and table of the ones it has. Returns how many book rows were written.
    ''' </summary>
    Public Function UpdateFromTabPass() As Integer
        Dim Source As DataTable = SqlHelper.ExecuteDatatable(String.Format("SELECT {0}, {1}, {2} FROM {3}", COLUMN_CODE, COLUMN_DESCRIPTION, COLUMN_TABLE, SOURCE_TABLE), ConnectionString)
        ' With no source rows the book dataset is never opened. Book rows whose code is absent
        ' from TABPASS are never removed, either here or below.
        If Source Is Nothing OrElse Source.Rows.Count = 0 Then Return 0
        Dim Data As New CLS_BookDataset(m_BookName, String.Empty, ConnectionString)
        For Each Entry As DataRow In Source.Rows
            ' The code is trimmed before matching, so "PAGOS " in TABPASS matches a book row
            ' holding "PAGOS". New rows are stored with the trimmed code.
            Dim Code As String = CStr(Entry(COLUMN_CODE)).Trim
            Dim Target As DataRow = Nothing
            ' Linear search of the book rows. Rows with a null code are skipped, and the
            ' comparison is case-sensitive, so "pagos" and "PAGOS" make two rows.
            For Each Row As DataRow In Data.HeaderTable.Rows
                If Not IsDBNull(Row(COLUMN_CODE)) AndAlso CStr(Row(COLUMN_CODE)).Trim = Code Then Target = Row : Exit For
            Next
            If Target Is Nothing Then
                Target = Data.HeaderTable.NewRow
                Target(COLUMN_CODE) = Code
                Data.HeaderTable.Rows.Add(Target)
            End If
            ' A value is assigned only when it differs, so rows that already match are left
            ' untouched. In a new row both columns start as DBNull, so they take the source values
            ' unless those are DBNull too.
            If Not Equals(Target(COLUMN_DESCRIPTION), Entry(COLUMN_DESCRIPTION)) Then Target(COLUMN_DESCRIPTION) = Entry(COLUMN_DESCRIPTION)
            If Not Equals(Target(COLUMN_TABLE), Entry(COLUMN_TABLE)) Then Target(COLUMN_TABLE) = Entry(COLUMN_TABLE)
        Next
        Return Data.Update()
    End Function
End Class
End Namespace
