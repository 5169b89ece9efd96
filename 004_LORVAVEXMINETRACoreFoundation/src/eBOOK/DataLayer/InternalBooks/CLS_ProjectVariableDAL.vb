Imports System.Data.SqlClient
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks

Namespace eBook.DataLayer.InternalBooks
''' <summary>
''' The project variables (book VarProy_Sistema): a value per program, section and variable name,
''' on the columns of the book's template (CLS_ProjectVariableBAL). The text value is kept in
''' ValorString, the number in Valor_N and the date, as ISO text, in Valor_F; the entity's value
''' type, key value and file have no column and are not stored.
''' </summary>
Public Class CLS_ProjectVariableDAL
    Inherits CLS_InternalBookDAL

    ''' <summary>
    ''' The name the base class uses to find the registered header table; HeaderTable throws when it
    ''' is not registered.
    ''' </summary>
    Public Const m_BookName As String = "VarProy_Sistema"

    ''' <summary>
    ''' Maps entity members to columns whose names differ from them, for example ProgramName to
    ''' Funcion and SectionName to Gasto.
    ''' </summary>
    Public Class Column
        Public Const ProgramName As String = "Funcion"
        Public Const SectionName As String = "Gasto"
        Public Const VariableType As String = "Tipo_Variable"
        Public Const VariableName As String = "Variable"
        Public Const TextoValue As String = "ValorString"
        Public Const NumeroValue As String = "Valor_N"
        Public Const FechaValue As String = "Valor_F"
    End Class

    Protected Overrides ReadOnly Property BookName As String
        Get
            Return m_BookName
        End Get
    End Property

    Public Function GetProjectVariable(ByVal Id As Integer) As CLS_ProjectVariableInfo
        ' Returns Nothing when no row has this Id.
        Return First(Query(CLS_MAESTRA.KEY_COLUMN & " = @id", New SqlParameter("@id", Id)))
    End Function

    Public Function GetProjectVariable(ByVal ProgramName As String, ByVal SectionName As String, ByVal VariableName As String) As CLS_ProjectVariableInfo
        ' All three names must match exactly, with Nothing counting as empty. Unlike the e-mail
        ' name lookup, the values are not trimmed. The lowest Id wins when several rows match.
        Return First(Query(String.Format("{0} = @program AND {1} = @section AND {2} = @variable", Column.ProgramName, Column.SectionName,
                                         Column.VariableName),
                           New SqlParameter("@program", If(ProgramName, String.Empty)), New SqlParameter("@section", If(SectionName, String.Empty)), New SqlParameter("@variable", If(VariableName, String.Empty))))
    End Function

    Public Function GetAllProjectVariables() As List(Of CLS_ProjectVariableInfo)
        Dim Result As New List(Of CLS_ProjectVariableInfo)
        ' The empty condition reads every row, in Id order.
        For Each Row As DataRow In Query(String.Empty).Rows
            Result.Add(ToInfo(Row))
        Next
        Return Result
    End Function

    Public Function Insert(ByVal Variable As CLS_ProjectVariableInfo) As Integer
        ' Writes the new identity back into Variable.Id as well as returning it.
        Variable.Id = MyBase.Insert(Values(Variable))
        Return Variable.Id
    End Function

    Public Function Update(ByVal Variable As CLS_ProjectVariableInfo) As Integer
        ' Returns the rows written, 0 when the Id does not exist, rather than the Id that the
        ' e-mail template Update returns.
        Return MyBase.Update(Variable.Id, Values(Variable))
    End Function

    ''' <summary>
    ''' Deletes variable Id; returns the rows deleted.
    ''' </summary>
    Public Function DeleteProjectVariable(ByVal Id As Short) As Short
        ' The Short Id is widened to Integer for the parameter, and the deleted count is narrowed
        ' back to Short.
        Return CShort(Delete(CLS_MAESTRA.KEY_COLUMN & " = @id", New SqlParameter("@id", CInt(Id))))
    End Function

    Private Shared Function First(ByVal Table As DataTable) As CLS_ProjectVariableInfo
        ' Returns Nothing when there are no rows; only the first row is mapped.
        If Table Is Nothing OrElse Table.Rows.Count = 0 Then Return Nothing
        Return ToInfo(Table.Rows(0))
    End Function

    Private Shared Function ToInfo(ByVal Row As DataRow) As CLS_ProjectVariableInfo
        Dim Info As New CLS_ProjectVariableInfo
        With Info
            .Id = Field(Of Integer)(Row, CLS_MAESTRA.KEY_COLUMN)
            .ProgramName = Field(Of String)(Row, Column.ProgramName, String.Empty)
            .SectionName = Field(Of String)(Row, Column.SectionName, String.Empty)
            .VariableName = Field(Of String)(Row, Column.VariableName, String.Empty)
            .VariableType = Field(Of String)(Row, Column.VariableType, String.Empty)
            .TextoValue = Field(Of String)(Row, Column.TextoValue, String.Empty)
            ' A NULL number reads as 0.
            .NumeroValue = Field(Of Double)(Row, Column.NumeroValue)
            Dim FechaValue As Date
            ' The date column holds text parsed with the invariant culture. Empty or unparseable
            ' text leaves FechaValue at its default.
            If Date.TryParse(Field(Of String)(Row, Column.FechaValue, String.Empty), Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, FechaValue) Then .FechaValue = FechaValue
        End With
        Return Info
    End Function

    Private Shared Function Values(ByVal Variable As CLS_ProjectVariableInfo) As Dictionary(Of String, Object)
        With Variable
            ' Every column is written on each Insert and Update. Date.MinValue is stored as NULL,
            ' because the base turns Nothing into DBNull. Other dates use the sortable pattern
            ' yyyy-MM-ddTHH:mm:ss, which the invariant parse in ToInfo reads back.
            Return New Dictionary(Of String, Object) From {
                {Column.ProgramName, .ProgramName},
                {Column.SectionName, .SectionName},
                {Column.VariableName, .VariableName},
                {Column.VariableType, .VariableType},
                {Column.TextoValue, .TextoValue},
                {Column.NumeroValue, .NumeroValue},
                {Column.FechaValue, If(.FechaValue = Date.MinValue, Nothing, .FechaValue.ToString("s", Globalization.CultureInfo.InvariantCulture))}}
        End With
    End Function
End Class
End Namespace
