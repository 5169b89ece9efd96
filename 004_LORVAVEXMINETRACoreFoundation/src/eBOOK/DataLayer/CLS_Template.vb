Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA.DataAccess

Namespace eBook.DataLayer
''' <summary>
''' Storage of book templates: the header in PLANTILLA and one row per field in PLANTILLA_CAMPOS.
''' </summary>
Public Class CLS_Template
    Public Const TABLE_NAME As String = "PLANTILLA"
    Public Const FIELDS_TABLE_NAME As String = "PLANTILLA_CAMPOS"

    ''' <summary>
    ''' Columns of PLANTILLA_CAMPOS.
    ''' </summary>
    Public Class FieldColumn
        Public Const Id As String = "ID"
        Public Const TemplateId As String = "CVE_DOC"
        Public Const FieldName As String = "NOMBRE_CAMPO"
        Public Const Description As String = "DESCRIPCION"
        Public Const SectionType As String = "SECCION"
        Public Const FieldType As String = "TIPO_CAMPO"
        Public Const Length As String = "LONGITUD"
        Public Const IsMandatory As String = "OBLIGATORIO"
        Public Const TabIndex As String = "INDICE"
        Public Const Coord_X As String = "COORD_X"
        Public Const Coord_Y As String = "COORD_Y"
        Public Const Width As String = "ANCHO"
        Public Const HelpId As String = "ID_AYUDA"
        Public Const Letter As String = "LETRA"
        Public Const DefaultValue As String = "VALOR_DEFAULT"
        Public Const [ReadOnly] As String = "SOLO_LECTURA"
        Public Const Unique As String = "UNICO"
        Public Const BaseField As String = "CAMPO_BASE"
    End Class

    Public Sub New()
        If LORVAVEX.EVRERA.[GLOBAL].CONFIG IsNot Nothing Then Me.ConnectionString = LORVAVEX.EVRERA.[GLOBAL].CONFIG.SystemConnectionString
    End Sub

    Public Property ConnectionString As String

    Public Function GetHeader(ByVal TemplateId As Integer) As DataRow
        Dim Table As DataTable = SqlHelper.ExecuteDatatable(String.Format("SELECT * FROM {0} WHERE {1} = @id", TABLE_NAME, BusinessLayer.CLS_TemplateInfo.FieldName.Id),
                                                            ConnectionString, New SqlParameter("@id", TemplateId))
        If Table Is Nothing OrElse Table.Rows.Count = 0 Then Return Nothing
        Return Table.Rows(0)
    End Function

    ''' <summary>
    ''' Id of the template named Description, or 0.
    ''' </summary>
    Public Function GetTemplateId(ByVal Description As String) As Integer
        Dim Value As Object = SqlHelper.ExecuteScalar(String.Format("SELECT {0} FROM {1} WHERE {2} = @desc", BusinessLayer.CLS_TemplateInfo.FieldName.Id, TABLE_NAME,
                                                                    BusinessLayer.CLS_TemplateInfo.FieldName.Description), ConnectionString, New SqlParameter("@desc", If(Description, String.Empty).Trim))
        If Value Is Nothing OrElse IsDBNull(Value) Then Return 0
        Return CInt(Value)
    End Function

    Public Function GetFields(ByVal TemplateId As Integer) As DataTable
        Return SqlHelper.ExecuteDatatable(String.Format("SELECT * FROM {0} WHERE {1} = @id ORDER BY {2}, {3}", FIELDS_TABLE_NAME, FieldColumn.TemplateId, FieldColumn.TabIndex, FieldColumn.Id),
                                          ConnectionString, New SqlParameter("@id", TemplateId))
    End Function

    Public Function InsertHeader(ByVal Template As BusinessLayer.CLS_TemplateInfo) As Integer
        Dim Sql As String = String.Format("INSERT INTO {0} ({1}, {2}, {3}, {4}, {5}) VALUES (@desc, @version, @type, @user, @date); SELECT SCOPE_IDENTITY()", TABLE_NAME,
                                          BusinessLayer.CLS_TemplateInfo.FieldName.Description, BusinessLayer.CLS_TemplateInfo.FieldName.Version, BusinessLayer.CLS_TemplateInfo.FieldName.TemplateType,
                                          BusinessLayer.CLS_TemplateInfo.FieldName.LastPassword, BusinessLayer.CLS_TemplateInfo.FieldName.LastModification)
        Return CInt(SqlHelper.ExecuteScalar(Sql, ConnectionString, HeaderParameters(Template)))
    End Function

    Public Function UpdateHeader(ByVal Template As BusinessLayer.CLS_TemplateInfo) As Integer
        Dim Sql As String = String.Format("UPDATE {0} SET {1} = @desc, {2} = @version, {3} = @type, {4} = @user, {5} = @date WHERE {6} = @id", TABLE_NAME,
                                          BusinessLayer.CLS_TemplateInfo.FieldName.Description, BusinessLayer.CLS_TemplateInfo.FieldName.Version, BusinessLayer.CLS_TemplateInfo.FieldName.TemplateType,
                                          BusinessLayer.CLS_TemplateInfo.FieldName.LastPassword, BusinessLayer.CLS_TemplateInfo.FieldName.LastModification, BusinessLayer.CLS_TemplateInfo.FieldName.Id)
        Dim Values As New List(Of SqlParameter)(HeaderParameters(Template))
        Values.Add(New SqlParameter("@id", Template.Id))
        Return SqlHelper.ExecuteNonQuery(Sql, ConnectionString, Values.ToArray)
    End Function

    ''' <summary>
    ''' Replaces the stored fields of template TemplateId with Fields.
    ''' </summary>
    Public Sub SaveFields(ByVal TemplateId As Integer, ByVal Fields As BusinessLayer.CLS_Template_Field_Collection)
        SqlHelper.ExecuteNonQuery(String.Format("DELETE FROM {0} WHERE {1} = @id", FIELDS_TABLE_NAME, FieldColumn.TemplateId), ConnectionString, New SqlParameter("@id", TemplateId))
        If Fields Is Nothing Then Return
        For Each Field As BusinessLayer.CLS_Template_Fields In Fields
            Dim Values As New List(Of SqlParameter)
            Dim Add = Sub(Column As String, Value As Object)
                          Values.Add(New SqlParameter("@p" & Values.Count, If(Value, DBNull.Value)) With {.SourceColumn = Column})
                      End Sub
            Add(FieldColumn.TemplateId, TemplateId)
            Add(FieldColumn.FieldName, Field.FieldName)
            Add(FieldColumn.Description, Field.Description)
            Add(FieldColumn.SectionType, If(Field.SectionType = Chr(0), String.Empty, CStr(Field.SectionType)))
            Add(FieldColumn.FieldType, Field.FieldType)
            Add(FieldColumn.Length, Field.Length)
            Add(FieldColumn.IsMandatory, Field.IsMandatory)
            Add(FieldColumn.TabIndex, Field.TabIndex)
            Add(FieldColumn.Coord_X, Field.Coord_X)
            Add(FieldColumn.Coord_Y, Field.Coord_Y)
            Add(FieldColumn.Width, Field.Width)
            Add(FieldColumn.HelpId, Field.HelpId)
            Add(FieldColumn.Letter, Field.Letter)
            Add(FieldColumn.DefaultValue, Field.DefaultValue)
            Add(FieldColumn.ReadOnly, Field.ReadOnly)
            Add(FieldColumn.Unique, Field.Unique)
            Add(FieldColumn.BaseField, Field.BaseField)
            SqlHelper.ExecuteNonQuery(String.Format("INSERT INTO {0} ({1}) VALUES ({2})", FIELDS_TABLE_NAME, String.Join(", ", Values.Select(Function(p) p.SourceColumn)),
                                                    String.Join(", ", Values.Select(Function(p) p.ParameterName))), ConnectionString, Values.ToArray)
        Next
    End Sub

    Private Shared Function HeaderParameters(ByVal Template As BusinessLayer.CLS_TemplateInfo) As SqlParameter()
        Return {New SqlParameter("@desc", If(Template.Description, String.Empty).Trim), New SqlParameter("@version", If(Template.Version, String.Empty)),
                New SqlParameter("@type", CInt(Template.TemplateType)), New SqlParameter("@user", If(Template.LastPassword, String.Empty)), New SqlParameter("@date", Now)}
    End Function
End Class
End Namespace
