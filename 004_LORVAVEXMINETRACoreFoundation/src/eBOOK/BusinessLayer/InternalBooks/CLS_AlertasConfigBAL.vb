Imports System.Data.SqlClient
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports F = LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_AlertasConfigInfo.DataBaseFieldNames

Namespace eBook.BusinessLayer.InternalBooks
''' <summary>
''' The alerts shown to the users when the shell starts (book AlertasConfig): title, value,
''' instructions, the process they belong to and whether they are active.
''' </summary>
Public Class CLS_AlertasConfigBAL
    Inherits CLS_InternalBook

    Public Const m_BookName As String = "AlertasConfig"

    Public Overrides ReadOnly Property BookName As String
        Get
            Return m_BookName
        End Get
    End Property

    Public Overrides ReadOnly Property BookDescription As String
        Get
            Return "Configuración de alertas"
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
        Return HeaderFields({F.Titulo, "Título", TemplateFieldType.VarChar, 100}, {F.Valor, "Valor", TemplateFieldType.VarChar, 500},
                            {F.Instrucciones, "Instrucciones", TemplateFieldType.Memo, 4000}, {F.Activo, "Activa", TemplateFieldType.Int},
                            {F.IdProceso, "Proceso", TemplateFieldType.Int})
    End Function

    ''' <summary>
    ''' The active alerts, or Nothing when the alerts book does not exist.
    ''' </summary>
    Public Function VerifyNewAlerts() As List(Of CLS_AlertasConfigInfo)
        If String.IsNullOrWhiteSpace(New DataLayer.CLS_MAESTRA With {.ConnectionString = ConnectionString}.GetHeaderTableName(m_BookName)) Then Return Nothing
        Dim Result As New List(Of CLS_AlertasConfigInfo)
        For Each Row As DataRow In New DataLayer.InternalBooks.CLS_BookRowsDAL(m_BookName, ConnectionString).Rows(F.Activo & " <> 0").Rows
            Result.Add(New CLS_AlertasConfigInfo With {
                .Id = DataLayer.InternalBooks.CLS_BookRowsDAL.Value(Of Integer)(Row, DataLayer.CLS_MAESTRA.KEY_COLUMN),
                .Titulo = DataLayer.InternalBooks.CLS_BookRowsDAL.Value(Of String)(Row, F.Titulo, String.Empty),
                .Valor = DataLayer.InternalBooks.CLS_BookRowsDAL.Value(Of String)(Row, F.Valor, String.Empty),
                .Instrucciones = DataLayer.InternalBooks.CLS_BookRowsDAL.Value(Of String)(Row, F.Instrucciones, String.Empty),
                .Activo = DataLayer.InternalBooks.CLS_BookRowsDAL.Value(Of Integer)(Row, F.Activo),
                .IdProceso = DataLayer.InternalBooks.CLS_BookRowsDAL.Value(Of Integer)(Row, F.IdProceso)})
        Next
        Return Result
    End Function

    ''' <summary>
    ''' Runs UpdateSql, the caller's statement that moves program Program's process month for
    ''' section Section, on the system database; returns the rows it changed.
    ''' </summary>
    Public Function UpdateProcessMonth(ByVal UpdateSql As String, ByVal Program As String, ByVal Section As String) As Integer
        If String.IsNullOrWhiteSpace(UpdateSql) Then Throw New Exception(String.Format("No hay instrucción para actualizar el mes de proceso de {0} {1}.", Program, Section))
        Return LORVAVEX.EVRERA.DataAccess.SqlHelper.ExecuteNonQuery(UpdateSql, ConnectionString)
    End Function
End Class
End Namespace
