' Describes one internal book, the process results book, and passes its reads and saves through to
' a single data-layer object. That object is created with the instance and held in a protected
' field, and every method here uses it. Its connection string is set through the ConnectionString
' property, and each data method also has an overload that takes a connection string per call.
' GetTemplateFieldStruct builds the layout as a list of template fields stacked in one vertical
' column: header fields of section "E" first, then detail fields of section "D". Save picks
' between insert and update from the entity's Id and wraps any failure in a new exception with a
' Spanish message prefix.
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer.CLS_ManagerComponent

Namespace eBOOK.BusinessLayer.InternalBooks
''' <summary>
''' The BookName property is the only member tied to IInternalBook through an Implements clause. The
''' other descriptive properties and methods are public members of the class, so callers that hold
''' only an IInternalBook reference cannot reach them without casting to this type.
''' </summary>
Public Class CLS_ResultadoProceso_BAL : Inherits LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_InternalBook
    Implements LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks.IInternalBook
    '****************************************************************************************
    '     *File Name            : CLS_ResultadoProceso_BAL.vb
    '     *Code/Change Description:Archivo para hacer refactoring
    Protected m_ResultadoProceso_DAL As eBOOK.DataLayer.InternalBooks.CLS_ResultadoProceso_DAL = New DataLayer.InternalBooks.CLS_ResultadoProceso_DAL()

    ''' <summary>
    ''' Holds no value of its own: both accessors go straight to the data-layer object in the
    ''' protected field, so what is read back is whatever that object currently holds. The overloads
    ''' that take no connection string rely on that object's state, so assign this property before
    ''' calling them.
    ''' </summary>
    Public Property ConnectionString() As String
        Get
            ' Reads from the data-layer instance, which is shared by every method of this object.
            Return m_ResultadoProceso_DAL.ConnectionString
        End Get
        Set(ByVal value As String)
            ' Writes to the same data-layer instance, so the new value reaches every later call on
            ' this object that takes no explicit connection string.
            m_ResultadoProceso_DAL.ConnectionString = value
        End Set
    End Property

    ''' <summary>
    ''' Because it is Private and declared with Implements, this name can only be read through an
    ''' IInternalBook reference, not through a variable typed as this class.
    ''' </summary>
    Private ReadOnly Property BookName() As String Implements eBook.BusinessLayer.InternalBooks.IInternalBook.BookName
        Get
            ' A constant display name; the property has no setter, so it cannot change at run
            ' time.
            Return "Resultados del proceso"
        End Get
    End Property
    ''' <summary>
    ''' A fixed descriptive text with no setter.
    ''' </summary>
    Public ReadOnly Property BookDescription() As String
        Get
            Return "Libro de resultados del proceso"
        End Get
    End Property
    ''' <summary>
    ''' A fixed version text returned unchanged on each read.
    ''' </summary>
    Public ReadOnly Property Version() As String
        Get
            Return "1.00.000"
        End Get
    End Property
    ''' <summary>
    ''' Always returns True; the value is a constant of this book.
    ''' </summary>
    Public ReadOnly Property FixedHeaderTable() As Boolean
        Get
            Return True
        End Get
    End Property
    ''' <summary>
    ''' Builds a fresh collection on each call, so callers may change the result without affecting
    ''' later calls. It adds 40 fields in a fixed order: 19 header fields with SectionType "E", then
    ''' 21 detail fields with SectionType "D". All fields share Coord_X 5 and Width 112. Each
    ''' Coord_Y comes from the number of fields already in the collection, so inserting, removing or
    ''' reordering a field shifts every field after it.
    ''' </summary>
    Public Function GetTemplateFieldStruct() As CLS_Template_Field_Collection
        ' The collection's Count, read before each Add, is the only source of the vertical
        ' position, so its growth drives the layout.
        Dim l_Template_Field_Collection As New CLS_Template_Field_Collection
        ' One working instance per field; it is replaced with New after each Add.
        Dim l_Template_Fields As New eBook.BusinessLayer.CLS_Template_Fields

        ' Coord_Y is 5 + Count * 21, so fields sit 21 units apart from a top margin of 5. Here
        ' Count is 0, giving 5; the next field sees Count 1 and gets 26. No TabIndex is assigned
        ' to this first field, so it keeps whatever value a new CLS_Template_Fields holds.
        l_Template_Fields.Description = "Codigo Empresa" : l_Template_Fields.SectionType = "E" : l_Template_Fields.isMandatory = True : l_Template_Fields.FieldType = "Numero" : l_Template_Fields.FieldName = "Codigo Empresa" : l_Template_Fields.Coord_X = 5 : l_Template_Fields.Coord_Y = 5 + l_Template_Field_Collection.Count * 21 : l_Template_Fields.Width = 112 : l_Template_Field_Collection.Add(l_Template_Fields)
        ' A new instance before each field means properties this field does not set, such as
        ' Length or isMandatory, are not carried over from the previous one.
        l_Template_Fields = New eBook.BusinessLayer.CLS_Template_Fields

        ' Mandatory like the first field. TabIndex starts at 4 and mostly grows by 4 per field
        ' after this (8, 12, 16), with Coord_Y 26 as the second entry.
        l_Template_Fields.Description = "Descripcion Empresa" : l_Template_Fields.SectionType = "E" : l_Template_Fields.isMandatory = True : l_Template_Fields.FieldType = "Numero" : l_Template_Fields.TabIndex = 4 : l_Template_Fields.FieldName = "Descripcion Empresa" : l_Template_Fields.Coord_X = 5 : l_Template_Fields.Coord_Y = 5 + l_Template_Field_Collection.Count * 21 : l_Template_Fields.Width = 112 : l_Template_Field_Collection.Add(l_Template_Fields)
        l_Template_Fields = New eBook.BusinessLayer.CLS_Template_Fields

        ' Not marked mandatory; only the first two header fields and the first detail field set
        ' isMandatory.
        l_Template_Fields.Description = "Codigo Carpeta" : l_Template_Fields.SectionType = "E" : l_Template_Fields.FieldType = "Numero" : l_Template_Fields.TabIndex = 8 : l_Template_Fields.FieldName = "Codigo Carpeta" : l_Template_Fields.Coord_X = 5 : l_Template_Fields.Coord_Y = 5 + l_Template_Field_Collection.Count * 21 : l_Template_Fields.Width = 112 : l_Template_Field_Collection.Add(l_Template_Fields)
        l_Template_Fields = New eBook.BusinessLayer.CLS_Template_Fields

        l_Template_Fields.Description = "Descripcion Carpeta" : l_Template_Fields.SectionType = "E" : l_Template_Fields.FieldType = "Numero" : l_Template_Fields.TabIndex = 12 : l_Template_Fields.FieldName = "Descripcion Carpeta" : l_Template_Fields.Coord_X = 5 : l_Template_Fields.Coord_Y = 5 + l_Template_Field_Collection.Count * 21 : l_Template_Fields.Width = 112 : l_Template_Field_Collection.Add(l_Template_Fields)
        l_Template_Fields = New eBook.BusinessLayer.CLS_Template_Fields

        ' The one Memo field limited to 500 in Length; the other Memo fields in this method use
        ' 5000.
        l_Template_Fields.Description = "Descripcion del libro" : l_Template_Fields.SectionType = "E" : l_Template_Fields.FieldType = "Memo" : l_Template_Fields.Length = 500 : l_Template_Fields.TabIndex = 16 : l_Template_Fields.FieldName = "Descripcion del libro" : l_Template_Fields.Coord_X = 5 : l_Template_Fields.Coord_Y = 5 + l_Template_Field_Collection.Count * 21 : l_Template_Fields.Width = 112 : l_Template_Field_Collection.Add(l_Template_Fields)
        l_Template_Fields = New eBook.BusinessLayer.CLS_Template_Fields

        ' TabIndex 17 follows 16 directly, and the next field resumes at 20, so the steps of 4
        ' restart from an offset here.
        l_Template_Fields.Description = "Notas del libro" : l_Template_Fields.SectionType = "E" : l_Template_Fields.FieldType = "Memo" : l_Template_Fields.Length = 5000 : l_Template_Fields.TabIndex = 17 : l_Template_Fields.FieldName = "Notas del libro" : l_Template_Fields.Coord_X = 5 : l_Template_Fields.Coord_Y = 5 + l_Template_Field_Collection.Count * 21 : l_Template_Fields.Width = 112 : l_Template_Field_Collection.Add(l_Template_Fields)
        l_Template_Fields = New eBook.BusinessLayer.CLS_Template_Fields

        ' The only Date field. Its DefaultValue is the text "GETDATE()", which is stored as a
        ' string and not turned into a date here. With six fields already added, its Coord_Y is 5
        ' + 6 * 21 = 131.
        l_Template_Fields.Description = "Fecha de Ejecución" : l_Template_Fields.SectionType = "E" : l_Template_Fields.FieldType = "Date" : l_Template_Fields.TabIndex = 20 : l_Template_Fields.FieldName = "Fecha de Ejecución" : l_Template_Fields.DefaultValue = "GETDATE()" : l_Template_Fields.Coord_X = 5 : l_Template_Fields.Coord_Y = 5 + l_Template_Field_Collection.Count * 21 : l_Template_Fields.Width = 112 : l_Template_Field_Collection.Add(l_Template_Fields)
        l_Template_Fields = New eBook.BusinessLayer.CLS_Template_Fields

        ' The first of ten free Memo fields, each with Length 5000. Their TabIndex values run from
        ' 24 to 60 in steps of 4.
        l_Template_Fields.Description = "Campo libre 1" : l_Template_Fields.SectionType = "E" : l_Template_Fields.FieldType = "Memo" : l_Template_Fields.Length = 5000 : l_Template_Fields.TabIndex = 24 : l_Template_Fields.FieldName = "Campo libre 1" : l_Template_Fields.Coord_X = 5 : l_Template_Fields.Coord_Y = 5 + l_Template_Field_Collection.Count * 21 : l_Template_Fields.Width = 112 : l_Template_Field_Collection.Add(l_Template_Fields)
        l_Template_Fields = New eBook.BusinessLayer.CLS_Template_Fields

        l_Template_Fields.Description = "Campo libre 2" : l_Template_Fields.SectionType = "E" : l_Template_Fields.FieldType = "Memo" : l_Template_Fields.Length = 5000 : l_Template_Fields.TabIndex = 28 : l_Template_Fields.FieldName = "Campo libre 2" : l_Template_Fields.Coord_X = 5 : l_Template_Fields.Coord_Y = 5 + l_Template_Field_Collection.Count * 21 : l_Template_Fields.Width = 112 : l_Template_Field_Collection.Add(l_Template_Fields)
        l_Template_Fields = New eBook.BusinessLayer.CLS_Template_Fields

        l_Template_Fields.Description = "Campo libre 3" : l_Template_Fields.SectionType = "E" : l_Template_Fields.FieldType = "Memo" : l_Template_Fields.Length = 5000 : l_Template_Fields.TabIndex = 32 : l_Template_Fields.FieldName = "Campo libre 3" : l_Template_Fields.Coord_X = 5 : l_Template_Fields.Coord_Y = 5 + l_Template_Field_Collection.Count * 21 : l_Template_Fields.Width = 112 : l_Template_Field_Collection.Add(l_Template_Fields)
        l_Template_Fields = New eBook.BusinessLayer.CLS_Template_Fields

        l_Template_Fields.Description = "Campo libre 4" : l_Template_Fields.SectionType = "E" : l_Template_Fields.FieldType = "Memo" : l_Template_Fields.Length = 5000 : l_Template_Fields.TabIndex = 36 : l_Template_Fields.FieldName = "Campo libre 4" : l_Template_Fields.Coord_X = 5 : l_Template_Fields.Coord_Y = 5 + l_Template_Field_Collection.Count * 21 : l_Template_Fields.Width = 112 : l_Template_Field_Collection.Add(l_Template_Fields)
        l_Template_Fields = New eBook.BusinessLayer.CLS_Template_Fields

        l_Template_Fields.Description = "Campo libre 5" : l_Template_Fields.SectionType = "E" : l_Template_Fields.FieldType = "Memo" : l_Template_Fields.Length = 5000 : l_Template_Fields.TabIndex = 40 : l_Template_Fields.FieldName = "Campo libre 5" : l_Template_Fields.Coord_X = 5 : l_Template_Fields.Coord_Y = 5 + l_Template_Field_Collection.Count * 21 : l_Template_Fields.Width = 112 : l_Template_Field_Collection.Add(l_Template_Fields)
        l_Template_Fields = New eBook.BusinessLayer.CLS_Template_Fields

        l_Template_Fields.Description = "Campo libre 6" : l_Template_Fields.SectionType = "E" : l_Template_Fields.FieldType = "Memo" : l_Template_Fields.Length = 5000 : l_Template_Fields.TabIndex = 44 : l_Template_Fields.FieldName = "Campo libre 6" : l_Template_Fields.Coord_X = 5 : l_Template_Fields.Coord_Y = 5 + l_Template_Field_Collection.Count * 21 : l_Template_Fields.Width = 112 : l_Template_Field_Collection.Add(l_Template_Fields)
        l_Template_Fields = New eBook.BusinessLayer.CLS_Template_Fields

        l_Template_Fields.Description = "Campo libre 7" : l_Template_Fields.SectionType = "E" : l_Template_Fields.FieldType = "Memo" : l_Template_Fields.Length = 5000 : l_Template_Fields.TabIndex = 48 : l_Template_Fields.FieldName = "Campo libre 7" : l_Template_Fields.Coord_X = 5 : l_Template_Fields.Coord_Y = 5 + l_Template_Field_Collection.Count * 21 : l_Template_Fields.Width = 112 : l_Template_Field_Collection.Add(l_Template_Fields)
        l_Template_Fields = New eBook.BusinessLayer.CLS_Template_Fields

        l_Template_Fields.Description = "Campo libre 8" : l_Template_Fields.SectionType = "E" : l_Template_Fields.FieldType = "Memo" : l_Template_Fields.Length = 5000 : l_Template_Fields.TabIndex = 52 : l_Template_Fields.FieldName = "Campo libre 8" : l_Template_Fields.Coord_X = 5 : l_Template_Fields.Coord_Y = 5 + l_Template_Field_Collection.Count * 21 : l_Template_Fields.Width = 112 : l_Template_Field_Collection.Add(l_Template_Fields)
        l_Template_Fields = New eBook.BusinessLayer.CLS_Template_Fields

        l_Template_Fields.Description = "Campo libre 9" : l_Template_Fields.SectionType = "E" : l_Template_Fields.FieldType = "Memo" : l_Template_Fields.Length = 5000 : l_Template_Fields.TabIndex = 56 : l_Template_Fields.FieldName = "Campo libre 9" : l_Template_Fields.Coord_X = 5 : l_Template_Fields.Coord_Y = 5 + l_Template_Field_Collection.Count * 21 : l_Template_Fields.Width = 112 : l_Template_Field_Collection.Add(l_Template_Fields)
        l_Template_Fields = New eBook.BusinessLayer.CLS_Template_Fields

        ' The last free field is the 17th entry, index 16, so its Coord_Y is 5 + 16 * 21 = 341.
        l_Template_Fields.Description = "Campo libre 10" : l_Template_Fields.SectionType = "E" : l_Template_Fields.FieldType = "Memo" : l_Template_Fields.Length = 5000 : l_Template_Fields.TabIndex = 60 : l_Template_Fields.FieldName = "Campo libre 10" : l_Template_Fields.Coord_X = 5 : l_Template_Fields.Coord_Y = 5 + l_Template_Field_Collection.Count * 21 : l_Template_Fields.Width = 112 : l_Template_Field_Collection.Add(l_Template_Fields)
        l_Template_Fields = New eBook.BusinessLayer.CLS_Template_Fields

        ' Index 17, giving Coord_Y 362 and TabIndex 64; it is a Memo field with Length 5000.
        l_Template_Fields.Description = "Fecha de Inicio del Proceso" : l_Template_Fields.SectionType = "E" : l_Template_Fields.FieldType = "Memo" : l_Template_Fields.Length = 5000 : l_Template_Fields.TabIndex = 64 : l_Template_Fields.FieldName = "Fecha de Inicio del Proceso" : l_Template_Fields.Coord_X = 5 : l_Template_Fields.Coord_Y = 5 + l_Template_Field_Collection.Count * 21 : l_Template_Fields.Width = 112 : l_Template_Field_Collection.Add(l_Template_Fields)

        l_Template_Fields = New eBook.BusinessLayer.CLS_Template_Fields
        ' The last header ("E") field, at index 18, with Coord_Y 383. It is the only Bit field in
        ' the list.
        l_Template_Fields.Description = "Incluir en los hipervínculos" : l_Template_Fields.SectionType = "E" : l_Template_Fields.Length = 5000 : l_Template_Fields.FieldType = "Bit" : l_Template_Fields.TabIndex = 68 : l_Template_Fields.FieldName = "Incluir en los hipervínculos" : l_Template_Fields.Coord_X = 5 : l_Template_Fields.Coord_Y = 5 + l_Template_Field_Collection.Count * 21 : l_Template_Fields.Width = 112 : l_Template_Field_Collection.Add(l_Template_Fields)

        l_Template_Fields = New eBook.BusinessLayer.CLS_Template_Fields
        ' The first detail field, with SectionType "D". Coord_Y does not restart for the new
        ' section: with 19 fields already added it is 5 + 19 * 21 = 404. It is the only mandatory
        ' detail field.
        l_Template_Fields.Description = "Especialidad" : l_Template_Fields.SectionType = "D" : l_Template_Fields.isMandatory = True : l_Template_Fields.FieldType = "Numero" : l_Template_Fields.TabIndex = 72 : l_Template_Fields.FieldName = "Especialidad" : l_Template_Fields.Coord_X = 5 : l_Template_Fields.Coord_Y = 5 + l_Template_Field_Collection.Count * 21 : l_Template_Fields.Width = 112 : l_Template_Field_Collection.Add(l_Template_Fields)
        l_Template_Fields = New eBook.BusinessLayer.CLS_Template_Fields

        ' Every detail field from here to the end is a Memo field with Length 5000, and TabIndex
        ' keeps growing by 4 from 76.
        l_Template_Fields.Description = "Tipo de Documento" : l_Template_Fields.SectionType = "D" : l_Template_Fields.FieldType = "Memo" : l_Template_Fields.Length = 5000 : l_Template_Fields.TabIndex = 76 : l_Template_Fields.FieldName = "Tipo de Documento" : l_Template_Fields.Coord_X = 5 : l_Template_Fields.Coord_Y = 5 + l_Template_Field_Collection.Count * 21 : l_Template_Fields.Width = 112 : l_Template_Field_Collection.Add(l_Template_Fields)
        l_Template_Fields = New eBook.BusinessLayer.CLS_Template_Fields

        l_Template_Fields.Description = "Nombre Corto" : l_Template_Fields.SectionType = "D" : l_Template_Fields.FieldType = "Memo" : l_Template_Fields.Length = 5000 : l_Template_Fields.TabIndex = 80 : l_Template_Fields.FieldName = "Nombre Corto" : l_Template_Fields.Coord_X = 5 : l_Template_Fields.Coord_Y = 5 + l_Template_Field_Collection.Count * 21 : l_Template_Fields.Width = 112 : l_Template_Field_Collection.Add(l_Template_Fields)
        l_Template_Fields = New eBook.BusinessLayer.CLS_Template_Fields

        l_Template_Fields.Description = "Nombre Largo" : l_Template_Fields.SectionType = "D" : l_Template_Fields.FieldType = "Memo" : l_Template_Fields.Length = 5000 : l_Template_Fields.TabIndex = 84 : l_Template_Fields.FieldName = "Nombre Largo" : l_Template_Fields.Coord_X = 5 : l_Template_Fields.Coord_Y = 5 + l_Template_Field_Collection.Count * 21 : l_Template_Fields.Width = 112 : l_Template_Field_Collection.Add(l_Template_Fields)
        l_Template_Fields = New eBook.BusinessLayer.CLS_Template_Fields

        l_Template_Fields.Description = "Codigo de Plato" : l_Template_Fields.SectionType = "D" : l_Template_Fields.FieldType = "Memo" : l_Template_Fields.Length = 5000 : l_Template_Fields.TabIndex = 88 : l_Template_Fields.FieldName = "Codigo de Plato" : l_Template_Fields.Coord_X = 5 : l_Template_Fields.Coord_Y = 5 + l_Template_Field_Collection.Count * 21 : l_Template_Fields.Width = 112 : l_Template_Field_Collection.Add(l_Template_Fields)
        l_Template_Fields = New eBook.BusinessLayer.CLS_Template_Fields

        l_Template_Fields.Description = "Codigo Carpeta/Ubicación" : l_Template_Fields.SectionType = "D" : l_Template_Fields.FieldType = "Memo" : l_Template_Fields.Length = 5000 : l_Template_Fields.TabIndex = 92 : l_Template_Fields.FieldName = "Codigo Carpeta/Ubicación" : l_Template_Fields.Coord_X = 5 : l_Template_Fields.Coord_Y = 5 + l_Template_Field_Collection.Count * 21 : l_Template_Fields.Width = 112 : l_Template_Field_Collection.Add(l_Template_Fields)
        l_Template_Fields = New eBook.BusinessLayer.CLS_Template_Fields

        l_Template_Fields.Description = "Codigo de Carátula" : l_Template_Fields.SectionType = "D" : l_Template_Fields.FieldType = "Memo" : l_Template_Fields.Length = 5000 : l_Template_Fields.TabIndex = 96 : l_Template_Fields.FieldName = "Codigo de Carátula" : l_Template_Fields.Coord_X = 5 : l_Template_Fields.Coord_Y = 5 + l_Template_Field_Collection.Count * 21 : l_Template_Fields.Width = 112 : l_Template_Field_Collection.Add(l_Template_Fields)
        l_Template_Fields = New eBook.BusinessLayer.CLS_Template_Fields

        l_Template_Fields.Description = "Columna de Resultados" : l_Template_Fields.SectionType = "D" : l_Template_Fields.FieldType = "Memo" : l_Template_Fields.Length = 5000 : l_Template_Fields.TabIndex = 100 : l_Template_Fields.FieldName = "Columna de Resultados" : l_Template_Fields.Coord_X = 5 : l_Template_Fields.Coord_Y = 5 + l_Template_Field_Collection.Count * 21 : l_Template_Fields.Width = 112 : l_Template_Field_Collection.Add(l_Template_Fields)
        l_Template_Fields = New eBook.BusinessLayer.CLS_Template_Fields

        ' Several detail entries have similar texts, but each is added as a separate field with
        ' its own position and TabIndex.
        l_Template_Fields.Description = "Total Carpetas" : l_Template_Fields.SectionType = "D" : l_Template_Fields.FieldType = "Memo" : l_Template_Fields.Length = 5000 : l_Template_Fields.TabIndex = 104 : l_Template_Fields.FieldName = "Total Carpetas" : l_Template_Fields.Coord_X = 5 : l_Template_Fields.Coord_Y = 5 + l_Template_Field_Collection.Count * 21 : l_Template_Fields.Width = 112 : l_Template_Field_Collection.Add(l_Template_Fields)
        l_Template_Fields = New eBook.BusinessLayer.CLS_Template_Fields

        l_Template_Fields.Description = "Total Carpetas de (1) Solo" : l_Template_Fields.SectionType = "D" : l_Template_Fields.FieldType = "Memo" : l_Template_Fields.Length = 5000 : l_Template_Fields.TabIndex = 108 : l_Template_Fields.FieldName = "Total Carpetas de (1) Solo" : l_Template_Fields.Coord_X = 5 : l_Template_Fields.Coord_Y = 5 + l_Template_Field_Collection.Count * 21 : l_Template_Fields.Width = 112 : l_Template_Field_Collection.Add(l_Template_Fields)
        l_Template_Fields = New eBook.BusinessLayer.CLS_Template_Fields

        l_Template_Fields.Description = "Total de Carpetas" : l_Template_Fields.SectionType = "D" : l_Template_Fields.FieldType = "Memo" : l_Template_Fields.Length = 5000 : l_Template_Fields.TabIndex = 112 : l_Template_Fields.FieldName = "Total de Carpetas" : l_Template_Fields.Coord_X = 5 : l_Template_Fields.Coord_Y = 5 + l_Template_Field_Collection.Count * 21 : l_Template_Fields.Width = 112 : l_Template_Field_Collection.Add(l_Template_Fields)
        l_Template_Fields = New eBook.BusinessLayer.CLS_Template_Fields

        l_Template_Fields.Description = "Total Fólios Iniciales (de todos los expedientes)" : l_Template_Fields.SectionType = "D" : l_Template_Fields.FieldType = "Memo" : l_Template_Fields.Length = 5000 : l_Template_Fields.TabIndex = 116 : l_Template_Fields.FieldName = "Total Fólios Iniciales (de todos los expedientes)" : l_Template_Fields.Coord_X = 5 : l_Template_Fields.Coord_Y = 5 + l_Template_Field_Collection.Count * 21 : l_Template_Fields.Width = 112 : l_Template_Field_Collection.Add(l_Template_Fields)
        l_Template_Fields = New eBook.BusinessLayer.CLS_Template_Fields

        l_Template_Fields.Description = "Total Fólios Finales (de todos los expedientes)" : l_Template_Fields.SectionType = "D" : l_Template_Fields.FieldType = "Memo" : l_Template_Fields.Length = 5000 : l_Template_Fields.TabIndex = 120 : l_Template_Fields.FieldName = "Total Fólios Finales (de todos los expedientes)" : l_Template_Fields.Coord_X = 5 : l_Template_Fields.Coord_Y = 5 + l_Template_Field_Collection.Count * 21 : l_Template_Fields.Width = 112 : l_Template_Field_Collection.Add(l_Template_Fields)
        l_Template_Fields = New eBook.BusinessLayer.CLS_Template_Fields

        l_Template_Fields.Description = "Total de Fólios en el Soporte Físico" : l_Template_Fields.SectionType = "D" : l_Template_Fields.FieldType = "Memo" : l_Template_Fields.Length = 5000 : l_Template_Fields.TabIndex = 124 : l_Template_Fields.FieldName = "Total de Fólios en el Soporte Físico" : l_Template_Fields.Coord_X = 5 : l_Template_Fields.Coord_Y = 5 + l_Template_Field_Collection.Count * 21 : l_Template_Fields.Width = 112 : l_Template_Field_Collection.Add(l_Template_Fields)
        l_Template_Fields = New eBook.BusinessLayer.CLS_Template_Fields

        l_Template_Fields.Description = "Total Fólios Iniciales (de todos los expedientes de años anteriores)" : l_Template_Fields.SectionType = "D" : l_Template_Fields.FieldType = "Memo" : l_Template_Fields.Length = 5000 : l_Template_Fields.TabIndex = 128 : l_Template_Fields.FieldName = "Total Fólios Iniciales (de todos los expedientes de años anteriores)" : l_Template_Fields.Coord_X = 5 : l_Template_Fields.Coord_Y = 5 + l_Template_Field_Collection.Count * 21 : l_Template_Fields.Width = 112 : l_Template_Field_Collection.Add(l_Template_Fields)
        l_Template_Fields = New eBook.BusinessLayer.CLS_Template_Fields

        l_Template_Fields.Description = "Total Fólios Finales (de todos los expedientes de años anteriores)" : l_Template_Fields.SectionType = "D" : l_Template_Fields.FieldType = "Memo" : l_Template_Fields.Length = 5000 : l_Template_Fields.TabIndex = 132 : l_Template_Fields.FieldName = "Total Fólios Finales (de todos los expedientes de años anteriores)" : l_Template_Fields.Coord_X = 5 : l_Template_Fields.Coord_Y = 5 + l_Template_Field_Collection.Count * 21 : l_Template_Fields.Width = 112 : l_Template_Field_Collection.Add(l_Template_Fields)
        l_Template_Fields = New eBook.BusinessLayer.CLS_Template_Fields

        l_Template_Fields.Description = "Total de Fólios Iniciales" : l_Template_Fields.SectionType = "D" : l_Template_Fields.FieldType = "Memo" : l_Template_Fields.Length = 5000 : l_Template_Fields.TabIndex = 136 : l_Template_Fields.FieldName = "Total de Fólios Iniciales" : l_Template_Fields.Coord_X = 5 : l_Template_Fields.Coord_Y = 5 + l_Template_Field_Collection.Count * 21 : l_Template_Fields.Width = 112 : l_Template_Field_Collection.Add(l_Template_Fields)
        l_Template_Fields = New eBook.BusinessLayer.CLS_Template_Fields

        l_Template_Fields.Description = "Total de Fólios Finales" : l_Template_Fields.SectionType = "D" : l_Template_Fields.FieldType = "Memo" : l_Template_Fields.Length = 5000 : l_Template_Fields.TabIndex = 140 : l_Template_Fields.FieldName = "Total de Fólios Finales" : l_Template_Fields.Coord_X = 5 : l_Template_Fields.Coord_Y = 5 + l_Template_Field_Collection.Count * 21 : l_Template_Fields.Width = 112 : l_Template_Field_Collection.Add(l_Template_Fields)
        l_Template_Fields = New eBook.BusinessLayer.CLS_Template_Fields

        l_Template_Fields.Description = "Total Fólios de 1 solo Documento" : l_Template_Fields.SectionType = "D" : l_Template_Fields.FieldType = "Memo" : l_Template_Fields.Length = 5000 : l_Template_Fields.TabIndex = 144 : l_Template_Fields.FieldName = "Total Fólios de 1 solo Documento" : l_Template_Fields.Coord_X = 5 : l_Template_Fields.Coord_Y = 5 + l_Template_Field_Collection.Count * 21 : l_Template_Fields.Width = 112 : l_Template_Field_Collection.Add(l_Template_Fields)
        l_Template_Fields = New eBook.BusinessLayer.CLS_Template_Fields

        l_Template_Fields.Description = "Total Fólios de 1 solo Documento (de todos los expedientes)" : l_Template_Fields.SectionType = "D" : l_Template_Fields.FieldType = "Memo" : l_Template_Fields.Length = 5000 : l_Template_Fields.TabIndex = 148 : l_Template_Fields.FieldName = "Total Fólios de 1 solo Documento (de todos los expedientes)" : l_Template_Fields.Coord_X = 5 : l_Template_Fields.Coord_Y = 5 + l_Template_Field_Collection.Count * 21 : l_Template_Fields.Width = 112 : l_Template_Field_Collection.Add(l_Template_Fields)
        l_Template_Fields = New eBook.BusinessLayer.CLS_Template_Fields

        ' The 40th and last field, at index 39: Coord_Y is 5 + 39 * 21 = 824 and TabIndex is 152.
        l_Template_Fields.Description = "Total Fólios de Antecedentes" : l_Template_Fields.SectionType = "D" : l_Template_Fields.FieldType = "Memo" : l_Template_Fields.Length = 5000 : l_Template_Fields.TabIndex = 152 : l_Template_Fields.FieldName = "Total Fólios de Antecedentes" : l_Template_Fields.Coord_X = 5 : l_Template_Fields.Coord_Y = 5 + l_Template_Field_Collection.Count * 21 : l_Template_Fields.Width = 112 : l_Template_Field_Collection.Add(l_Template_Fields)
        ' The caller gets the full list in insertion order, which is also top-to-bottom order by
        ' Coord_Y.
        Return l_Template_Field_Collection
    End Function

    ''' <summary>
    ''' Passes only the Id, leaving the choice of connection to the data-layer object and whatever
    ''' ConnectionString was assigned to it. The result, including what is returned for an Id with
    ''' no record, comes from the data layer unchanged.
    ''' </summary>
    Public Function GetEntityObject(ByVal Id As System.Int32) As eBOOK.EntityObjects.InternalBooks.CLS_ResultadoProceso_Info
        '****************************************************************
        '*Name procedure            : GetEntityObject
        '*Parameters
        '*Id                          : Por el Método a utilizar
        '*Code Change Description     :Original Version
        '****************************************************************   

        Return m_ResultadoProceso_DAL.GetEntityObject(Id)

    End Function
    ''' <summary>
    ''' Same lookup, but the connection string is supplied on this call and passed straight through
    ''' with the Id.
    ''' </summary>
    Public Function GetEntityObject(ByVal Id As System.Int32, ByVal ConnectionString As String) As eBOOK.EntityObjects.InternalBooks.CLS_ResultadoProceso_Info
        '****************************************************************
        '*Name procedure            : GetEntityObject
        '*Parameters
        '*Id                          : Por el Método a utilizar
        '*Code Change Description     :Original Version
        '****************************************************************   

        Return m_ResultadoProceso_DAL.GetEntityObject(Id, ConnectionString)

    End Function
    ''' <summary>
    ''' Fetches the result table for one execution key through the data layer, using its stored
    ''' connection. No check or change is made to the key or the returned table here.
    ''' </summary>
    Public Function GetProcessResult(ByVal ExecutionKey As String) As System.Data.DataTable
        '****************************************************************
        '*Name procedure            : GetProcessResult
        '*ExecutionKey                    : Por el Método a utilizar
        '*Code Change Description     :Original Version
        '****************************************************************   

        Return m_ResultadoProceso_DAL.GetProcessResult(ExecutionKey)

    End Function
    ''' <summary>
    ''' Adds a ProjectId to the key and the per-call connection string. All three values go through
    ''' unchanged, so how the project narrows the result is decided in the data layer.
    ''' </summary>
    Public Function GetProcessResult(ByVal ExecutionKey As String, ByVal ProjectId As Integer, ByVal ConnectionString As String) As System.Data.DataTable
        '****************************************************************
        '*Name procedure            : GetProcessResult
        '*ExecutionKey                    : Por el Método a utilizar
        '*Code Change Description     :Original Version
        '****************************************************************   

        Return m_ResultadoProceso_DAL.GetProcessResult(ExecutionKey, ProjectId, ConnectionString)

    End Function
    ''' <summary>
    ''' The key plus a per-call connection string, with no project filter argument.
    ''' </summary>
    Public Function GetProcessResult(ByVal ExecutionKey As String, ByVal ConnectionString As String) As System.Data.DataTable
        '****************************************************************
        '*Name procedure            : GetProcessResult
        '*ExecutionKey                    : Por el Método a utilizar
        '*Code Change Description     :Original Version
        '****************************************************************   

        Return m_ResultadoProceso_DAL.GetProcessResult(ExecutionKey, ConnectionString)

    End Function
    ''' <summary>
    ''' Always passes 0 as the number of fields to display, so callers get whatever the data layer
    ''' returns for 0. It uses the data layer's stored connection.
    ''' </summary>
    Public Function GetProcessResultAndDetails(ByVal ExecutionKey As String) As System.Collections.Generic.List(Of eBOOK.EntityObjects.InternalBooks.CLS_ResultadoProceso_Info)
        '****************************************************************
        '*Name procedure            : GetProcessResultAndDetails
        '*ExecutionKey                    : Por el Método a utilizar
        '*Code Change Description     :Original Version
        '****************************************************************   
        Return m_ResultadoProceso_DAL.GetProcessResultAndDetails(ExecutionKey, 0)
    End Function
    ''' <summary>
    ''' Lets the caller choose the field count; the value reaches the data layer unchanged and is
    ''' not checked for range here.
    ''' </summary>
    Public Function GetProcessResultAndDetails(ByVal ExecutionKey As String, ByVal NumberFieldsToDisplay As Integer) As System.Collections.Generic.List(Of eBOOK.EntityObjects.InternalBooks.CLS_ResultadoProceso_Info)
        '****************************************************************
        '*Name procedure            : GetProcessResultAndDetails
        '*ExecutionKey                    : Por el Método a utilizar
        '*Code Change Description     :Original Version
        '****************************************************************   
        Return m_ResultadoProceso_DAL.GetProcessResultAndDetails(ExecutionKey, NumberFieldsToDisplay)
    End Function
    ''' <summary>
    ''' Same as the one-argument form, with 0 as the field count, but on a connection supplied for
    ''' this call.
    ''' </summary>
    Public Function GetProcessResultAndDetails(ByVal ExecutionKey As String, ByVal ConnectionString As String) As System.Collections.Generic.List(Of eBOOK.EntityObjects.InternalBooks.CLS_ResultadoProceso_Info)
        '****************************************************************
        '*Name procedure            : GetProcessResultAndDetails
        '*ExecutionKey                    : Por el Método a utilizar
        '*Code Change Description     :Original Version
        '****************************************************************   
        Return m_ResultadoProceso_DAL.GetProcessResultAndDetails(ExecutionKey, 0, ConnectionString)
    End Function
    ''' <summary>
    ''' The fullest form: key, field count and connection string all go through unchanged. The other
    ''' overloads of this method fill in 0 for the count or leave the connection to the data layer.
    ''' </summary>
    Public Function GetProcessResultAndDetails(ByVal ExecutionKey As String, ByVal NumberFieldsToDisplay As Integer, ByVal ConnectionString As String) As System.Collections.Generic.List(Of eBOOK.EntityObjects.InternalBooks.CLS_ResultadoProceso_Info)
        '****************************************************************
        '*Name procedure            : GetProcessResultAndDetails
        '*ExecutionKey                    : Por el Método a utilizar
        '*Code Change Description     :Original Version
        '****************************************************************   
        Return m_ResultadoProceso_DAL.GetProcessResultAndDetails(ExecutionKey, NumberFieldsToDisplay, ConnectionString)
    End Function
    ''' <summary>
    ''' Saves one process result entity using the data layer's stored connection. An Id of 0 means a
    ''' new record and anything else means an update. Every exception raised inside, including the
    ''' one for a Nothing argument, is caught and rethrown as a plain Exception with a prefixed
    ''' message.
    ''' </summary>
    Public Function Save(ByVal EntityObject As eBOOK.EntityObjects.InternalBooks.CLS_ResultadoProceso_Info) As Integer
        '****************************************************************
        '*Name procedure            : Save
        '*Parameters - I/O          - Description: 
        '*EntityObject -->   I         Por el Método a utilizar
        '*Code Change Description     :Original Version
        '****************************************************************
        Try
            ' A second reference to the same object as EntityObject; both names point at one
            ' instance, so Id is read from the caller's object.
            Dim l_EntityObject As eBOOK.EntityObjects.InternalBooks.CLS_ResultadoProceso_Info
            ' Nothing is rejected before any data-layer call, so no insert or update is tried.
            If Not EntityObject Is Nothing Then
                l_EntityObject = EntityObject

                ' Id 0 is the marker for an unsaved record. Any other value, negative ones
                ' included, takes the update branch.
                If l_EntityObject.Id = 0 Then
                    '=========================================================================================
                    '= Se obtiene el consecutivo para el nuevo registro.===
                    '=========================================================================================
                    Return m_ResultadoProceso_DAL.Insert(EntityObject)
                Else
                    ' The data layer's count decides the result. For Id 15, a count of 1 returns
                    ' 15, and a count of 0 returns 0. A return of 0 can therefore mean either that
                    ' no row was updated or, on the insert branch, whatever 0 means to the data
                    ' layer's Insert.
                    Return If(m_ResultadoProceso_DAL.Update(EntityObject) > 0, l_EntityObject.Id, 0)
                End If

            Else
                ' Raised inside the Try, so it is caught by the handler below and reaches the
                ' caller wrapped in the generic save message.
                Throw New Exception("No se encontro(ron) objeto(s) valido(s) para guardar.")

            End If

        Catch ex As Exception
            ' Only ex.Message goes into the new exception. The original exception type and its
            ' stack trace are not attached, so callers see a plain Exception whose text starts
            ' with the save prefix.
            Throw New Exception(String.Format("Error al intentar guardar el proceso : Error Message-->{0}", ex.Message))

        End Try
    End Function
    ''' <summary>
    ''' Same decision as the other Save, with the connection string passed to Insert or Update on
    ''' this call instead of relying on the data layer's stored value.
    ''' </summary>
    Public Function Save(ByVal EntityObject As eBOOK.EntityObjects.InternalBooks.CLS_ResultadoProceso_Info, ByVal ConnectionString As String) As Integer
        '****************************************************************
        '*Name procedure            : Save
        '*Parameters - I/O          - Description: 
        '*EntityObject -->   I         Por el Método a utilizar
        '*Code Change Description     :Original Version
        '****************************************************************
        Try
            ' Again points at the caller's own object; nothing is copied before the save.
            Dim l_EntityObject As eBOOK.EntityObjects.InternalBooks.CLS_ResultadoProceso_Info
            If Not EntityObject Is Nothing Then
                l_EntityObject = EntityObject

                ' Id 0 sends the entity to Insert on the given connection, and the inserted result
                ' is returned as is.
                If l_EntityObject.Id = 0 Then
                    '=========================================================================================
                    '= Se obtiene el consecutivo para el nuevo registro.===
                    '=========================================================================================
                    Return m_ResultadoProceso_DAL.Insert(EntityObject, ConnectionString)
                Else
                    ' Returns the entity's Id when the update reports more than 0 rows, and 0
                    ' otherwise. For example, Id 7 with 0 rows updated gives 0.
                    Return If(m_ResultadoProceso_DAL.Update(EntityObject, ConnectionString) > 0, l_EntityObject.Id, 0)
                End If

            Else
                ' Thrown for a Nothing entity and then wrapped by the handler below, like any
                ' data-layer failure.
                Throw New Exception("No se encontro(ron) objeto(s) valido(s) para guardar.")

            End If

        Catch ex As Exception
            ' Rewraps with the same prefix as the other Save, keeping only the inner message text.
            Throw New Exception(String.Format("Error al intentar guardar el proceso : Error Message-->{0}", ex.Message))

        End Try
    End Function

End Class
End Namespace
