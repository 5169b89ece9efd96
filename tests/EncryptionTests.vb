Imports System.IO
Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.BusinessLayer
Imports Xunit

Public Class EncryptionTests
    <Fact>
    Public Sub ConfigurationDocumentRoundTripsEncrypted()
        ' A base path without extension; the class writes its file at this path plus ".cfg".
        Dim file As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        Try
            Dim written As New CLS_ConfigCorp(file)
            written.DbMinetraServer = "dbhost"
            written.DbMinetraUser = "minetra"
            written.DbMinetraPassword = "s3cr3t"
            written.DbMinetraDataBase = "DbMinetra"
            written.Save()

            ' The file holds only ciphertext: no value, not even the document's tags, in plain text.
            Dim stored As String = IO.File.ReadAllText(file & ".cfg")
            ' Decrypting the whole file yields the document with its root tag, yet the server name
            ' still does not appear. Each value is therefore also kept transformed inside the
            ' document.
            Assert.True(Funciones.IsBase64String(stored))
            Assert.DoesNotContain("dbhost", CLS_Encryption.AES256_Decrypt(stored))
            Assert.Contains("<ConfigCorp>", CLS_Encryption.AES256_Decrypt(stored))

            ' A second instance on the same path shares nothing with the writer, so these values
            ' can only come from the file.
            Dim read As New CLS_ConfigCorp(file)
            read.Read()
            Assert.Equal("dbhost", read.DbMinetraServer)
            Assert.Equal("minetra", read.DbMinetraUser)
            Assert.Equal("s3cr3t", read.DbMinetraPassword)
            Assert.Equal("DbMinetra", read.DbMinetraDataBase)
            ' The connection string is assembled from the stored parts.
            Assert.Contains("Initial Catalog=DbMinetra", read.DbMinetraConnectionString)
        Finally
            IO.File.Delete(file & ".cfg")
        End Try
    End Sub

    <Fact>
    Public Sub TextThatIsNotCiphertextUnderTheProjectKeyDecryptsToEmpty()
        ' Not Base64, Base64 too short to hold IV and tag, and a ciphertext with one byte changed.
        Assert.Equal(String.Empty, CLS_Encryption.AES256_Decrypt("<configuration/>"))
        Assert.Equal(String.Empty, CLS_Encryption.AES256_Decrypt(Convert.ToBase64String(New Byte(31) {})))
        Dim bytes As Byte() = Convert.FromBase64String(CLS_Encryption.AES256_Encrypt("Server=dbhost"))
        ' Flipping the lowest bit of one byte must make decryption return empty rather than
        ' altered text.
        bytes(20) = bytes(20) Xor CByte(1)
        Assert.Equal(String.Empty, CLS_Encryption.Decrypt(Convert.ToBase64String(bytes)))
    End Sub

    <Fact>
    Public Sub AConfigurationFileThatIsNotOursLoadsEmptySettings()
        Dim file As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        Try
            IO.File.WriteAllText(file & ".cfg", Convert.ToBase64String(New Byte(95) {}))
            Dim config As New CLS_ConfigCorp(file)
            ' A preset value shows that Read resets the fields when the file cannot be decrypted,
            ' instead of keeping the old ones.
            config.DbMinetraServer = "left over"
            config.Read()
            Assert.Equal(String.Empty, config.DbMinetraServer)
            ' The connection string is empty too, not one built from empty parts.
            Assert.Equal(String.Empty, config.DbMinetraConnectionString)
        Finally
            IO.File.Delete(file & ".cfg")
        End Try
    End Sub
End Class
