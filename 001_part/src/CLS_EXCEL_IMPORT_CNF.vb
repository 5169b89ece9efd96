Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA.DataAccess

''' <summary>
''' The saved column mapping of a book imported from a workbook: the sheet, the last file and, by
''' position of the source column, whether it is taken in, its name and its type; ColumnCode holds
''' the source positions of the columns taken in. One row of CONF_IMPORT_EXCEL per imported book.
''' </summary>
Public Class CLS_EXCEL_IMPORT_CNF

    Public Property BookName As String = String.Empty
    Public Property bookCode As Integer
    Public Property templateCode As Integer
    Public Property lastFileImported As String = String.Empty
    Public Property lastImportDate As Date
    Public Property WorkSheetName As String = String.Empty
    Public Property ColumnCode As Integer() = New Integer() {}
    Public Property ColumnName As String() = New String() {}
    Public Property ColumnType As String() = New String() {}
    Public Property IncludeColumn As String() = New String() {}

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Loads the saved mapping ConfigId (the row of the settings book) of template TemplateCode;
    ''' BookName is the name the caller knows it by.
    ''' </summary>
    Public Sub New(ByVal TemplateCode As Integer, ByVal ConfigId As Integer, ByVal BookName As String)
        Dim Table As DataTable = SqlHelper.ExecuteDatatable("SELECT * FROM " & CLS_CONFIGIMPORTEXCEL.TABLE_NAME & " WHERE Id = @id AND CVE_DOC = @template",
                                                            LORVAVEX.EVRERA.[GLOBAL].CONFIG.SystemConnectionString, New SqlParameter("@id", ConfigId), New SqlParameter("@template", TemplateCode))
        If Table.Rows.Count = 0 Then Throw New Exception(String.Format("No hay una configuración de importación guardada para {0}.", BookName))
        Dim Row As DataRow = Table.Rows(0)
        Me.BookName = If(IsDBNull(Row("NOMBRE")), If(BookName, String.Empty), CStr(Row("NOMBRE")))
        Me.bookCode = CInt(Row("CVE_BLOQ"))
        Me.templateCode = TemplateCode
        Me.WorkSheetName = If(IsDBNull(Row("HOJA")), String.Empty, CStr(Row("HOJA")))
        Me.lastFileImported = If(IsDBNull(Row("ARCHIVO")), String.Empty, CStr(Row("ARCHIVO")))
        If Not IsDBNull(Row("FECHA")) Then Me.lastImportDate = CDate(Row("FECHA"))
        ReadColumns(XElement.Parse(CStr(Row("COLUMNAS"))))
    End Sub

    ''' <summary>
    ''' Saves the mapping of bookCode, over the one it had.
    ''' </summary>
    Public Sub saveConf()
        Dim Connection As String = LORVAVEX.EVRERA.[GLOBAL].CONFIG.SystemConnectionString
        Dim Values As SqlParameter() = {New SqlParameter("@book", bookCode), New SqlParameter("@template", templateCode), New SqlParameter("@name", If(BookName, String.Empty)),
                                        New SqlParameter("@sheet", If(WorkSheetName, String.Empty)), New SqlParameter("@file", If(lastFileImported, String.Empty)),
                                        New SqlParameter("@date", lastImportDate), New SqlParameter("@virtual", IsVirtual), New SqlParameter("@columns", WriteColumns().ToString())}
        Dim Sql As String
        If CInt(SqlHelper.ExecuteScalar("SELECT COUNT(*) FROM " & CLS_CONFIGIMPORTEXCEL.TABLE_NAME & " WHERE CVE_BLOQ = @book", Connection, New SqlParameter("@book", bookCode))) > 0 Then
            Sql = "UPDATE " & CLS_CONFIGIMPORTEXCEL.TABLE_NAME & " SET CVE_DOC = @template, NOMBRE = @name, HOJA = @sheet, ARCHIVO = @file, FECHA = @date, ES_VIRTUAL = @virtual, COLUMNAS = @columns WHERE CVE_BLOQ = @book"
        Else
            Sql = "INSERT INTO " & CLS_CONFIGIMPORTEXCEL.TABLE_NAME & " (CVE_BLOQ, CVE_DOC, NOMBRE, HOJA, ARCHIVO, FECHA, ES_VIRTUAL, COLUMNAS) VALUES (@book, @template, @name, @sheet, @file, @date, @virtual, @columns)"
        End If
        SqlHelper.ExecuteNonQuery(Sql, Connection, Values)
    End Sub

    ''' <summary>
    ''' True for the mapping of a virtual book made from a file.
    ''' </summary>
    Protected Overridable ReadOnly Property IsVirtual As Boolean
        Get
            Return False
        End Get
    End Property

    Protected Overridable Function WriteColumns() As XElement
        Return New XElement("Columnas", Values("Codigo", ColumnCode.Select(Function(c) CStr(c))), Values("Incluir", IncludeColumn),
                            Values("Nombre", ColumnName), Values("Tipo", ColumnType))
    End Function

    Protected Overridable Sub ReadColumns(ByVal Columns As XElement)
        ColumnCode = Values(Columns, "Codigo").Select(Function(v) CInt(v)).ToArray()
        IncludeColumn = Values(Columns, "Incluir")
        ColumnName = Values(Columns, "Nombre")
        ColumnType = Values(Columns, "Tipo")
    End Sub

    Protected Shared Function Values(ByVal Name As String, ByVal Items As IEnumerable(Of String)) As XElement
        Return New XElement(Name, If(Items, New String() {}).Select(Function(v) New XElement("v", If(v, String.Empty))))
    End Function

    Protected Shared Function Values(ByVal Columns As XElement, ByVal Name As String) As String()
        Dim List As XElement = Columns.Element(Name)
        If List Is Nothing Then Return New String() {}
        Return List.Elements("v").Select(Function(v) v.Value).ToArray()
    End Function

End Class
