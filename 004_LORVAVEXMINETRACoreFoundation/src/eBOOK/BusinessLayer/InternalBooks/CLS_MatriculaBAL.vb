Imports System.Data.SqlClient
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports F = LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_MatriculaInfo.DatabaseFieldNames

Namespace eBook.BusinessLayer.InternalBooks
''' <summary>
''' Folio series (book Matriculas): the next folio of each series.
''' </summary>
Public Class CLS_MatriculaBAL
    Inherits CLS_InternalBook

    Public Const m_BookName As String = "Matriculas"

    Public Overrides ReadOnly Property BookName As String
        Get
            Return m_BookName
        End Get
    End Property

    Public Overrides ReadOnly Property BookDescription As String
        Get
            Return "Series de folios"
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
        Return HeaderFields({F.Serie, "Serie", TemplateFieldType.VarChar, 50}, {F.Descripcion, "Descripción", TemplateFieldType.VarChar, 200}, {F.NextFol, "Siguiente folio", TemplateFieldType.Int})
    End Function

    ''' <summary>
    ''' The series Serie, or Nothing.
    ''' </summary>
    Public Function GetMatriculas(ByVal Serie As String) As CLS_MatriculaInfo
        ' A null Serie becomes an empty string, so it can match only a series stored as empty
        ' text. The parameter keeps the value out of the filter text.
        Dim Table As DataTable = Rows().Rows(F.Serie & " = @serie", New SqlParameter("@serie", If(Serie, String.Empty)))
        If Table.Rows.Count = 0 Then Return Nothing
        ' When several rows share the series, only the first one returned is used.
        Dim Row As DataRow = Table.Rows(0)
        ' Text fields default to an empty string when the row holds none. NextFol is read with no
        ' default given.
        Return New CLS_MatriculaInfo With {.Id = DataLayer.InternalBooks.CLS_BookRowsDAL.Value(Of Integer)(Row, DataLayer.CLS_MAESTRA.KEY_COLUMN),
                                           .Serie = DataLayer.InternalBooks.CLS_BookRowsDAL.Value(Of String)(Row, F.Serie, String.Empty),
                                           .Descripcion = DataLayer.InternalBooks.CLS_BookRowsDAL.Value(Of String)(Row, F.Descripcion, String.Empty),
                                           .NextFol = DataLayer.InternalBooks.CLS_BookRowsDAL.Value(Of Integer)(Row, F.NextFol)}
    End Function

    Public Function Insert(ByVal Matricula As CLS_MatriculaInfo) As Integer
        ' Id is left out of the dictionary; the key that Add returns is written back into the
        ' caller's object, so the object carries its new Id after the call.
        Matricula.Id = Rows().Add(New Dictionary(Of String, Object) From {{F.Serie, Matricula.Serie}, {F.Descripcion, Matricula.Descripcion}, {F.NextFol, Matricula.NextFol}})
        Return Matricula.Id
    End Function

    ''' <summary>
    ''' The next folio of series Serie; throws when the series does not exist.
    ''' </summary>
    Public Function GetFolio(ByVal Serie As String) As Integer
        ' Reading and advancing are separate steps: this call only returns the stored NextFol, and
        ' UpdateFol must be called to move the series on.
        Dim Matricula As CLS_MatriculaInfo = GetMatriculas(Serie)
        If Matricula Is Nothing Then Throw New Exception(String.Format("No existe la serie de folios {0}.", Serie))
        Return Matricula.NextFol
    End Function

    ''' <summary>
    ''' Moves series Serie to its following folio; returns the rows changed.
    ''' </summary>
    Public Function UpdateFol(ByVal Serie As String) As Integer
        ' The increment runs in SQL, so the new value is built from the stored one. For example,
        ' NextFol 41 becomes 42. A series that does not exist changes no rows and returns 0, with
        ' no exception.
        Return LORVAVEX.EVRERA.DataAccess.SqlHelper.ExecuteNonQuery(String.Format("UPDATE {0} SET {1} = {1} + 1 WHERE {2} = @serie",
                                                                                  DataLayer.CLS_MAESTRA.QuoteName(HeaderTable()), F.NextFol, F.Serie),
                                                                    ConnectionString, New SqlParameter("@serie", If(Serie, String.Empty)))
    End Function

    Private Function HeaderTable() As String
        ' The header table name is looked up again on every call through CLS_MAESTRA, using the
        ' instance's current ConnectionString.
        Return New DataLayer.CLS_MAESTRA With {.ConnectionString = ConnectionString}.GetHeaderTableName(m_BookName)
    End Function

    Private Function Rows() As DataLayer.InternalBooks.CLS_BookRowsDAL
        ' Each call builds a new data-access object bound to this book and the current
        ' ConnectionString, so a changed connection string takes effect on the next call.
        Return New DataLayer.InternalBooks.CLS_BookRowsDAL(m_BookName, ConnectionString)
    End Function
End Class
End Namespace
