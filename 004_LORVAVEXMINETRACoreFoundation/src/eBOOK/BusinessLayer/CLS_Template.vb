Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects

Namespace eBook.BusinessLayer
''' <summary>
''' A book template with its fields. Templates are found by their name (Description); saving an
''' existing one also adds the new fields' columns to the tables of the books that use it.
''' </summary>
Public Class CLS_Template
    Inherits CLS_TemplateInfo

    ''' <summary>
    ''' All reads and writes go through this object. The ConnectionString property forwards to it,
    ''' so the data layer, VerifyTemplateStruct and UpdateBookTables all use the same connection.
    ''' </summary>
    Private ReadOnly m_DAL As New DataLayer.CLS_Template

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Loads the stored template TemplateId with its fields; an unknown Id leaves an empty one.
    ''' </summary>
    Public Sub New(ByVal TemplateId As Integer)
        ' When no header is found, Id stays 0 and Fields stays Nothing.
        Load(TemplateId)
    End Sub

    ''' <summary>
    ''' Nothing after the parameterless constructor or an unknown Id. VerifyTemplateStruct treats
    ''' Nothing as "no fields to check".
    ''' </summary>
    Public Property Fields As CLS_Template_Field_Collection

    Public Property ConnectionString As String
        Get
            Return m_DAL.ConnectionString
        End Get
        Set(value As String)
            m_DAL.ConnectionString = value
        End Set
    End Property

    ''' <summary>
    ''' Stores the template and its fields; returns its Id. The template needs a name.
    ''' </summary>
    Public Function Save() As Integer
        If String.IsNullOrWhiteSpace(Description) Then Throw New Exception("La plantilla no tiene nombre.")
        ' Without an Id, the template is looked up by name. Saving a fresh object under a stored
        ' template's name therefore updates that template instead of inserting a second one.
        If Id <= 0 Then Id = m_DAL.GetTemplateId(Description)
        If Id <= 0 Then
            ' InsertHeader must run first because SaveFields needs the Id it returns.
            Id = m_DAL.InsertHeader(Me)
            m_DAL.SaveFields(Id, Fields)
        Else
            m_DAL.UpdateHeader(Me)
            m_DAL.SaveFields(Id, Fields)
            ' Runs only for a template that was already stored, and only after SaveFields, because
            ' UpdateBookTables receives just the Id when it extends the book tables.
            UpdateBookTables()
        End If
        Return Id
    End Function

    ''' <summary>
    ''' Finds the stored template of this name and returns its Id, storing it first when there is
    ''' none. Verified tells whether the stored fields already hold every field of this template;
    ''' when they do not and UpdateStructure is set, this template is saved over the stored one.
    ''' </summary>
    Public Function VerifyTemplateStruct(ByVal ConnectionString As String, ByRef Verified As Boolean, Optional ByVal UpdateStructure As Boolean = False) As Integer
        ' A blank argument keeps the connection already set.
        If Not String.IsNullOrWhiteSpace(ConnectionString) Then Me.ConnectionString = ConnectionString
        Verified = False
        Dim StoredId As Integer = m_DAL.GetTemplateId(Description)
        If StoredId <= 0 Then
            ' Clears any stale Id so that Save looks the template up by name again and, finding
            ' none, inserts it. A template stored from these fields matches itself, so Verified is
            ' True.
            Id = 0
            Verified = True
            Return Save()
        End If
        Id = StoredId
        ' Only names are compared, through GetField, which trims and ignores case. Changed types
        ' or lengths are not detected, and stored fields absent here are ignored. Example: this
        ' template has Mes and Nombre and the stored one has only Mes, so Verified becomes False.
        Dim Stored As CLS_Template_Field_Collection = ReadFields(StoredId)
        Verified = True
        If Fields IsNot Nothing Then
            For Each Field As CLS_Template_Fields In Fields
                If Stored.GetField(Field.FieldName) Is Nothing Then Verified = False : Exit For
            Next
        End If
        ' Id is already set, so Save takes its update branch. That branch also adds the new
        ' fields' columns to the tables of every book on the template. The Id returned is StoredId
        ' either way.
        If Not Verified AndAlso UpdateStructure Then Save()
        Return Id
    End Function

    Private Sub Load(ByVal TemplateId As Integer)
        Dim Header As DataRow = m_DAL.GetHeader(TemplateId)
        If Header Is Nothing Then Return
        Id = TemplateId
        ' Each column is read only when not DBNull, so a null column keeps the CLS_TemplateInfo
        ' default (an empty string, or eType.Book). TIPO goes through CInt before the cast to
        ' eType.
        If Not IsDBNull(Header(FieldName.Description)) Then Description = CStr(Header(FieldName.Description)).Trim
        If Not IsDBNull(Header(FieldName.Version)) Then Version = CStr(Header(FieldName.Version)).Trim
        If Not IsDBNull(Header(FieldName.TemplateType)) Then TemplateType = CType(CInt(Header(FieldName.TemplateType)), eType)
        If Not IsDBNull(Header(FieldName.LastPassword)) Then LastPassword = CStr(Header(FieldName.LastPassword)).Trim
        Fields = ReadFields(TemplateId)
    End Sub

    ''' <summary>
    ''' Never returns Nothing; a missing table gives an empty collection. VerifyTemplateStruct
    ''' relies on this to call GetField on the result.
    ''' </summary>
    Private Function ReadFields(ByVal TemplateId As Integer) As CLS_Template_Field_Collection
        Dim Result As New CLS_Template_Field_Collection
        Dim Table As DataTable = m_DAL.GetFields(TemplateId)
        If Table Is Nothing Then Return Result
        For Each Row As DataRow In Table.Rows
            ' Returns Nothing when the column is absent or DBNull. Each guarded property below
            ' then keeps its default, so the same reader works on field tables that lack some
            ' columns.
            Dim Value = Function(Column As String) As Object
                            If Not Row.Table.Columns.Contains(Column) OrElse IsDBNull(Row(Column)) Then Return Nothing
                            Return Row(Column)
                        End Function
            Dim Field As New CLS_Template_Fields With {.TemplateId = TemplateId}
            With Field
                ' Read without a guard. A row with no name, or with a name already read, makes
                ' Result.Add throw ArgumentException, because the collection rejects blank and
                ' repeated names.
                .FieldName = CStr(Value(DataLayer.CLS_Template.FieldColumn.FieldName))
                If Value(DataLayer.CLS_Template.FieldColumn.Id) IsNot Nothing Then .Id = CInt(Value(DataLayer.CLS_Template.FieldColumn.Id))
                If Value(DataLayer.CLS_Template.FieldColumn.Description) IsNot Nothing Then .Description = CStr(Value(DataLayer.CLS_Template.FieldColumn.Description))
                ' Only the first character is kept, so "Detalle" gives 'D'. A null or empty value
                ' keeps the default section.
                If Not String.IsNullOrEmpty(CStr(Value(DataLayer.CLS_Template.FieldColumn.SectionType))) Then .SectionType = CStr(Value(DataLayer.CLS_Template.FieldColumn.SectionType)).Chars(0)
                If Value(DataLayer.CLS_Template.FieldColumn.FieldType) IsNot Nothing Then .FieldType = CStr(Value(DataLayer.CLS_Template.FieldColumn.FieldType))
                If Value(DataLayer.CLS_Template.FieldColumn.Length) IsNot Nothing Then .Length = CInt(Value(DataLayer.CLS_Template.FieldColumn.Length))
                If Value(DataLayer.CLS_Template.FieldColumn.IsMandatory) IsNot Nothing Then .IsMandatory = CBool(Value(DataLayer.CLS_Template.FieldColumn.IsMandatory))
                If Value(DataLayer.CLS_Template.FieldColumn.TabIndex) IsNot Nothing Then .TabIndex = CInt(Value(DataLayer.CLS_Template.FieldColumn.TabIndex))
                If Value(DataLayer.CLS_Template.FieldColumn.Coord_X) IsNot Nothing Then .Coord_X = CInt(Value(DataLayer.CLS_Template.FieldColumn.Coord_X))
                If Value(DataLayer.CLS_Template.FieldColumn.Coord_Y) IsNot Nothing Then .Coord_Y = CInt(Value(DataLayer.CLS_Template.FieldColumn.Coord_Y))
                If Value(DataLayer.CLS_Template.FieldColumn.Width) IsNot Nothing Then .Width = CInt(Value(DataLayer.CLS_Template.FieldColumn.Width))
                If Value(DataLayer.CLS_Template.FieldColumn.HelpId) IsNot Nothing Then .HelpId = CInt(Value(DataLayer.CLS_Template.FieldColumn.HelpId))
                If Value(DataLayer.CLS_Template.FieldColumn.Letter) IsNot Nothing Then .Letter = CStr(Value(DataLayer.CLS_Template.FieldColumn.Letter))
                If Value(DataLayer.CLS_Template.FieldColumn.DefaultValue) IsNot Nothing Then .DefaultValue = CStr(Value(DataLayer.CLS_Template.FieldColumn.DefaultValue))
                If Value(DataLayer.CLS_Template.FieldColumn.ReadOnly) IsNot Nothing Then .ReadOnly = CBool(Value(DataLayer.CLS_Template.FieldColumn.ReadOnly))
                If Value(DataLayer.CLS_Template.FieldColumn.Unique) IsNot Nothing Then .Unique = CBool(Value(DataLayer.CLS_Template.FieldColumn.Unique))
                If Value(DataLayer.CLS_Template.FieldColumn.BaseField) IsNot Nothing Then .BaseField = CInt(Value(DataLayer.CLS_Template.FieldColumn.BaseField))
            End With
            Result.Add(Field)
        Next
        Return Result
    End Function

    ''' <summary>
    ''' Adds the columns of new fields to the header and detail tables of the books on this template.
    ''' </summary>
    Private Sub UpdateBookTables()
        ' Books are found by this template's Id, using the connection held by the data layer.
        Dim Books As List(Of CLS_BookInfo) = New DataLayer.CLS_Conf_Bloq(ConnectionString).SimpleHelp_FindBy(New CLS_BookInfo With {.TemplateId = Id})
        Dim Creator As New DataLayer.CLS_MAESTRA With {.ConnectionString = ConnectionString}
        For Each Book As CLS_BookInfo In Books
            ' Both the header table and the detail table of every book are extended, whichever
            ' sections the fields belong to.
            Creator.CreateTabEnc(DataLayer.CLS_MAESTRA.HeaderTableOf(Book), Id)
            Creator.CreateTabDet(DataLayer.CLS_MAESTRA.DetailTableOf(Book), Id)
        Next
    End Sub
End Class
End Namespace
