' Forwards module variable inserts, updates, deletes, searches and help-table queries to a
' CLS_ModuleVariablesDAL object created by the field initializer, copying the connection string
' onto it whenever the property is set.
Imports LORVAVEX.MINETRA.CoreFoundation.Welravia.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.Welravia.DataLayer
Namespace Welravia.BusinessLayer
Public Class CLS_ModuleVariablesBAL
    Private _connString As String
    Private dataLayer As New CLS_ModuleVariablesDAL()

    ''' <summary>
    ''' Until this is set, the getter returns Nothing and the data layer keeps its own connection
    ''' string.
    ''' </summary>
    Public Property ConnectionString() As String
        Get
            Return _connString
        End Get
        Set(ByVal value As String)
            _connString = value
            If Not dataLayer Is Nothing Then
                dataLayer.ConnectionString = _connString
            End If
        End Set
    End Property

    ''' <summary>
    ''' Unlike CLS_MENU_FILE.Save, callers choose insert or update themselves; nothing here checks
    ''' the record's Id.
    ''' </summary>
    Public Function Insert(ByVal ModuleVariablesInfo As CLS_ModuleVariablesInfo) As Integer
        Return dataLayer.Insert(ModuleVariablesInfo)
    End Function
    Public Function Update(ByVal ModuleVariablesInfo As CLS_ModuleVariablesInfo) As Integer
        Return dataLayer.Update(ModuleVariablesInfo)
    End Function
    Public Function Delete(ByVal ModuleVarianlesInfo As CLS_ModuleVariablesInfo) As Integer
        Return dataLayer.Delete(ModuleVarianlesInfo)
    End Function
    Public Function findBy(ByVal Var As CLS_ModuleVariablesInfo) As CLS_ModuleVariablesInfo()
        Return dataLayer.findBy(Var)
    End Function

    Public Function GetSimpleHelpTable() As DataTable
        Return dataLayer.GetSimpleHelpTable()
    End Function

    Public Function GetSimpleHelpTable(ByVal OptionType As String) As DataTable
        Return dataLayer.GetSimpleHelpTable(OptionType)
    End Function
End Class
End Namespace
