Imports System.Data.SqlClient
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks

Namespace eBook.DataLayer.InternalBooks
''' <summary>
''' The activity types of the schedule (book TiposAct_Sistema), whose name is the template's
''' Tipo_Actividad column.
''' </summary>
Public Class CLS_ScheduleActivityTypeDAL
    Inherits CLS_InternalBookDAL

    ''' <summary>
    ''' Public so other code can name the book without an instance; BookName hands it to the base
    ''' class for each query.
    ''' </summary>
    Public Const m_BookName As String = "TiposAct_Sistema"
    Public Const COLUMN_NAME As String = "Tipo_Actividad"

    Protected Overrides ReadOnly Property BookName As String
        Get
            Return m_BookName
        End Get
    End Property

    ''' <summary>
    ''' An empty condition is the same as FindBy with no filter set, so this gives every row of the
    ''' book as a raw DataTable, with no conversion to info objects.
    ''' </summary>
    Public Function GetSimpleHelpTable() As DataTable
        Return Query(String.Empty)
    End Function

    Public Function GetActivityType(ByVal Id As Integer) As CLS_ScheduleActivityTypeInfo
        Dim Table As DataTable = Query(CLS_MAESTRA.KEY_COLUMN & " = @id", New SqlParameter("@id", Id))
        ' A key with no row gives Nothing, not an empty object, so callers must check for Nothing.
        If Table.Rows.Count = 0 Then Return Nothing
        Return ToInfo(Table.Rows(0))
    End Function

    ''' <summary>
    ''' Activity types with the Id or the exact name set in ActivityType (all when neither is set).
    ''' </summary>
    Public Function FindBy(ByVal ActivityType As CLS_ScheduleActivityTypeInfo) As List(Of CLS_ScheduleActivityTypeInfo)
        Dim Conditions As New List(Of String)
        Dim Parameters As New List(Of SqlParameter)
        If ActivityType IsNot Nothing Then
            ' A positive Id takes precedence: with Id 5 and Name "Visita" only "@id" is added, so
            ' the name is ignored.
            If ActivityType.Id > 0 Then Conditions.Add(CLS_MAESTRA.KEY_COLUMN & " = @id") : Parameters.Add(New SqlParameter("@id", ActivityType.Id))
            ' Only Nothing skips the name, so an empty string still adds a condition and matches
            ' rows whose name is empty.
            If ActivityType.Name IsNot Nothing AndAlso ActivityType.Id <= 0 Then Conditions.Add(COLUMN_NAME & " = @name") : Parameters.Add(New SqlParameter("@name", ActivityType.Name))
        End If
        Dim Result As New List(Of CLS_ScheduleActivityTypeInfo)
        ' With no conditions the join gives an empty string, which selects every row.
        For Each Row As DataRow In Query(String.Join(" AND ", Conditions), Parameters.ToArray).Rows
            Result.Add(ToInfo(Row))
        Next
        Return Result
    End Function

    Public Function Insert(ByVal ActivityType As CLS_ScheduleActivityTypeInfo) As Integer
        ' The new key is written back into the object that was passed in, so the caller's instance
        ' carries its Id after the call.
        ActivityType.Id = MyBase.Insert(New Dictionary(Of String, Object) From {{COLUMN_NAME, ActivityType.Name}})
        Return ActivityType.Id
    End Function

    Public Function Update(ByVal ActivityType As CLS_ScheduleActivityTypeInfo) As Integer
        Return MyBase.Update(ActivityType.Id, New Dictionary(Of String, Object) From {{COLUMN_NAME, ActivityType.Name}})
    End Function

    Private Shared Function ToInfo(ByVal Row As DataRow) As CLS_ScheduleActivityTypeInfo
        ' A null name in the row is read as String.Empty, so Name is never Nothing on objects
        ' built here.
        Return New CLS_ScheduleActivityTypeInfo With {.Id = Field(Of Integer)(Row, CLS_MAESTRA.KEY_COLUMN), .Name = Field(Of String)(Row, COLUMN_NAME, String.Empty)}
    End Function
End Class
End Namespace
