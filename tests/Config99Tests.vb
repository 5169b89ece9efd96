Imports LORVAVEX.EVRERA.BusinessLayer
Imports Xunit

Public Class Config99Tests
    <Fact>
    Public Sub PasswordDatabaseTakesTheSystemCredentialsOnlyWhileItHasNoServer()
        Dim config As New CLS_Config99
        config.Username = "sa"
        config.Server = "srv1"
        Assert.Equal("srv1", config.ServerPassword)
        Assert.Equal("sa", config.UsernamePassword)
        Assert.Equal("srv1", config.ServerWelravia)
        config.Server = "srv2"
        Assert.Equal("srv1", config.ServerPassword)
    End Sub

    <Fact>
    Public Sub CopyCarriesTheSettingsIntoANewInstance()
        Dim config As New CLS_Config99
        config.CLAVE_SISTEMA = "EBK"
        config.ProjectCode = "12"
        config.SystemConnectionString = "Data Source=127.0.0.1;Initial Catalog=eBook"
        Dim copy = config.Copy()
        Assert.NotSame(config, copy)
        Assert.Equal("EBK", copy.CLAVE_SISTEMA)
        Assert.Equal("12", copy.ProjectCode)
        Assert.Equal("eBook", copy.SystemDatabaseName)
    End Sub
End Class
