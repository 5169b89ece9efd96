Imports System.Data.SqlClient
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks

Namespace eBook.DataLayer.InternalBooks
''' <summary>
''' The e-mail templates (book EmailTemplate). The overloads that take loose values, a connection
''' string or a transaction work on DbMinetra, where the table bears the book name; the loose-value
''' ones need the DbMinetra connection to be up.
''' </summary>
Public Class CLS_EmailTemplate
    Inherits CLS_InternalBookDAL

    ''' <summary>
    ''' Returned by BookName so the base class finds the registered table. The connection-string and
    ''' transaction overloads pass it straight to QueryOn, InsertOn and UpdateOn as the table
    ''' itself.
    ''' </summary>
    Public Const m_BookName As String = "EmailTemplate"

    ''' <summary>
    ''' Column names used by the conditions, ToInfo and Values in this class. The key column is the
    ''' exception and comes from CLS_MAESTRA.KEY_COLUMN.
    ''' </summary>
    Public Class FieldName
        Public Const Name As String = "Name"
        Public Const EmailSender As String = "EmailSender"
        Public Const DisplayName As String = "DisplayName"
        Public Const Subject As String = "Subject"
        Public Const Body As String = "Body"
        Public Const ProgramSec As String = "ProgramSec"
        Public Const IdSec As String = "IdSec"
        Public Const SendViaMinetraWebService As String = "SendViaMinetraWebService"
    End Class

    Protected Overrides ReadOnly Property BookName As String
        Get
            Return m_BookName
        End Get
    End Property

    Public Function GetEmailTemplate(ByVal Id As Integer) As CLS_EmailTemplateInfo
        ' Reads the registered table over ConnectionString. It throws when the book is not
        ' registered and returns Nothing when no row has this Id.
        Return First(Query(CLS_MAESTRA.KEY_COLUMN & " = @id", New SqlParameter("@id", Id)))
    End Function

    Public Function GetEmailTemplate(ByVal Name As String) As CLS_EmailTemplateInfo
        ' Matches the trimmed name exactly. When several rows share a name, the lowest Id wins,
        ' because the base query orders by the key column and First takes row 0.
        Return First(Query(FieldName.Name & " = @name", NameParameter(Name)))
    End Function

    Public Function GetEmailTemplate(ByVal Name As String, ByVal ConnectionString As String) As CLS_EmailTemplateInfo
        ' Skips the registry and reads table EmailTemplate over the given connection string. It
        ' makes no DbMinetra connection check, unlike the loose-value overloads.
        Return First(QueryOn(m_BookName, FieldName.Name & " = @name", ConnectionString, Nothing, NameParameter(Name)))
    End Function

    Public Function GetEmailTemplate(ByVal Name As String, ByVal Transact As SqlTransaction) As CLS_EmailTemplateInfo
        ' Runs on Transact.Connection inside Transact, so the read sees rows the same transaction
        ' has written but not yet committed.
        Return First(QueryOn(m_BookName, FieldName.Name & " = @name", Nothing, Transact, NameParameter(Name)))
    End Function

    Public Function Insert(ByVal Template As CLS_EmailTemplateInfo) As Integer
        ' Inserts into the registered table and writes the new identity back into Template.Id, so
        ' the caller's object is changed as well as returned. Template must not be Nothing,
        ' because Values reads its members.
        Template.Id = MyBase.Insert(Values(Template))
        Return Template.Id
    End Function

    ''' <summary>
    ''' Writes Template; returns its Id.
    ''' </summary>
    Public Function Update(ByVal Template As CLS_EmailTemplateInfo) As Integer
        ' The row count from the base Update is dropped, so Template.Id comes back even when no
        ' row has that Id.
        MyBase.Update(Template.Id, Values(Template))
        Return Template.Id
    End Function

    Public Function Insert(ByVal Name As String, ByVal EmailSender As String, ByVal DisplayName As String, ByVal Subject As String, ByVal Body As String, ByVal ProgramSec As String, ByVal IdSec As Integer, ByVal SendViaMinetraWebService As Boolean) As Integer
        ' DbMinetraConnection throws before any SQL runs when the DbMinetra connection flag is not
        ' True. The result is the identity of the new row.
        Return InsertOn(m_BookName, Values(Name, EmailSender, DisplayName, Subject, Body, ProgramSec, IdSec, SendViaMinetraWebService), DbMinetraConnection(), Nothing)
    End Function

    Public Function Insert(ByVal Name As String, ByVal EmailSender As String, ByVal DisplayName As String, ByVal Subject As String, ByVal Body As String, ByVal ProgramSec As String, ByVal IdSec As Integer, ByVal SendViaMinetraWebService As Boolean, ByVal Transact As SqlTransaction) As Integer
        ' Uses the transaction's own connection and skips the DbMinetra check. Committing or
        ' rolling back is left to the caller.
        Return InsertOn(m_BookName, Values(Name, EmailSender, DisplayName, Subject, Body, ProgramSec, IdSec, SendViaMinetraWebService), Nothing, Transact)
    End Function

    ''' <summary>
    ''' Writes template Id on DbMinetra; returns Id.
    ''' </summary>
    Public Function Update(ByVal Id As Integer, ByVal Name As String, ByVal EmailSender As String, ByVal DisplayName As String, ByVal Subject As String, ByVal Body As String, ByVal ProgramSec As String, ByVal IdSec As Integer, ByVal SendViaMinetraWebService As Boolean) As Integer
        ' The written-row count is ignored here too, so Id is returned whether or not a row
        ' matched.
        UpdateOn(m_BookName, Id, Values(Name, EmailSender, DisplayName, Subject, Body, ProgramSec, IdSec, SendViaMinetraWebService), DbMinetraConnection(), Nothing)
        Return Id
    End Function

    Public Function Update(ByVal Id As Integer, ByVal Name As String, ByVal EmailSender As String, ByVal DisplayName As String, ByVal Subject As String, ByVal Body As String, ByVal ProgramSec As String, ByVal IdSec As Integer, ByVal SendViaMinetraWebService As Boolean, ByVal Transact As SqlTransaction) As Integer
        ' Same write inside Transact on its connection, with no DbMinetra check.
        UpdateOn(m_BookName, Id, Values(Name, EmailSender, DisplayName, Subject, Body, ProgramSec, IdSec, SendViaMinetraWebService), Nothing, Transact)
        Return Id
    End Function

    ''' <summary>
    ''' Templates whose name contains the Name set in Template (all when it is empty), or with its Id.
    ''' </summary>
    Public Function FindBy(ByVal Template As CLS_EmailTemplateInfo) As List(Of CLS_EmailTemplateInfo)
        ' Conditions and Parameters grow together, so each condition text has its parameter ready
        ' when they are joined below.
        Dim Conditions As New List(Of String)
        Dim Parameters As New List(Of SqlParameter)
        If Template IsNot Nothing Then
            ' An Id of 0 or less adds no condition.
            If Template.Id > 0 Then Conditions.Add(CLS_MAESTRA.KEY_COLUMN & " = @id") : Parameters.Add(New SqlParameter("@id", Template.Id))
            ' The name is trimmed and wrapped in %, so " Alta " becomes the pattern %Alta% and
            ' matches any name containing Alta. When both Id and name are set, the AND join below
            ' requires both to hold.
            If Not String.IsNullOrWhiteSpace(Template.Name) Then Conditions.Add(FieldName.Name & " LIKE @name") : Parameters.Add(New SqlParameter("@name", "%" & Template.Name.Trim & "%"))
        End If
        Dim Result As New List(Of CLS_EmailTemplateInfo)
        ' With no conditions the joined text is empty, and the base query returns every row in Id
        ' order.
        For Each Row As DataRow In Query(String.Join(" AND ", Conditions), Parameters.ToArray).Rows
            Result.Add(ToInfo(Row))
        Next
        Return Result
    End Function

    Public Function GetSimpleHelpTable() As DataTable
        ' Every column and row of the registered table, in Id order.
        Return Query(String.Empty)
    End Function

    Private Shared Function DbMinetraConnection() As String
        ' Only a flag equal to eBoolean.True lets the connection string through. Any other value
        ' throws before any SQL runs.
        If LORVAVEX.EVRERA.[GLOBAL].ConnectionExistsDbMinetra <> LORVAVEX.CLS_ENUMERATORS.eBoolean.True Then Throw New Exception("No hay conexión con DbMinetra.")
        Return LORVAVEX.EVRERA.[GLOBAL].CONFIG_CORP.DbMinetraConnectionString
    End Function

    Private Shared Function NameParameter(ByVal Name As String) As SqlParameter
        ' Nothing becomes an empty string and surrounding spaces are cut, so " Alta " and "Alta"
        ' look up the same row.
        Return New SqlParameter("@name", If(Name, String.Empty).Trim)
    End Function

    Private Shared Function First(ByVal Table As DataTable) As CLS_EmailTemplateInfo
        ' Returns Nothing for a missing or empty table; otherwise only row 0 is mapped.
        If Table Is Nothing OrElse Table.Rows.Count = 0 Then Return Nothing
        Return ToInfo(Table.Rows(0))
    End Function

    Private Shared Function ToInfo(ByVal Row As DataRow) As CLS_EmailTemplateInfo
        ' Field trims every text and gives an empty string for NULL or a missing column. NULL
        ' numbers and flags give 0 or False, and a text flag reads True when its first letter is
        ' S, 1, T or Y.
        Return New CLS_EmailTemplateInfo With {
            .Id = Field(Of Integer)(Row, CLS_MAESTRA.KEY_COLUMN),
            .Name = Field(Of String)(Row, FieldName.Name, String.Empty),
            .EmailSender = Field(Of String)(Row, FieldName.EmailSender, String.Empty),
            .DisplayName = Field(Of String)(Row, FieldName.DisplayName, String.Empty),
            .Subject = Field(Of String)(Row, FieldName.Subject, String.Empty),
            .Body = Field(Of String)(Row, FieldName.Body, String.Empty),
            .ProgramSec = Field(Of String)(Row, FieldName.ProgramSec, String.Empty),
            .IdSec = Field(Of Integer)(Row, FieldName.IdSec),
            .SendViaMinetraWebService = Field(Of Boolean)(Row, FieldName.SendViaMinetraWebService)}
    End Function

    Private Shared Function Values(ByVal Template As CLS_EmailTemplateInfo) As Dictionary(Of String, Object)
        With Template
            ' Delegates to the loose-value Values, so object writes and loose-value writes send
            ' the same columns.
            Return Values(.Name, .EmailSender, .DisplayName, .Subject, .Body, .ProgramSec, .IdSec, .SendViaMinetraWebService)
        End With
    End Function

    Private Shared Function Values(ByVal Name As String, ByVal EmailSender As String, ByVal DisplayName As String, ByVal Subject As String, ByVal Body As String, ByVal ProgramSec As String, ByVal IdSec As Integer, ByVal SendViaMinetraWebService As Boolean) As Dictionary(Of String, Object)
        ' The base turns each key into a quoted column and each value into parameter @p0, @p1 and
        ' so on, in the same order. A Nothing text becomes DBNull, and the flag is sent as 1 or 0.
        Return New Dictionary(Of String, Object) From {
            {FieldName.Name, Name}, {FieldName.EmailSender, EmailSender}, {FieldName.DisplayName, DisplayName}, {FieldName.Subject, Subject},
            {FieldName.Body, Body}, {FieldName.ProgramSec, ProgramSec}, {FieldName.IdSec, IdSec}, {FieldName.SendViaMinetraWebService, If(SendViaMinetraWebService, 1, 0)}}
    End Function
End Class
End Namespace
