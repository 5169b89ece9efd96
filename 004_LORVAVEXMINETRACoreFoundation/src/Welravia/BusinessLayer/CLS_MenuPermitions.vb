' Passes menu permission reads and writes straight through to a data-layer class of the same name,
' adding no checks of its own. Permissions are kept at three levels, keyed by user initials,
' position code and group code, each with its own save and get method, while the combined queries
' take all three keys at once. The connection string lives only on the data-layer object, which
' the field initializer creates before the empty constructor runs.
Imports LORVAVEX.MINETRA.CoreFoundation.Welravia.DataLayer
Imports LORVAVEX.EVRERA.Classes

Namespace Welravia.BusinessLayer
Public Class CLS_MenuPermitions
    ''' <summary>
    ''' The full Global path is needed because the bare name CLS_MenuPermitions would resolve to
    ''' this business class itself.
    ''' </summary>
    Dim dataLayer As New Global.LORVAVEX.MINETRA.CoreFoundation.Welravia.DataLayer.CLS_MenuPermitions
    Sub New()

    End Sub
    ''' <summary>
    ''' No local copy is kept, so reading and writing this property go directly to the data layer's
    ''' value.
    ''' </summary>
    Public Property ConnectionString() As String
        Get
            Return dataLayer.ConnectionString
        End Get
        Set(value As String)
            dataLayer.ConnectionString = value
        End Set
    End Property

    Public Function SaveMenuPermition(ByVal Initials As String, ByVal ItemId As Integer, ByVal Permition As Boolean) As Boolean
        Return dataLayer.SaveMenuPermition(Initials, ItemId, Permition)
    End Function
    ''' <summary>
    ''' Forwards to the DataTable overload of SaveMenuPermition, saving a whole table of rows for
    ''' one set of initials with the given tipo.
    ''' </summary>
    Public Function SaveMenuPermitionTipo(ByVal Initials As String, ByVal Data As DataTable, ByVal tipo As Integer) As Boolean
        Return dataLayer.SaveMenuPermition(Initials, Data, tipo)
    End Function
    Public Function SavePositionMenuPermition(ByVal PositionCode As String, ByVal ItemId As Integer, ByVal Permition As Boolean) As Boolean
        Return dataLayer.SavePositionMenuPermition(PositionCode, ItemId, Permition)
    End Function

    Public Function SaveGroupMenuPermition(ByVal GroupCode As String, ByVal ItemId As Integer, ByVal Permition As Boolean) As Boolean
        Return dataLayer.SaveGroupMenuPermition(GroupCode, ItemId, Permition)
    End Function

    Public Function GetMenuPermitionsByUser(ByVal Initials As String) As DataTable
        Return dataLayer.GetMenuPermitionsByUser(Initials)
    End Function


    Public Function GetMenuPermitionByPositionCode(ByVal PositionCode As String) As DataTable
        Return dataLayer.GetMenuPermitionByPositionCode(PositionCode)
    End Function

    Public Function GetMenuPermitionByGroupCode(ByVal GroupCode As String) As DataTable
        Return dataLayer.GetMenuPermitionByGroupCode(GroupCode)
    End Function

    Public Function GetAllUserPermitions(ByVal Initials As String, ByVal PositionCode As String, ByVal GroupCode As String) As DataTable
        Return dataLayer.GetAllUserPermitions(Initials, PositionCode, GroupCode)
    End Function
    Public Function GetAllUserPermitionsV2(ByVal Initials As String, ByVal PositionCode As String, ByVal GroupCode As String) As DataTable
        Return dataLayer.GetAllUserPermitionsv2(Initials, PositionCode, GroupCode)
    End Function

    Public Function GetAllUserPermitionsMenu(ByVal Initials As String, ByVal PositionCode As String, ByVal GroupCode As String) As DataTable
        Return dataLayer.GetAllUserPermitionsMenu(Initials, PositionCode, GroupCode)
    End Function

    Public Function ActivateMenuForUser(ByVal Initials As String) As Boolean
        Return dataLayer.ActivateMenuForUser(Initials)
    End Function
    Public Function GetMenuAll() As DataTable
        Return dataLayer.GetMenuAll
    End Function
End Class
End Namespace
