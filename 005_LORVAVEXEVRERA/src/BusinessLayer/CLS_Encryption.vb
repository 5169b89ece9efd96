Imports System.Security.Cryptography
Imports System.Text

Namespace BusinessLayer
''' <summary>
''' AES-256 (CBC, PKCS7) with the project's own key. Ciphertext is Base64 of IV, encrypted bytes
''' and an HMAC-SHA256 over both, so text that was not encrypted with this key (including
''' ciphertext made with any other key) decrypts to String.Empty instead of to garbage.
''' </summary>
Public Class CLS_Encryption

    ''' <summary>
    ''' The project's key material. SHA-512 of it gives the AES key (first half) and the HMAC key
    ''' (second half).
    ''' </summary>
    Private Const ProjectKey As String = "xS0pL7vQ2mR9tZ4wK8nB3cF6hJ1dG5aY0eU7iO2qW4rT9yP6sM3vN8bC1xZ5kL7j"

    Private Const IvSize As Integer = 16
    Private Const MacSize As Integer = 32

    Private Shared Function KeyPart(ByVal First As Boolean) As Byte()
        Using sha As SHA512 = SHA512.Create()
            Dim material As Byte() = sha.ComputeHash(Encoding.UTF8.GetBytes(ProjectKey))
            Dim part(31) As Byte
            Array.Copy(material, If(First, 0, 32), part, 0, 32)
            Return part
        End Using
    End Function

    Public Shared Function AES256_Encrypt(ByVal PlainText As String) As String
        If PlainText Is Nothing Then PlainText = String.Empty
        Using aes As Aes = Aes.Create()
            aes.KeySize = 256
            aes.Mode = CipherMode.CBC
            aes.Padding = PaddingMode.PKCS7
            aes.Key = KeyPart(True)
            aes.GenerateIV()
            Dim data As Byte() = Encoding.UTF8.GetBytes(PlainText)
            Dim cipher As Byte()
            Using encryptor = aes.CreateEncryptor()
                cipher = encryptor.TransformFinalBlock(data, 0, data.Length)
            End Using
            Dim body(IvSize + cipher.Length - 1) As Byte
            Array.Copy(aes.IV, 0, body, 0, IvSize)
            Array.Copy(cipher, 0, body, IvSize, cipher.Length)
            Dim mac As Byte()
            Using hmac As New HMACSHA256(KeyPart(False))
                mac = hmac.ComputeHash(body)
            End Using
            Dim result(body.Length + MacSize - 1) As Byte
            Array.Copy(body, 0, result, 0, body.Length)
            Array.Copy(mac, 0, result, body.Length, MacSize)
            Return Convert.ToBase64String(result)
        End Using
    End Function

    ''' <summary>
    ''' Gives String.Empty for Nothing, for text that is not Base64, and for Base64 that does not
    ''' carry a valid tag under the project's key.
    ''' </summary>
    Public Shared Function AES256_Decrypt(ByVal CipherText As String) As String
        If String.IsNullOrWhiteSpace(CipherText) Then Return String.Empty
        Dim raw As Byte()
        Try
            raw = Convert.FromBase64String(CipherText.Trim())
        Catch ex As FormatException
            Return String.Empty
        End Try
        ' IV, at least one AES block and the tag.
        If raw.Length < IvSize + 16 + MacSize OrElse (raw.Length - IvSize - MacSize) Mod 16 <> 0 Then Return String.Empty

        Dim bodyLength As Integer = raw.Length - MacSize
        Dim expected As Byte()
        Using hmac As New HMACSHA256(KeyPart(False))
            expected = hmac.ComputeHash(raw, 0, bodyLength)
        End Using
        Dim diff As Integer = 0
        For i As Integer = 0 To MacSize - 1
            diff = diff Or (expected(i) Xor raw(bodyLength + i))
        Next
        If diff <> 0 Then Return String.Empty

        Using aes As Aes = Aes.Create()
            aes.KeySize = 256
            aes.Mode = CipherMode.CBC
            aes.Padding = PaddingMode.PKCS7
            aes.Key = KeyPart(True)
            Dim iv(IvSize - 1) As Byte
            Array.Copy(raw, 0, iv, 0, IvSize)
            aes.IV = iv
            Try
                Using decryptor = aes.CreateDecryptor()
                    Dim plain As Byte() = decryptor.TransformFinalBlock(raw, IvSize, bodyLength - IvSize)
                    Return Encoding.UTF8.GetString(plain)
                End Using
            Catch ex As CryptographicException
                Return String.Empty
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Encrypts single values (configuration entries, service credentials) the same way as
    ''' AES256_Encrypt.
    ''' </summary>
    Public Shared Function Encrypt(ByVal PlainText As String) As String
        Return AES256_Encrypt(PlainText)
    End Function

    Public Shared Function Decrypt(ByVal CipherText As String) As String
        Return AES256_Decrypt(CipherText)
    End Function

End Class
End Namespace
