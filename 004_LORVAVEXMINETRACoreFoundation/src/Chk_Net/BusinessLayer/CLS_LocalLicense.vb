Imports System.Globalization
Imports System.Xml
Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects

Namespace Chk_Net.BusinessLayer

    ''' <summary>
    ''' The licence of this installation as DbMinetra was set up with it, kept in the file
    ''' LocalLicense.cfg of the working directory (next to ConfigCorp.cfg). As in the other
    ''' configuration files, each value (one attribute per CLS_LocalLicenseInfo.FieldName) is
    ''' encrypted on its own and the whole document is encrypted again.
    ''' </summary>
    Public Class CLS_LocalLicense

        ''' <summary>
        ''' GetEntityObject looks only for a root element with this name, so a file written under
        ''' any other root reads as Nothing.
        ''' </summary>
        Private Const RootNode As String = "LocalLicense"

        Private ReadOnly FileName As String

        Public Sub New()
            ' The default path is resolved against the working directory when the object is built,
            ' so changing Environment.CurrentDirectory afterwards does not move the file.
            Me.New(IO.Path.Combine(Environment.CurrentDirectory, "LocalLicense.cfg"))
        End Sub

        Public Sub New(ByVal FileName As String)
            Me.FileName = FileName
        End Sub

        ''' <summary>
        ''' The stored licence; Nothing when there is none or the file is not one of this class.
        ''' A licence that is not active or whose expiration date has passed reads Enabled False,
        ''' whatever was stored.
        ''' </summary>
        Public Function GetEntityObject() As CLS_LocalLicenseInfo
            ' With no file there is no licence, not an error, so a fresh installation gets
            ' Nothing.
            If Not IO.File.Exists(FileName) Then Return Nothing
            Dim text As String = IO.File.ReadAllText(FileName)
            ' The document is decrypted only when the text looks like Base64; any other text goes
            ' on to the XML parse as it is.
            If Funciones.IsBase64String(text) Then text = CLS_Encryption.AES256_Decrypt(text)
            If String.IsNullOrWhiteSpace(text) Then Return Nothing

            Dim doc As New XmlDocument
            Try
                doc.LoadXml(text)
            Catch ex As XmlException
                ' Text that is not well-formed XML gives Nothing instead of an exception, so
                ' callers handle a damaged file the same way as a missing one.
                Return Nothing
            End Try
            Dim node As XmlElement = TryCast(doc.SelectSingleNode("/" & RootNode), XmlElement)
            If node Is Nothing Then Return Nothing

            ' Each attribute is decrypted on its own, matching the per-value Encrypt in
            ' SaveDbMinetraLocal.
            Dim Value = Function(Field As String) CLS_Encryption.Decrypt(node.GetAttribute(Field))
            ' Numbers and dates that do not parse become 0 and Date.MinValue. Booleans count only
            ' when they equal Boolean.TrueString exactly, so any other text reads False.
            Dim License As New CLS_LocalLicenseInfo With {
                .LicenseId = ToInteger(Value(CLS_LocalLicenseInfo.FieldName.LicenseId)),
                .ClientId = ToInteger(Value(CLS_LocalLicenseInfo.FieldName.ClientId)),
                .ClientType = CType(ToInteger(Value(CLS_LocalLicenseInfo.FieldName.ClientType)), CLS_ClientInfo.eClientType),
                .ProjectId = ToInteger(Value(CLS_LocalLicenseInfo.FieldName.ProjectId)),
                .ProjectName = Value(CLS_LocalLicenseInfo.FieldName.ProjectName),
                .ExpirationDate = ToDate(Value(CLS_LocalLicenseInfo.FieldName.ExpirationDate)),
                .MaxProjects = ToInteger(Value(CLS_LocalLicenseInfo.FieldName.MaxProjects)),
                .MaxUsers = ToInteger(Value(CLS_LocalLicenseInfo.FieldName.MaxUsers)),
                .LicenseStatus = CType(ToInteger(Value(CLS_LocalLicenseInfo.FieldName.LicenseStatus)), CLS_LicenseInfo.eStatus),
                .LastVerification = ToDate(Value(CLS_LocalLicenseInfo.FieldName.LastVerification)),
                .LicenseType = CType(ToInteger(Value(CLS_LocalLicenseInfo.FieldName.LicenseType)), CLS_LicenseInfo.eType),
                .LicenseCode = Value(CLS_LocalLicenseInfo.FieldName.LicenseCode),
                .IsLibrary = Value(CLS_LocalLicenseInfo.FieldName.IsLibrary) = Boolean.TrueString,
                .ProductVersion = Value(CLS_LocalLicenseInfo.FieldName.ProductVersion),
                .Enabled = Value(CLS_LocalLicenseInfo.FieldName.Enabled) = Boolean.TrueString}
            ' The check is made again on every read, so a licence saved as enabled turns off once
            ' time passes. For example, with an expiration 10 days after saving, a read on day 11
            ' gives False. A stored False is never turned back on.
            License.Enabled = License.Enabled AndAlso IsValid(License.LicenseStatus, License.ExpirationDate)
            Return License
        End Function

        ''' <summary>
        ''' Stores the licence DbMinetra was set up with. It is enabled only while it is active and
        ''' not expired.
        ''' </summary>
        Public Sub SaveDbMinetraLocal(ByVal LicenseInfo As CLS_LicenseInfo)
            ' Every number is written with the invariant culture, and dates use the "o" round-trip
            ' format. This is what ToInteger and ToDate expect, so a machine with another regional
            ' format reads the same values back.
            Dim Values As New Dictionary(Of String, String) From {
                {CLS_LocalLicenseInfo.FieldName.LicenseId, LicenseInfo.Id.ToString(CultureInfo.InvariantCulture)},
                {CLS_LocalLicenseInfo.FieldName.ClientId, LicenseInfo.ClientId.ToString(CultureInfo.InvariantCulture)},
                {CLS_LocalLicenseInfo.FieldName.ClientType, CInt(LicenseInfo.ClientType).ToString(CultureInfo.InvariantCulture)},
                {CLS_LocalLicenseInfo.FieldName.ExpirationDate, LicenseInfo.ExpirationDate.ToString("o", CultureInfo.InvariantCulture)},
                {CLS_LocalLicenseInfo.FieldName.MaxProjects, LicenseInfo.MaximumProjects.ToString(CultureInfo.InvariantCulture)},
                {CLS_LocalLicenseInfo.FieldName.MaxUsers, LicenseInfo.MaximumUsers.ToString(CultureInfo.InvariantCulture)},
                {CLS_LocalLicenseInfo.FieldName.LicenseStatus, CInt(LicenseInfo.Status).ToString(CultureInfo.InvariantCulture)},
                {CLS_LocalLicenseInfo.FieldName.LastVerification, LicenseInfo.VerificationDate.ToString("o", CultureInfo.InvariantCulture)},
                {CLS_LocalLicenseInfo.FieldName.LicenseType, CInt(LicenseInfo.LicenseType).ToString(CultureInfo.InvariantCulture)},
                {CLS_LocalLicenseInfo.FieldName.LicenseCode, LicenseInfo.SerialKey},
                {CLS_LocalLicenseInfo.FieldName.IsLibrary, LicenseInfo.IsLibrary.ToString()},
                {CLS_LocalLicenseInfo.FieldName.Enabled, IsValid(LicenseInfo.Status, LicenseInfo.ExpirationDate).ToString()}}

            ' Values are written as attributes of a single root element, each one encrypted, and
            ' the whole document is then encrypted with AES256. WriteAllText replaces any earlier
            ' file.
            Dim doc As New XmlDocument
            Dim node As XmlElement = doc.CreateElement(RootNode)
            doc.AppendChild(node)
            For Each Item In Values
                node.SetAttribute(Item.Key, CLS_Encryption.Encrypt(Item.Value))
            Next
            IO.File.WriteAllText(FileName, CLS_Encryption.AES256_Encrypt(doc.OuterXml))
        End Sub

        ''' <summary>
        ''' ExpirationDate is compared with today's date at midnight. An expiration at any time
        ''' today still counts as valid for the whole day, while one from yesterday at 23:59 does
        ''' not.
        ''' </summary>
        Private Shared Function IsValid(ByVal Status As CLS_LicenseInfo.eStatus, ByVal ExpirationDate As Date) As Boolean
            Return Status = CLS_LicenseInfo.eStatus.Active AndAlso ExpirationDate >= Date.Today
        End Function

        Private Shared Function ToInteger(ByVal Text As String) As Integer
            Dim Result As Integer
            ' When parsing fails, TryParse leaves Result at 0. NumberStyles.Integer accepts a sign
            ' and surrounding spaces but not thousands separators.
            Integer.TryParse(Text, NumberStyles.Integer, CultureInfo.InvariantCulture, Result)
            Return Result
        End Function

        Private Shared Function ToDate(ByVal Text As String) As Date
            Dim Result As Date
            ' RoundtripKind keeps the Kind written by "o". An unreadable date leaves
            ' Date.MinValue, which makes IsValid return False.
            Date.TryParse(Text, CultureInfo.InvariantCulture, DateTimeStyles.RoundtripKind, Result)
            Return Result
        End Function

    End Class
End Namespace
