Imports System.IO
Imports System.Xml
Imports LORVAVEX.EVRERA.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects
Imports Xunit

''' <summary>
''' CoreFoundation's licence classes: the local licence file (CLS_LocalLicense) and, against the
''' licence service stand-in, which always refuses, the licence check of a project's creation.
''' </summary>
<Collection("WebServices")>
Public Class ChkNetLicenceTests

    Public Sub New(ByVal fixture As StandInFixture)
    End Sub

    <Fact>
    Public Sub RefusalOfTheLicenceServiceStopsAProjectsCreationWithItsOwnMessage()
        Dim license As New CLS_LicenseInfo With {.Id = 7, .SerialKey = "SERIAL-1"}
        Dim project As New CLS_ProjectInfo With {.ConfigurationName = "Nuevo", .EbookServer = "127.0.0.1,1", .EbookDatabase = "NuevoB"}

        ' xUnit's Assert.Throws matches the exact type, so the refusal must be a plain Exception,
        ' not a subclass.
        Dim ex = Assert.Throws(Of Exception)(Sub() Call New CLS_Project().CreateProject(license, project, True, True, True, New CLS_LicenseServiceProxy(), False))
        Assert.Equal("La licencia no permite crear más proyectos.", ex.Message)
        ' The Id stays 0, so no project was recorded.
        Assert.Equal(0, project.Id)
    End Sub

    <Fact>
    Public Sub StoredLicenceIsReadBackEnabledWhileValid()
        ' GetTempFileName creates an empty file; Finally removes it.
        Dim licenceFile As String = Path.GetTempFileName()
        Try
            ' Sixty days ahead keeps the licence valid whenever the test runs.
            Dim expiration As Date = Date.Today.AddDays(60)
            Call New CLS_LocalLicense(licenceFile).SaveDbMinetraLocal(New CLS_LicenseInfo With {
                .Id = 7, .ClientId = 3, .SerialKey = "SERIAL-1", .ExpirationDate = expiration, .MaximumProjects = 5, .MaximumUsers = 20,
                .Status = CLS_LicenseInfo.eStatus.Active, .LicenseType = CLS_LicenseInfo.eType.Definitive})

            ' The serial must not appear in plain text, so the file on disk is stored encrypted.
            Assert.DoesNotContain("SERIAL-1", File.ReadAllText(licenceFile))
            ' A second CLS_LocalLicense on the same path reads back the entity. Id becomes
            ' LicenseId, SerialKey becomes LicenseCode, and MaximumProjects becomes MaxProjects.
            Dim stored = New CLS_LocalLicense(licenceFile).GetEntityObject()
            Assert.Equal(7, stored.LicenseId)
            Assert.Equal("SERIAL-1", stored.LicenseCode)
            Assert.Equal(expiration, stored.ExpirationDate)
            Assert.Equal(5, stored.MaxProjects)
            Assert.Equal(CLS_LicenseInfo.eType.Definitive, stored.LicenseType)
            ' An Active licence whose expiration date is still ahead reads as enabled.
            Assert.True(stored.Enabled)
        Finally
            File.Delete(licenceFile)
        End Try
    End Sub

    <Fact>
    Public Sub StoredLicencePastItsExpirationReadsDisabled()
        Dim licenceFile As String = Path.GetTempFileName()
        Try
            ' A file written while the licence was still valid: enabled, expiring yesterday.
            Dim doc As New XmlDocument
            Dim node = doc.AppendChild(doc.CreateElement("LocalLicense"))
            For Each field In {New String() {CLS_LocalLicenseInfo.FieldName.LicenseId, "7"},
                               New String() {CLS_LocalLicenseInfo.FieldName.LicenseStatus, "0"},
                               New String() {CLS_LocalLicenseInfo.FieldName.ExpirationDate, Date.Today.AddDays(-1).ToString("o")},
                               New String() {CLS_LocalLicenseInfo.FieldName.Enabled, "True"}}
                ' Follows the format the reader expects: each attribute value encrypted on its own
                ' with CLS_Encryption.Encrypt, then the whole XML encrypted again with
                ' AES256_Encrypt before writing. The date is in round-trip "o" form.
                CType(node, XmlElement).SetAttribute(field(0), CLS_Encryption.Encrypt(field(1)))
            Next
            File.WriteAllText(licenceFile, CLS_Encryption.AES256_Encrypt(doc.OuterXml))

            Dim stored = New CLS_LocalLicense(licenceFile).GetEntityObject()
            Assert.Equal(7, stored.LicenseId)
            ' The stored Enabled attribute says True, yet the entity reads disabled, so the reader
            ' checks the expiration date itself.
            Assert.False(stored.Enabled)
        Finally
            File.Delete(licenceFile)
        End Try
    End Sub

End Class
