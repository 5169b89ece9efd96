Imports LORVAVEX.EVRERA.Classes
Imports Xunit

Public Class PermisosTests
    <Fact>
    Public Sub APermissionOutsideTheTableIsNotGranted()
        Dim permissions As New CLS_PERMISOS
        permissions(100) = True
        Assert.True(permissions.HasPermission(100))
        Assert.False(permissions.HasPermission(101))
        Assert.False(permissions.HasPermission(-1))
    End Sub

    <Fact>
    Public Sub ItemPermitsMatchTypeAndCodeIgnoringCaseAndSpaces()
        Dim permits As New CLS_ITEM_PERMITS With {.Items = New List(Of CLS_ITEM_PERMITS.CLS_ITEM_INFO) From {
            New CLS_ITEM_PERMITS.CLS_ITEM_INFO With {.Type = "WHS", .Code = "01"}}}
        Assert.True(permits.HasPermission(" whs ", "01 "))
        Assert.False(permits.HasPermission("COMP", "01"))
        Assert.True(permits.HasPermission("01"))
    End Sub

    <Fact>
    Public Sub SavingItemPermitsWithoutAGroupDoesNothing()
        Dim permits As New CLS_ITEM_PERMITS With {.Items = New List(Of CLS_ITEM_PERMITS.CLS_ITEM_INFO)}
        ' The connection string is never used: a blank group returns before any statement runs.
        Assert.Equal(-1, permits.SavePermissions("  ", "Data Source=127.0.0.1,1;Connect Timeout=1"))
    End Sub
End Class
