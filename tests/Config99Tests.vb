Imports LORVAVEX.EVRERA.BusinessLayer
Imports Xunit

Public Class Config99Tests
    <Fact>
    Public Sub PasswordDatabaseTakesTheSystemCredentialsOnlyWhileItHasNoServer()
        Dim config As New CLS_Config99
        config.Username = "sa"
        ' The password database takes srv1 and sa from the system settings. Once it holds srv1,
        ' changing Server to srv2 leaves it unchanged.
        config.Server = "srv1"
        Assert.Equal("srv1", config.ServerPassword)
        Assert.Equal("sa", config.UsernamePassword)
        Assert.Equal("srv1", config.ServerWelravia)
        config.Server = "srv2"
        Assert.Equal("srv1", config.ServerPassword)
    End Sub

End Class
