Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.Classes
Imports Xunit

Public Class FuncionesTests
    <Fact>
    Public Sub ModPathAddsASeparatorOnlyWhenMissing()
        ' The separator appended is the platform's. A path already ending in either "\" or "/"
        ' comes back unchanged.
        Assert.Equal("reports" & IO.Path.DirectorySeparatorChar, Funciones.mod_path_("reports"))
        Assert.Equal("C:\reports\", Funciones.mod_path_("C:\reports\"))
        Assert.Equal("/tmp/reports/", Funciones.mod_path_("/tmp/reports/"))
    End Sub

    <Fact>
    Public Sub RemoveSpecialCharactersKeepsLettersDigitsAndSpaces()
        ' The accented ó becomes o rather than being dropped, while # and ! are removed.
        Assert.Equal("Control de Calidad 2", Funciones.RemoveSpecialCharacters("Contról de Calidad #2!"))
    End Sub

    <Fact>
    Public Sub PasswordChangeNeedsTheCurrentPasswordAndAMatchingNewOne()
        Dim user As New CLS_USUARIO With {.Password = "old"}
        ' Any non-empty result is a refusal: a wrong current password, mismatched new ones, or a
        ' new one that is only blank. Empty means accepted.
        Assert.NotEqual(String.Empty, Funciones.ValidatePasswordChange(user, "wrong", "new", "new"))
        Assert.NotEqual(String.Empty, Funciones.ValidatePasswordChange(user, "old", "new", "other"))
        Assert.NotEqual(String.Empty, Funciones.ValidatePasswordChange(user, "old", " ", " "))
        Assert.Equal(String.Empty, Funciones.ValidatePasswordChange(user, "old", "new", "new"))
    End Sub

    <Fact>
    Public Sub StoredPasswordsDecodeOnlyFromCodifica()
        Dim stored As String = Funciones.Codifica_("clave")
        Assert.NotEqual("clave", stored)
        Assert.Equal("clave", Funciones.Decodifica_(stored))
        ' Text never produced by Codifica_ decodes to empty.
        Assert.Equal(String.Empty, Funciones.Decodifica_("clave"))
    End Sub
End Class
