Imports System.Data.SqlClient
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks

Namespace eBook.DataLayer.InternalBooks
''' <summary>
''' The project variables (book VarProy_Sistema): a value per program, section and variable name.
''' </summary>
Public Class CLS_ProjectVariableDAL
    Inherits CLS_InternalBookDAL

    Public Const m_BookName As String = "VarProy_Sistema"

    Protected Overrides ReadOnly Property BookName As String
        Get
            Return m_BookName
        End Get
    End Property

    Public Function GetProjectVariable(ByVal Id As Integer) As CLS_ProjectVariableInfo
        Return First(Query(CLS_MAESTRA.KEY_COLUMN & " = @id", New SqlParameter("@id", Id)))
    End Function

    Public Function GetProjectVariable(ByVal ProgramName As String, ByVal SectionName As String, ByVal VariableName As String) As CLS_ProjectVariableInfo
        Return First(Query(String.Format("{0} = @program AND {1} = @section AND {2} = @variable", CLS_ProjectVariableInfo.DBFieldName.ProgramName, CLS_ProjectVariableInfo.DBFieldName.SectionName,
                                         CLS_ProjectVariableInfo.DBFieldName.VariableName),
                           New SqlParameter("@program", If(ProgramName, String.Empty)), New SqlParameter("@section", If(SectionName, String.Empty)), New SqlParameter("@variable", If(VariableName, String.Empty))))
    End Function

    Public Function GetAllProjectVariables() As List(Of CLS_ProjectVariableInfo)
        Dim Result As New List(Of CLS_ProjectVariableInfo)
        For Each Row As DataRow In Query(String.Empty).Rows
            Result.Add(ToInfo(Row))
        Next
        Return Result
    End Function

    Public Function Insert(ByVal Variable As CLS_ProjectVariableInfo) As Integer
        Variable.Id = MyBase.Insert(Values(Variable))
        Return Variable.Id
    End Function

    Public Function Update(ByVal Variable As CLS_ProjectVariableInfo) As Integer
        Return MyBase.Update(Variable.Id, Values(Variable))
    End Function

    ''' <summary>
    ''' Deletes variable Id; returns the rows deleted.
    ''' </summary>
    Public Function DeleteProjectVariable(ByVal Id As Short) As Short
        Return CShort(Delete(CLS_MAESTRA.KEY_COLUMN & " = @id", New SqlParameter("@id", CInt(Id))))
    End Function

    Private Shared Function First(ByVal Table As DataTable) As CLS_ProjectVariableInfo
        If Table Is Nothing OrElse Table.Rows.Count = 0 Then Return Nothing
        Return ToInfo(Table.Rows(0))
    End Function

    Private Shared Function ToInfo(ByVal Row As DataRow) As CLS_ProjectVariableInfo
        Dim Info As New CLS_ProjectVariableInfo
        With Info
            .Id = Field(Of Integer)(Row, CLS_MAESTRA.KEY_COLUMN)
            .ProgramName = Field(Of String)(Row, CLS_ProjectVariableInfo.DBFieldName.ProgramName, String.Empty)
            .SectionName = Field(Of String)(Row, CLS_ProjectVariableInfo.DBFieldName.SectionName, String.Empty)
            .VariableName = Field(Of String)(Row, CLS_ProjectVariableInfo.DBFieldName.VariableName, String.Empty)
            .VariableType = Field(Of String)(Row, CLS_ProjectVariableInfo.DBFieldName.VariableType, String.Empty)
            .ValueType = Field(Of String)(Row, CLS_ProjectVariableInfo.DBFieldName.ValueType, String.Empty)
            .ClaveValue = Field(Of String)(Row, CLS_ProjectVariableInfo.DBFieldName.ClaveValue, String.Empty)
            .TextoValue = Field(Of String)(Row, CLS_ProjectVariableInfo.DBFieldName.TextoValue, String.Empty)
            .NumeroValue = Field(Of Double)(Row, CLS_ProjectVariableInfo.DBFieldName.NumeroValue)
            .FechaValue = Field(Of Date)(Row, CLS_ProjectVariableInfo.DBFieldName.FechaValue)
            .FileValue = Field(Of String)(Row, CLS_ProjectVariableInfo.DBFieldName.FileValue)
        End With
        Return Info
    End Function

    Private Shared Function Values(ByVal Variable As CLS_ProjectVariableInfo) As Dictionary(Of String, Object)
        With Variable
            Return New Dictionary(Of String, Object) From {
                {CLS_ProjectVariableInfo.DBFieldName.ProgramName, .ProgramName},
                {CLS_ProjectVariableInfo.DBFieldName.SectionName, .SectionName},
                {CLS_ProjectVariableInfo.DBFieldName.VariableName, .VariableName},
                {CLS_ProjectVariableInfo.DBFieldName.VariableType, .VariableType},
                {CLS_ProjectVariableInfo.DBFieldName.ValueType, .ValueType},
                {CLS_ProjectVariableInfo.DBFieldName.ClaveValue, .ClaveValue},
                {CLS_ProjectVariableInfo.DBFieldName.TextoValue, .TextoValue},
                {CLS_ProjectVariableInfo.DBFieldName.NumeroValue, .NumeroValue},
                {CLS_ProjectVariableInfo.DBFieldName.FechaValue, If(.FechaValue = Date.MinValue, Nothing, CObj(.FechaValue))},
                {CLS_ProjectVariableInfo.DBFieldName.FileValue, .FileValue}}
        End With
    End Function
End Class
End Namespace
