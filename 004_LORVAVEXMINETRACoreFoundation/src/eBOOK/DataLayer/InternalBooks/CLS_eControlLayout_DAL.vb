Imports System.Data.SqlClient
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.InternalBooks

Namespace eBOOK.DataLayer.InternalBooks
''' <summary>
''' Saved layouts of the forms' controls (book eControlLayout, on the columns of its template: Forma,
''' Layout, Key, Xml and Fha_cambio). A default layout keeps its extra key in Key; a user's layout
''' keeps "login|extra key" there, so each user has one layout per form, layout name and extra key.
''' </summary>
Public Class CLS_eControlLayout_DAL
    Inherits CLS_InternalBookDAL

    Public Const m_BookName As String = "eControlLayout"
    Public Const USER_SEPARATOR As Char = "|"c

    Public Class Column
        Public Const FormName As String = "Forma"
        Public Const LayoutName As String = "Layout"
        Public Const Key As String = "Key"
        Public Const LayoutXml As String = "Xml"
        Public Const Changed As String = "Fha_cambio"
    End Class

    Private Const KEY_CONDITION As String = "[" & Column.FormName & "] = @form AND [" & Column.LayoutName & "] = @layout AND [" & Column.Key & "] = @key"

    Protected Overrides ReadOnly Property BookName As String
        Get
            Return m_BookName
        End Get
    End Property

    Public Function GetEntityObject(ByVal Id As Integer) As CLS_eControlLayout_Info
        Return First(Query(CLS_MAESTRA.KEY_COLUMN & " = @id", New SqlParameter("@id", Id)))
    End Function

    Public Function GetDefaultLayout(ByVal FormName As String, ByVal LayoutName As String, ByVal ExtraKey As String) As CLS_eControlLayout_Info
        Return First(Query(KEY_CONDITION, Key(FormName, LayoutName, StoredKey(Nothing, ExtraKey))))
    End Function

    Public Function GetUserLayout(ByVal UserLogin As String, ByVal FormName As String, ByVal LayoutName As String, ByVal ExtraKey As String) As CLS_eControlLayout_Info
        Return First(Query(KEY_CONDITION, Key(FormName, LayoutName, StoredKey(If(UserLogin, String.Empty), ExtraKey))))
    End Function

    Public Function GetDefaultLayoutId(ByVal FormName As String, ByVal LayoutName As String, ByVal ExtraKey As String) As Integer
        Return FirstId(Query(KEY_CONDITION, Key(FormName, LayoutName, StoredKey(Nothing, ExtraKey))))
    End Function

    Public Function GetUserLayoutId(ByVal UserLogin As String, ByVal FormName As String, ByVal LayoutName As String, ByVal ExtraKey As String) As Integer
        Return FirstId(Query(KEY_CONDITION, Key(FormName, LayoutName, StoredKey(If(UserLogin, String.Empty), ExtraKey))))
    End Function

    ''' <summary>
    ''' When the default layout (IsDefault) or the signed-in user's layout was last saved;
    ''' Date.MinValue when there is none.
    ''' </summary>
    Public Function GetLayout_Fha_cambio(ByVal FormName As String, ByVal LayoutName As String, ByVal ExtraKey As String, ByVal IsDefault As Boolean) As Date
        Dim Table As DataTable = Query(KEY_CONDITION, Key(FormName, LayoutName, StoredKey(If(IsDefault, Nothing, CurrentUser), ExtraKey)))
        If Table Is Nothing OrElse Table.Rows.Count = 0 Then Return Date.MinValue
        Return Field(Of Date)(Table.Rows(0), Column.Changed, Date.MinValue)
    End Function

    ''' <summary>
    ''' Stores a layout: a user layout belongs to the signed-in user. Returns its Id.
    ''' </summary>
    Public Function Insert(ByVal Layout As CLS_eControlLayout_Info) As Integer
        Layout.Id = MyBase.Insert(Values(Layout))
        Return Layout.Id
    End Function

    Public Function Update(ByVal Layout As CLS_eControlLayout_Info) As Integer
        Return MyBase.Update(Layout.Id, Values(Layout))
    End Function

    ''' <summary>
    ''' Deletes the default and every user layout of the form, layout name and extra key.
    ''' </summary>
    Public Sub DeleteLayoutForms(ByVal FormName As String, ByVal LayoutName As String, ByVal ExtraKey As String)
        Delete(String.Format("[{0}] = @form AND [{1}] = @layout AND ([{2}] = @key OR [{2}] LIKE @userkey)", Column.FormName, Column.LayoutName, Column.Key),
               New SqlParameter("@form", If(FormName, String.Empty)), New SqlParameter("@layout", If(LayoutName, String.Empty)),
               New SqlParameter("@key", If(ExtraKey, String.Empty)), New SqlParameter("@userkey", "%" & USER_SEPARATOR & If(ExtraKey, String.Empty)))
    End Sub

    ''' <summary>
    ''' What the Key column holds: the extra key of a default layout (UserLogin Nothing), or
    ''' "login|extra key" for a user's layout.
    ''' </summary>
    Public Shared Function StoredKey(ByVal UserLogin As String, ByVal ExtraKey As String) As String
        If UserLogin Is Nothing Then Return If(ExtraKey, String.Empty)
        Return UserLogin & USER_SEPARATOR & If(ExtraKey, String.Empty)
    End Function

    Private Shared ReadOnly Property CurrentUser As String
        Get
            If LORVAVEX.EVRERA.[GLOBAL].gUsuario Is Nothing Then Return String.Empty
            Return If(LORVAVEX.EVRERA.[GLOBAL].gUsuario.Login, String.Empty)
        End Get
    End Property

    Private Shared Function Key(ByVal FormName As String, ByVal LayoutName As String, ByVal Stored As String) As SqlParameter()
        Return {New SqlParameter("@form", If(FormName, String.Empty)), New SqlParameter("@layout", If(LayoutName, String.Empty)), New SqlParameter("@key", Stored)}
    End Function

    Private Shared Function First(ByVal Table As DataTable) As CLS_eControlLayout_Info
        If Table Is Nothing OrElse Table.Rows.Count = 0 Then Return Nothing
        Dim Row As DataRow = Table.Rows(0)
        Dim Stored As String = Field(Of String)(Row, Column.Key, String.Empty)
        Dim Separator As Integer = Stored.IndexOf(USER_SEPARATOR)
        Return New CLS_eControlLayout_Info With {.Id = Field(Of Integer)(Row, CLS_MAESTRA.KEY_COLUMN), .FormName = Field(Of String)(Row, Column.FormName, String.Empty),
                                                 .LayoutName = Field(Of String)(Row, Column.LayoutName, String.Empty),
                                                 .ExtraKey = If(Separator < 0, Stored, Stored.Substring(Separator + 1)),
                                                 .LayoutXml = Field(Of String)(Row, Column.LayoutXml, String.Empty),
                                                 .IsDefault = Separator < 0}
    End Function

    Private Shared Function Values(ByVal Layout As CLS_eControlLayout_Info) As Dictionary(Of String, Object)
        Return New Dictionary(Of String, Object) From {
            {Column.FormName, If(Layout.FormName, String.Empty)},
            {Column.LayoutName, If(Layout.LayoutName, String.Empty)},
            {Column.Key, StoredKey(If(Layout.IsDefault, Nothing, CurrentUser), Layout.ExtraKey)},
            {Column.LayoutXml, Layout.LayoutXml},
            {Column.Changed, Now}}
    End Function
End Class
End Namespace
