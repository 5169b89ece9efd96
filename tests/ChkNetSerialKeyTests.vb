Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer
Imports LORVAVEX.MINETRA.WinForms.Chk_Net.Controls
Imports Xunit

''' <summary>
''' The serial key of a satellite is checked with the licence service; the stand-in, like a
''' service that does not know the key, refuses it.
''' </summary>
<Collection("WebServices")>
Public Class ChkNetSerialKeyTests

    Public Sub New(ByVal fixture As StandInFixture)
    End Sub

    <Fact>
    Public Sub AKeyTheLicenceServiceDoesNotConfirmIsNotValid()
        Using control As New ValidateSatelliteSerialKeyXtraUserControl With {
            .LicenseServiceProxy = New CLS_LicenseServiceProxy(), .ProgramCode = "GISOIL", .SerialKey = "GISOIL-0001-0002"}
            Assert.False(control.ValidateSerialKey())
            Assert.False(control.IsValid)
        End Using
    End Sub

End Class
