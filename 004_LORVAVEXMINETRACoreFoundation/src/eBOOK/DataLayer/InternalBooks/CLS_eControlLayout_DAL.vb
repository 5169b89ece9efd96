Imports System.Data.SqlClient
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.InternalBooks

Namespace eBOOK.DataLayer.InternalBooks
''' <summary>
''' Saved layouts of the forms' controls (book eControlLayout): one default layout per form, layout
''' name and extra key, and one per user.
''' </summary>
Public Class CLS_eControlLayout_DAL
    Inherits CLS_InternalBookDAL

    Public Const m_BookName As String = "eControlLayout"
    Public Const COLUMN_USER As String = "UserLogin"
    Public Const COLUMN_CHANGED As String = "Fha_cambio"

    Private Const KEY_CONDITION As String = CLS_eControlLayout_Info.FieldName.FormName & " = @form AND " & CLS_eControlLayout_Info.FieldName.LayoutName & " = @layout AND " &
                                            CLS_eControlLayout_Info.FieldName.ExtraKey & " = @extra"
    Private Const DEFAULT_CONDITION As String = KEY_CONDITION & " AND " & CLS_eControlLayout_Info.FieldName.IsDefault & " = 1"
    Private Const USER_CONDITION As String = KEY_CONDITION & " AND " & CLS_eControlLayout_Info.FieldName.IsDefault & " = 0 AND " & COLUMN_USER & " = @user"

    Protected Overrides ReadOnly Property BookName As String
        Get
            Return m_BookName
        End Get
    End Property

    Public Function GetEntityObject(ByVal Id As Integer) As CLS_eControlLayout_Info
        Return First(Query(CLS_MAESTRA.KEY_COLUMN & " = @id", New SqlParameter("@id", Id)))
    End Function

    Public Function GetDefaultLayout(ByVal FormName As String, ByVal LayoutName As String, ByVal ExtraKey As String) As CLS_eControlLayout_Info
        Return First(Query(DEFAULT_CONDITION, Key(FormName, LayoutName, ExtraKey)))
    End Function

    Public Function GetUserLayout(ByVal UserLogin As String, ByVal FormName As String, ByVal LayoutName As String, ByVal ExtraKey As String) As CLS_eControlLayout_Info
        Return First(Query(USER_CONDITION, UserKey(UserLogin, FormName, LayoutName, ExtraKey)))
    End Function

    Public Function GetDefaultLayoutId(ByVal FormName As String, ByVal LayoutName As String, ByVal ExtraKey As String) As Integer
        Return FirstId(Query(DEFAULT_CONDITION, Key(FormName, LayoutName, ExtraKey)))
    End Function

    Public Function GetUserLayoutId(ByVal UserLogin As String, ByVal FormName As String, ByVal LayoutName As String, ByVal ExtraKey As String) As Integer
        Return FirstId(Query(USER_CONDITION, UserKey(UserLogin, FormName, LayoutName, ExtraKey)))
    End Function

    ''' <summary>
    ''' When the default layout (IsDefault) or the signed-in user's layout was last saved;
    ''' Date.MinValue when there is none.
    ''' </summary>
    Public Function GetLayout_Fha_cambio(ByVal FormName As String, ByVal LayoutName As String, ByVal ExtraKey As String, ByVal IsDefault As Boolean) As Date
        Dim Table As DataTable
        If IsDefault Then
            Table = Query(DEFAULT_CONDITION, Key(FormName, LayoutName, ExtraKey))
        Else
            Table = Query(USER_CONDITION, UserKey(CurrentUser, FormName, LayoutName, ExtraKey))
        End If
        If Table Is Nothing OrElse Table.Rows.Count = 0 Then Return Date.MinValue
        Return Field(Of Date)(Table.Rows(0), COLUMN_CHANGED, Date.MinValue)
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
        Delete(KEY_CONDITION, Key(FormName, LayoutName, ExtraKey))
    End Sub

    Private Shared ReadOnly Property CurrentUser As String
        Get
            If LORVAVEX.EVRERA.[GLOBAL].gUsuario Is Nothing Then Return String.Empty
            Return LORVAVEX.EVRERA.[GLOBAL].gUsuario.Login
        End Get
    End Property

    Private Shared Function Key(ByVal FormName As String, ByVal LayoutName As String, ByVal ExtraKey As String) As SqlParameter()
        Return {New SqlParameter("@form", If(FormName, String.Empty)), New SqlParameter("@layout", If(LayoutName, String.Empty)), New SqlParameter("@extra", If(ExtraKey, String.Empty))}
    End Function

    Private Shared Function UserKey(ByVal UserLogin As String, ByVal FormName As String, ByVal LayoutName As String, ByVal ExtraKey As String) As SqlParameter()
        Dim Result As New List(Of SqlParameter)(Key(FormName, LayoutName, ExtraKey))
        Result.Add(New SqlParameter("@user", If(UserLogin, String.Empty)))
        Return Result.ToArray
    End Function

    Private Shared Function First(ByVal Table As DataTable) As CLS_eControlLayout_Info
        If Table Is Nothing OrElse Table.Rows.Count = 0 Then Return Nothing
        Dim Row As DataRow = Table.Rows(0)
        Return New CLS_eControlLayout_Info With {.Id = Field(Of Integer)(Row, CLS_MAESTRA.KEY_COLUMN), .FormName = Field(Of String)(Row, CLS_eControlLayout_Info.FieldName.FormName, String.Empty),
                                                 .LayoutName = Field(Of String)(Row, CLS_eControlLayout_Info.FieldName.LayoutName, String.Empty),
                                                 .ExtraKey = Field(Of String)(Row, CLS_eControlLayout_Info.FieldName.ExtraKey, String.Empty),
                                                 .LayoutXml = Field(Of String)(Row, CLS_eControlLayout_Info.FieldName.LayoutXml, String.Empty),
                                                 .IsDefault = Field(Of Boolean)(Row, CLS_eControlLayout_Info.FieldName.IsDefault)}
    End Function

    Private Shared Function Values(ByVal Layout As CLS_eControlLayout_Info) As Dictionary(Of String, Object)
        Return New Dictionary(Of String, Object) From {
            {CLS_eControlLayout_Info.FieldName.FormName, If(Layout.FormName, String.Empty)},
            {CLS_eControlLayout_Info.FieldName.LayoutName, If(Layout.LayoutName, String.Empty)},
            {CLS_eControlLayout_Info.FieldName.ExtraKey, If(Layout.ExtraKey, String.Empty)},
            {CLS_eControlLayout_Info.FieldName.LayoutXml, Layout.LayoutXml},
            {CLS_eControlLayout_Info.FieldName.IsDefault, Layout.IsDefault},
            {COLUMN_USER, If(Layout.IsDefault, String.Empty, CurrentUser)},
            {COLUMN_CHANGED, Now}}
    End Function
End Class
End Namespace
