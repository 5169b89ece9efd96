' Keeps server, user, password and database settings for three SQL databases, plus a license
' server and license and project identifiers, and stores them in an XML configuration file in
' which the whole text and every value are encrypted. A constructor picks the file path and resets
' every field through InicializateProperties. Read then loads the file and copies each node into
' the fields through CargarData; if the file is missing, it writes a new encrypted file built by
' LoadXMLSchema. The credential setters rebuild the derived connection strings through
' construir_Cadenas, while each Db* setter rebuilds only its own string. Save writes the fields
' back into XmlClaves through SaveXml, encrypts the document and overwrites the file, and
' VerifyConnectionToDatabases tests the three derived strings in a fixed order.
Imports System.Xml
Imports LORVAVEX.EVRERA.DataAccess

Namespace BusinessLayer
Public Class CLS_Config99

    Public CLAVE_SISTEMA As String = String.Empty

    ''' <summary>
    ''' Path of the configuration file. Each constructor sets it and ConfigFileName exposes it;
    ''' every file read and write in the class uses it.
    ''' </summary>
    Private PathXMLConfigFilder As String
    ''' <summary>
    ''' In-memory document shared by Read, LoadXMLSchema, SaveXml and CargarData, which query it
    ''' through BuscarValor and SaveNode. It stays empty until Read or LoadXMLSchema loads it, which
    ''' is why Save checks DocumentElement.
    ''' </summary>
    Dim XmlClaves As New XmlDocument
    ''' <summary>
    ''' Credentials for the system database; construir_Cadenas also copies them into the other two
    ''' credential groups when those are blank.
    ''' </summary>
    Dim _Server, _Username, _Password As String
    Dim _ServerPassword As String
    ''' <summary>
    ''' Paired with _ServerPassword; together they feed PassConnectionString.
    ''' </summary>
    Dim _UsernamePassword, _PasswordPassword As String
    Dim _ServerWelravia, _UsernameWelravia, _PasswordWelravia As String
    Dim _DbSystem, _DbPass, _DbWelravia As String
    ''' <summary>
    ''' Derived strings. They change only through construir_Cadenas, the Db* setters, their own
    ''' setters or CargarData, never when a backing field is assigned directly.
    ''' </summary>
    Dim _SystemConnectionString, _PassConnectionString, _WelraviaConnectionString As String

    Dim _LicenseCode, _ProjectCode, _ProjectName, _LicenseObjectId, _LicenseSerial As String
    ''' <summary>
    ''' The four license-server fields start with decrypted defaults from InicializateProperties;
    ''' CargarData replaces them with the file's values.
    ''' </summary>
    Dim _LicenseServer, _LicenseUsername, _LicensePassword, _DbLicense, _LicenseConnectionString As String

    ''' <summary>
    ''' Public fields like this one are decrypted from fixed literals when each instance is created,
    ''' before the constructor body runs. Nothing in this class updates them from the XML file or
    ''' the properties.
    ''' </summary>
    Public CONN_STRING_SIST As String = LORVAVEX.EVRERA.BusinessLayer.CLS_Encryption.AES256_Decrypt("FD298DB2188FDC8DB9B211ADBFB1A593A3368D35D6EA6F715EADA2169B3B849B856BC49712AEE0A4FA0E3A1963537128399F1296BD5AFD6126534D5A2F467391")
    Public CONN_STRING_PASS As String = String.Empty
    ''' <summary>
    ''' Uses the same encrypted literal as CONN_STRING_SIST.
    ''' </summary>
    Public CONN_STRING_BOOK As String = LORVAVEX.EVRERA.BusinessLayer.CLS_Encryption.AES256_Decrypt("FD298DB2188FDC8DB9B211ADBFB1A593A3368D35D6EA6F715EADA2169B3B849B856BC49712AEE0A4FA0E3A1963537128399F1296BD5AFD6126534D5A2F467391")
    Public CONN_STRING_LICENSE As String = LORVAVEX.EVRERA.BusinessLayer.CLS_Encryption.AES256_Decrypt("019D1682FB5E5B5068F8E69516850536328D9A6B00288672BFB551D48964DFC96421110C4C99F2CE42A2DE4C020C2520CD6E883CA93D4373EF1F2B02CD39BE7FA06C29D0708EA6EFF8CDC81C29DA54899AD220D6D16B3BF109E0BC0F22868CFB2880379FF081DDDC067CD7CC803C4E57")
    Public CONN_STRING_CFD As String = LORVAVEX.EVRERA.BusinessLayer.CLS_Encryption.AES256_Decrypt("A391A4C6591CB2CA028DE88C1F32A69021A522D9AEFD9D726E6E3533CD81DD5177A1734857E03B46818E146CDDDAD94CF433D0AF215ABE414B4126D418037E3678B367D20847EE8FF0F96EC3C80A6BE6719D258BDF14F6D6F111469EB065931360259C61899708B0B01FE39518E74F36A766FF47DAA158D3035C7C4E6B641B4C0A6A49754092500103BA917515D84")
    ''' <summary>
    ''' Captures the working directory once, at construction; a later change of
    ''' Environment.CurrentDirectory does not update it.
    ''' </summary>
    Public PATH_STRING As String = Environment.CurrentDirectory
    ''' <summary>
    ''' The path is the working directory, a decrypted prefix, "LorvavexConfig" and a decrypted
    ''' suffix; the other two constructors use the same suffix literal. No constructor reads the
    ''' file, so callers must call Read before using the loaded values.
    ''' </summary>
    Sub New()
        PathXMLConfigFilder = Environment.CurrentDirectory & CLS_Encryption.AES256_Decrypt("5590E13EADC72B1319898E01B3D70E6C71ED3D24B4330C43C3CBCD87D74E89D3") & "LorvavexConfig" & CLS_Encryption.AES256_Decrypt("E3699D3EBA00AFC2B03014E2F69406153E66C1FBF878F18685F3540814706B6C")
        InicializateProperties()

    End Sub

    ''' <summary>
    ''' Example: with SystemName "Ventas" the path is StartupPath &amp; "\Sistemas Externos\Ventas"
    ''' followed by the decrypted suffix.
    ''' </summary>
    Sub New(ByVal SystemName As String)
        PathXMLConfigFilder = Application.StartupPath & "\Sistemas Externos\" & SystemName & CLS_Encryption.AES256_Decrypt("E3699D3EBA00AFC2B03014E2F69406153E66C1FBF878F18685F3540814706B6C")
        InicializateProperties()

    End Sub

    ''' <summary>
    ''' Path is passed through Funciones.mod_path_ and SystemName is appended right after the
    ''' result, so any separator between them must come from that call.
    ''' </summary>
    Sub New(ByVal SystemName As String, ByVal Path As String)
        Path = Funciones.mod_path_(Path)
        PathXMLConfigFilder = Path & SystemName & CLS_Encryption.AES256_Decrypt("E3699D3EBA00AFC2B03014E2F69406153E66C1FBF878F18685F3540814706B6C")
        InicializateProperties()

    End Sub

#Region "Properties"

    ''' <summary>
    ''' Each credential setter rebuilds all three database strings. Assigning Server before
    ''' ServerPassword or ServerWelravia can fill the blank password and training credentials with
    ''' the system values first.
    ''' </summary>
    Public Property Server As String
        Get
            Return _Server
        End Get
        Set(value As String)
            _Server = value
            ' Every credential setter recomputes all three strings at once. While Username is
            ' empty, the system string uses the second format, which receives only DbSystem and
            ' Server.
            construir_Cadenas()
        End Set
    End Property

    Public Property Username As String
        Get
            Return _Username
        End Get
        Set(value As String)
            _Username = value
            construir_Cadenas()
        End Set
    End Property


    Public Property Password As String
        Get
            Return _Password
        End Get
        Set(value As String)
            _Password = value
            construir_Cadenas()
        End Set
    End Property
    Public Property ServerPassword As String
        Get
            Return _ServerPassword
        End Get
        Set(value As String)
            ' A non-blank ServerPassword stops construir_Cadenas from copying the system
            ' credentials over UsernamePassword and PasswordPassword.
            _ServerPassword = value
            construir_Cadenas()
        End Set
    End Property
    Public Property UsernamePassword As String
        Get
            Return _UsernamePassword
        End Get
        Set(value As String)
            ' Trace: with ServerPassword still blank, setting UsernamePassword to "u" calls
            ' construir_Cadenas, which sees the blank server and replaces "u" with the trimmed
            ' Username. Set ServerPassword first.
            _UsernamePassword = value
            construir_Cadenas()
        End Set
    End Property
    Public Property PasswordPassword As String
        Get
            Return _PasswordPassword
        End Get
        Set(value As String)
            _PasswordPassword = value
            construir_Cadenas()
        End Set
    End Property


    Public Property ServerWelravia As String
        Get
            Return _ServerWelravia
        End Get
        Set(value As String)
            _ServerWelravia = value
            construir_Cadenas()
        End Set
    End Property

    Public Property UsernameWelravia As String
        Get
            Return _UsernameWelravia
        End Get
        Set(value As String)
            _UsernameWelravia = value
            construir_Cadenas()
        End Set
    End Property


    Public Property PasswordWelravia As String
        Get
            Return _PasswordWelravia
        End Get
        Set(value As String)
            _PasswordWelravia = value
            construir_Cadenas()
        End Set
    End Property


    Public Property DbSystem As String
        Get
            Return _DbSystem
        End Get
        Set(value As String)
            ' Unlike the credential setters, this one does not call construir_Cadenas. It rebuilds
            ' only the system string, with the same two-format choice, so the Pass and Welravia
            ' fallbacks are not applied here.
            _DbSystem = value

            If Not String.IsNullOrEmpty(_Username) Then
                _SystemConnectionString = String.Format(CLS_Encryption.AES256_Decrypt("15B4A484AE88941DFD86F78CD4B27CDB475AB315A011811AF25BA3EB587AD1C18284DE0A7C784460456259E6ABE82ECFF2EF738DF511643E6E5FBBDF0241AF27"), _Server.Trim, _Username.Trim, _Password.Trim, _DbSystem.Trim)
            Else
                _SystemConnectionString = String.Format(CLS_Encryption.AES256_Decrypt("A9AA4A08EAB3811A67872B33CCE41D0F38653A7364C0F42A73A4BA11DF1E9697C6E72833A55F946005ED6C2E85DB6900963B7F651CA73D798F424CA83A274055D45599BD97B3312C598F8492D18AFC"), _DbSystem.Trim, _Server.Trim)
            End If
        End Set
    End Property

    Public Property DbPass As String
        Get
            Return _DbPass
        End Get
        Set(value As String)
            _DbPass = value
            ' No fallback here: the string is built from whatever ServerPassword, UsernamePassword
            ' and PasswordPassword hold now. Right after construction all three are empty, so
            ' DbPass "X" gives the second format with "X" and an empty server.
            If Not String.IsNullOrEmpty(_UsernamePassword) Then
                _PassConnectionString = String.Format(CLS_Encryption.AES256_Decrypt("15B4A484AE88941DFD86F78CD4B27CDB475AB315A011811AF25BA3EB587AD1C18284DE0A7C784460456259E6ABE82ECFF2EF738DF511643E6E5FBBDF0241AF27"), _ServerPassword.Trim, _UsernamePassword.Trim, _PasswordPassword.Trim, _DbPass.Trim)
            Else
                _PassConnectionString = String.Format(CLS_Encryption.AES256_Decrypt("A9AA4A08EAB3811A67872B33CCE41D0F38653A7364C0F42A73A4BA11DF1E9697C6E72833A55F946005ED6C2E85DB6900963B7F651CA73D798F424CA83A274055D45599BD97B3312C598F8492D18AFC"), _DbPass.Trim, _ServerPassword.Trim)
            End If

        End Set
    End Property
    Public Property DbWelravia As String
        Get
            Return _DbWelravia
        End Get
        Set(value As String)
            _DbWelravia = value

            ' Same rule as DbPass, applied to the Welravia fields, again without copying the
            ' system credentials.
            If Not String.IsNullOrEmpty(_UsernameWelravia) Then
                _WelraviaConnectionString = String.Format(CLS_Encryption.AES256_Decrypt("15B4A484AE88941DFD86F78CD4B27CDB475AB315A011811AF25BA3EB587AD1C18284DE0A7C784460456259E6ABE82ECFF2EF738DF511643E6E5FBBDF0241AF27"), _ServerWelravia.Trim, _UsernameWelravia.Trim, _PasswordWelravia.Trim, _DbWelravia.Trim)
            Else
                _WelraviaConnectionString = String.Format(CLS_Encryption.AES256_Decrypt("A9AA4A08EAB3811A67872B33CCE41D0F38653A7364C0F42A73A4BA11DF1E9697C6E72833A55F946005ED6C2E85DB6900963B7F651CA73D798F424CA83A274055D45599BD97B3312C598F8492D18AFC"), _DbWelravia.Trim, _ServerWelravia.Trim)
            End If
        End Set
    End Property

    ''' <summary>
    ''' The license and project identifiers are plain stored values. They feed no connection string
    ''' and are only saved and loaded through the XML nodes.
    ''' </summary>
    Public Property LicenseCode As String
        Get
            Return _LicenseCode
        End Get
        Set(value As String)
            _LicenseCode = value
        End Set
    End Property

    Public Property ProjectCode As String
        Get
            Return _ProjectCode
        End Get
        Set(value As String)
            _ProjectCode = value
        End Set
    End Property

    Public Property ProjectName As String
        Get
            Return _ProjectName
        End Get
        Set(value As String)
            _ProjectName = value
        End Set
    End Property

    Public Property LicenseObjectId As String
        Get
            Return _LicenseObjectId
        End Get
        Set(value As String)
            _LicenseObjectId = value
        End Set
    End Property

    Public Property LicenseSerial As String
        Get
            Return _LicenseSerial
        End Get
        Set(value As String)
            _LicenseSerial = value
        End Set
    End Property

    ''' <summary>
    ''' Stores the value directly; the next credential or DbSystem assignment replaces it.
    ''' </summary>
    Public Property SystemConnectionString As String
        Get
            Return _SystemConnectionString
        End Get
        Set(value As String)
            _SystemConnectionString = value
        End Set
    End Property
    Public Property PassConnectionString As String
        Get
            Return _PassConnectionString
        End Get
        Set(value As String)
            _PassConnectionString = value
        End Set
    End Property
    Public Property WelraviaConnectionString As String
        Get
            Return _WelraviaConnectionString
        End Get
        Set(value As String)
            _WelraviaConnectionString = value
        End Set
    End Property
    ''' <summary>
    ''' The database the system connection string names (its Initial Catalog), or DbSystem when
    ''' that string cannot be parsed.
    ''' </summary>
    Public ReadOnly Property SystemDatabaseName As String
        Get
            Try
                ' With the empty string left by InicializateProperties, the builder parses without
                ' error and returns an empty catalog. With "Data Source=s;Initial Catalog=Ventas"
                ' it returns "Ventas".
                Return New SqlClient.SqlConnectionStringBuilder(_SystemConnectionString).InitialCatalog
            Catch ex As ArgumentException
                Return _DbSystem
            End Try
        End Get
    End Property
    Public Property LicenseServer As String
        Get
            Return _LicenseServer
        End Get
        Set(value As String)
            _LicenseServer = value
            ' Each of the four license setters rebuilds the string with this slot order: Data
            ' Source from LicenseServer, Initial Catalog from LicenseUsername, User ID from
            ' LicensePassword and Password from DbLicense. Example: "srv", "a", "b", "c" give
            ' "Data Source=srv;Initial Catalog=a;User ID=b;Password=c".
            _LicenseConnectionString = "Data Source=" & _LicenseServer.Trim & ";Initial Catalog=" & _LicenseUsername.Trim & ";User ID=" & _LicensePassword.Trim & ";Password=" & _DbLicense.Trim

        End Set
    End Property

    Public Property LicenseUsername As String
        Get
            Return _LicenseUsername
        End Get
        Set(value As String)
            _LicenseUsername = value
            _LicenseConnectionString = "Data Source=" & _LicenseServer.Trim & ";Initial Catalog=" & _LicenseUsername.Trim & ";User ID=" & _LicensePassword.Trim & ";Password=" & _DbLicense.Trim

        End Set
    End Property

    Public Property LicensePassword As String
        Get
            Return _LicensePassword
        End Get
        Set(value As String)
            _LicensePassword = value
            _LicenseConnectionString = "Data Source=" & _LicenseServer.Trim & ";Initial Catalog=" & _LicenseUsername.Trim & ";User ID=" & _LicensePassword.Trim & ";Password=" & _DbLicense.Trim

        End Set
    End Property
    Public Property DbLicense As String
        Get
            Return _DbLicense
        End Get
        Set(value As String)
            _DbLicense = value
            _LicenseConnectionString = "Data Source=" & _LicenseServer.Trim & ";Initial Catalog=" & _LicenseUsername.Trim & ";User ID=" & _LicensePassword.Trim & ";Password=" & _DbLicense.Trim
        End Set
    End Property
    ''' <summary>
    ''' Empty after construction, even though the four license fields already hold defaults, until a
    ''' license setter or CargarData builds it.
    ''' </summary>
    Public ReadOnly Property LicenseConnectionString As String
        Get
            Return _LicenseConnectionString

        End Get
    End Property

    ''' <summary>
    ''' Changing the path affects later Read and Save calls only; the current fields and XmlClaves
    ''' are not reloaded.
    ''' </summary>
    Property ConfigFileName As String
        Get
            Return PathXMLConfigFilder
        End Get
        Set(value As String)
            PathXMLConfigFilder = value

        End Set
    End Property

#End Region

#Region "Metodods"

    ''' <summary>
    ''' Sets every string field to a non-null value so the .Trim calls in construir_Cadenas and the
    ''' license string code cannot hit Nothing. It builds no connection string itself.
    ''' </summary>
    Private Sub InicializateProperties()
        _Server = String.Empty
        _Username = String.Empty
        _Password = String.Empty
        _ServerPassword = String.Empty
        _PasswordPassword = String.Empty
        _UsernamePassword = String.Empty
        _ServerWelravia = String.Empty
        _UsernameWelravia = String.Empty
        _PasswordWelravia = String.Empty
        _DbSystem = String.Empty
        _DbPass = String.Empty
        _DbWelravia = String.Empty
        _SystemConnectionString = String.Empty
        _PassConnectionString = String.Empty
        _WelraviaConnectionString = String.Empty
        ' The license server fields alone get decrypted defaults instead of empty strings.
        _LicenseServer = CLS_Encryption.AES256_Decrypt("327A0DF50E1ADA8006F14958887EF9E9BEEA099513CF93477CBC079FAA0A71")
        _LicenseUsername = CLS_Encryption.AES256_Decrypt("327A0DF50E379FF5DC5DDA85AD18D17774B2FC6C332BA23736F9ABE94C7240")
        _LicensePassword = CLS_Encryption.AES256_Decrypt("97FB9D28E9339D7F674A047E50241806511A0C5A5CA1C76D")
        _DbLicense = CLS_Encryption.AES256_Decrypt("FC8B65C3FC8A3650ADD80B7BD16F5D3059CAB75AF26BA380AC990BDD424D36A8")
        _LicenseConnectionString = String.Empty
        _LicenseCode = String.Empty
        _ProjectCode = String.Empty
        _ProjectName = String.Empty
        _LicenseObjectId = String.Empty
        _LicenseSerial = String.Empty

    End Sub

    ''' <summary>
    ''' Order matters: the system string comes first, then the Pass fallback and string, then the
    ''' Welravia fallback and string, because each fallback copies from the system fields. Setting
    ''' any credential property to Nothing makes a .Trim call here throw NullReferenceException.
    ''' </summary>
    Private Sub construir_Cadenas()
        ' Construir Cadena de Conexión Servidor
        If Not String.IsNullOrEmpty(_Username) Then
            ' A non-empty Username picks the four-argument format (server, user, password,
            ' database); otherwise the two-argument format gets the database first and then the
            ' server.
            _SystemConnectionString = String.Format(CLS_Encryption.AES256_Decrypt("15B4A484AE88941DFD86F78CD4B27CDB475AB315A011811AF25BA3EB587AD1C18284DE0A7C784460456259E6ABE82ECFF2EF738DF511643E6E5FBBDF0241AF27"), _Server.Trim, _Username.Trim, _Password.Trim, _DbSystem.Trim)
        Else
            _SystemConnectionString = String.Format(CLS_Encryption.AES256_Decrypt("A9AA4A08EAB3811A67872B33CCE41D0F38653A7364C0F42A73A4BA11DF1E9697C6E72833A55F946005ED6C2E85DB6900963B7F651CA73D798F424CA83A274055D45599BD97B3312C598F8492D18AFC"), _DbSystem.Trim, _Server.Trim)
        End If

        ' Example: with Server "srv", Username "sa" and a blank ServerPassword, the Pass group
        ' becomes "srv" and "sa" with the system password, and the Pass string uses the
        ' four-argument format with DbPass.
        If String.IsNullOrWhiteSpace(_ServerPassword) Then
            _ServerPassword = If(String.IsNullOrWhiteSpace(_Server), String.Empty, _Server.Trim)
            _UsernamePassword = If(String.IsNullOrWhiteSpace(_Username), String.Empty, _Username.Trim)
            _PasswordPassword = If(String.IsNullOrWhiteSpace(_Password), String.Empty, _Password.Trim)
        End If

        ' The fallback tests for blanks with IsNullOrWhiteSpace, but the format choice uses
        ' IsNullOrEmpty, so a user made only of spaces counts as present and is trimmed to empty
        ' inside the string.
        If Not String.IsNullOrEmpty(_UsernamePassword) Then
            _PassConnectionString = String.Format(CLS_Encryption.AES256_Decrypt("15B4A484AE88941DFD86F78CD4B27CDB475AB315A011811AF25BA3EB587AD1C18284DE0A7C784460456259E6ABE82ECFF2EF738DF511643E6E5FBBDF0241AF27"), _ServerPassword.Trim, _UsernamePassword.Trim, _PasswordPassword.Trim, _DbPass.Trim)
        Else
            _PassConnectionString = String.Format(CLS_Encryption.AES256_Decrypt("A9AA4A08EAB3811A67872B33CCE41D0F38653A7364C0F42A73A4BA11DF1E9697C6E72833A55F946005ED6C2E85DB6900963B7F651CA73D798F424CA83A274055D45599BD97B3312C598F8492D18AFC"), _DbPass.Trim, _ServerPassword.Trim)
        End If

        ' The training database falls back to the system credentials by the same rule. Only
        ' ServerWelravia is tested, so UsernameWelravia and PasswordWelravia are overwritten while it
        ' is blank.
        If String.IsNullOrWhiteSpace(_ServerWelravia) Then
            _ServerWelravia = If(String.IsNullOrWhiteSpace(_Server), String.Empty, _Server.Trim)
            _UsernameWelravia = If(String.IsNullOrWhiteSpace(_Username), String.Empty, _Username.Trim)
            _PasswordWelravia = If(String.IsNullOrWhiteSpace(_Password), String.Empty, _Password.Trim)
        End If

        If Not String.IsNullOrEmpty(_UsernameWelravia) Then
            _WelraviaConnectionString = String.Format(CLS_Encryption.AES256_Decrypt("15B4A484AE88941DFD86F78CD4B27CDB475AB315A011811AF25BA3EB587AD1C18284DE0A7C784460456259E6ABE82ECFF2EF738DF511643E6E5FBBDF0241AF27"), _ServerWelravia.Trim, _UsernameWelravia.Trim, _PasswordWelravia.Trim, _DbWelravia.Trim)
        Else
            _WelraviaConnectionString = String.Format(CLS_Encryption.AES256_Decrypt("A9AA4A08EAB3811A67872B33CCE41D0F38653A7364C0F42A73A4BA11DF1E9697C6E72833A55F946005ED6C2E85DB6900963B7F651CA73D798F424CA83A274055D45599BD97B3312C598F8492D18AFC"), _DbWelravia.Trim, _ServerWelravia.Trim)
        End If
    End Sub


    ''' <summary>
    ''' Loads the file as plain XML with XmlDocument.Load, with no Base64 check or whole-file
    ''' decryption, and writes the schema unencrypted when the file is missing. Read and Save handle
    ''' the encrypted form.
    ''' </summary>
    Private Sub LoadXML()


        If System.IO.File.Exists(PathXMLConfigFilder) Then
            XmlClaves.Load(PathXMLConfigFilder)
            CargarData()
        Else
            ' Y escribirlos en el archivo XML
            LoadXMLSchema()
            XmlClaves.Save(PathXMLConfigFilder)
        End If

    End Sub

    ''' <summary>
    ''' SaveNode only updates nodes that already exist, so XmlClaves must already hold a document;
    ''' the file is written as plain XML.
    ''' </summary>
    Private Sub LoadNewXML()
        SaveXml()
        XmlClaves.Save(PathXMLConfigFilder)
    End Sub

    ''' <summary>
    ''' Lee la informacion guardada en el archivo de configuración.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Read()
        Dim XmlText As String

        ' When the file exists, the fields are replaced from it; when it doesn't, a new file is
        ' created from the current field values.
        If System.IO.File.Exists(PathXMLConfigFilder) Then '----> si existe
            XmlText = System.IO.File.ReadAllText(PathXMLConfigFilder)
            '----> valida si el archivo de configuración es codificado
            If Funciones.IsBase64String(XmlText) Then
                XmlText = CLS_Encryption.AES256_Decrypt(XmlText)
            End If

            ' LoadXml throws XmlException when the text, after any decryption, is not well-formed
            ' XML.
            XmlClaves.LoadXml(XmlText)

            ' CargarData also rebuilds the system, Pass, Welravia and license strings.
            CargarData()
        Else
            ' The missing-file branch builds the document from the current fields (all empty right
            ' after construction, apart from the license defaults) and does not call CargarData,
            ' so no connection string is rebuilt here.
            LoadXMLSchema()
            Dim fileText = XmlClaves.InnerXml
            ' The whole document is encrypted, so Read's Base64 check sends this file to
            ' decryption the next time.
            fileText = CLS_Encryption.AES256_Encrypt(fileText)
            System.IO.File.WriteAllText(PathXMLConfigFilder, fileText)
        End If

    End Sub

    ''' <summary>
    ''' Escribe en el archivo de Configuración.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Save()
        ' SaveNode only updates nodes that already exist, so when Read has not filled XmlClaves,
        ' LoadXMLSchema builds it from the current fields first.
        If XmlClaves.DocumentElement Is Nothing Then
            LoadXMLSchema()
        End If
        ' Copies the current fields into the existing nodes before the document is serialized.
        SaveXml()
        Dim XmlText = XmlClaves.InnerXml
        XmlText = CLS_Encryption.AES256_Encrypt(XmlText)
        ' Overwrites the whole file, creating it if needed.
        System.IO.File.WriteAllText(PathXMLConfigFilder, XmlText)
    End Sub

    ''' <summary>
    ''' Builds the document text from decrypted fragments and replaces whatever XmlClaves held. Each
    ''' value goes through Encriptar, so the stored attributes hold ciphertext inside an already
    ''' encrypted file. The first section takes twelve database values and five license or project
    ''' values; the second takes the four license-server values.
    ''' </summary>
    Public Sub LoadXMLSchema()
        Dim XmlClavesText As New System.Text.StringBuilder(CLS_Encryption.AES256_Decrypt("345677EFA3831B3675D7330B8AEF8485C43B460657AC6EB333C1BFCB44B1002B"))

        ' These Append calls open the nesting elements that the closing Appends further down must
        ' match, or LoadXml throws.
        XmlClavesText.Append("<" & CLS_Encryption.AES256_Decrypt("0CE3F2283F78B77FABEF90272696C2CA") & ">")
        XmlClavesText.Append("<" & CLS_Encryption.AES256_Decrypt("E19934A9F4C0BB27E2FF7430C5612241") & ">")
        XmlClavesText.Append("<" & CLS_Encryption.AES256_Decrypt("37B803456C29297E03BC607B817F71D4") & ">")
        XmlClavesText.AppendFormat(CLS_Encryption.AES256_Decrypt("66954735167908681AA8671DB62EACEE") & Encriptar(_Server) & CLS_Encryption.AES256_Decrypt("BB365A41B998BE23293B96AD1BF3CA11"), CLS_Encryption.AES256_Decrypt("79795F46FE460308"))
        XmlClavesText.AppendFormat(CLS_Encryption.AES256_Decrypt("0A37F8B9D1EBACDA1E7777CEC71064F7") & Encriptar(_Username) & CLS_Encryption.AES256_Decrypt("BB365A41B998BE23293B96AD1BF3CA11"), CLS_Encryption.AES256_Decrypt("79795F46FE460308"))
        XmlClavesText.AppendFormat(CLS_Encryption.AES256_Decrypt("70FB2FE2D7A8D9D176C985A73396584F") & Encriptar(_Password) & CLS_Encryption.AES256_Decrypt("BB365A41B998BE23293B96AD1BF3CA11"), CLS_Encryption.AES256_Decrypt("79795F46FE460308"))
        XmlClavesText.AppendFormat(CLS_Encryption.AES256_Decrypt("BC927613AE51B76A458101BC1095A520") & Encriptar(_ServerPassword) & CLS_Encryption.AES256_Decrypt("BB365A41B998BE23293B96AD1BF3CA11"), CLS_Encryption.AES256_Decrypt("79795F46FE460308"))
        XmlClavesText.AppendFormat(CLS_Encryption.AES256_Decrypt("1B54A921AEF43A0D4BCA2865A8588A3C") & Encriptar(_UsernamePassword) & CLS_Encryption.AES256_Decrypt("BB365A41B998BE23293B96AD1BF3CA11"), CLS_Encryption.AES256_Decrypt("79795F46FE460308"))
        XmlClavesText.AppendFormat(CLS_Encryption.AES256_Decrypt("B47C54682A721325CA8A92B4A8630AEA") & Encriptar(_PasswordPassword) & CLS_Encryption.AES256_Decrypt("BB365A41B998BE23293B96AD1BF3CA11"), CLS_Encryption.AES256_Decrypt("79795F46FE460308"))
        XmlClavesText.AppendFormat(CLS_Encryption.AES256_Decrypt("FD0A42D1E5573E447F7471B3C3CB8D83") & Encriptar(_ServerWelravia) & CLS_Encryption.AES256_Decrypt("BB365A41B998BE23293B96AD1BF3CA11"), CLS_Encryption.AES256_Decrypt("79795F46FE460308"))
        XmlClavesText.AppendFormat(CLS_Encryption.AES256_Decrypt("E11E36374E9D1BB4A92B6FABF2F68387") & Encriptar(_UsernameWelravia) & CLS_Encryption.AES256_Decrypt("BB365A41B998BE23293B96AD1BF3CA11"), CLS_Encryption.AES256_Decrypt("79795F46FE460308"))
        XmlClavesText.AppendFormat(CLS_Encryption.AES256_Decrypt("037FEA6379C0CCE18F25DD81DDD260F3") & Encriptar(_PasswordWelravia) & CLS_Encryption.AES256_Decrypt("BB365A41B998BE23293B96AD1BF3CA11"), CLS_Encryption.AES256_Decrypt("79795F46FE460308"))
        XmlClavesText.AppendFormat(CLS_Encryption.AES256_Decrypt("6DDAA4E22B5BE7351AF75218704267D9") & Encriptar(_DbSystem) & CLS_Encryption.AES256_Decrypt("BB365A41B998BE23293B96AD1BF3CA11"), CLS_Encryption.AES256_Decrypt("79795F46FE460308"))
        XmlClavesText.AppendFormat(CLS_Encryption.AES256_Decrypt("300DE38DE310E37B013C6190B05400D5") & Encriptar(_DbPass) & CLS_Encryption.AES256_Decrypt("BB365A41B998BE23293B96AD1BF3CA11"), CLS_Encryption.AES256_Decrypt("79795F46FE460308"))
        XmlClavesText.AppendFormat(CLS_Encryption.AES256_Decrypt("FC9BC3BFD98DD61877D8B5D43882E6D8") & Encriptar(_DbWelravia) & CLS_Encryption.AES256_Decrypt("BB365A41B998BE23293B96AD1BF3CA11"), CLS_Encryption.AES256_Decrypt("79795F46FE460308"))

        ' These five license and project values sit in the same section as the database values,
        ' before that section is closed.
        XmlClavesText.AppendFormat(CLS_Encryption.AES256_Decrypt("14A7A0726A847ED22DABFF31EA05D6A5") & Encriptar(_LicenseCode) & CLS_Encryption.AES256_Decrypt("BB365A41B998BE23293B96AD1BF3CA11"), CLS_Encryption.AES256_Decrypt("79795F46FE460308"))
        XmlClavesText.AppendFormat(CLS_Encryption.AES256_Decrypt("E0C9173EC2A044CFDF9DC3B0DCA9FDA1") & Encriptar(_ProjectCode) & CLS_Encryption.AES256_Decrypt("BB365A41B998BE23293B96AD1BF3CA11"), CLS_Encryption.AES256_Decrypt("79795F46FE460308"))
        XmlClavesText.AppendFormat(CLS_Encryption.AES256_Decrypt("AF1187D2BA4FFEDD8AEE6C8EA0B2D8EE") & Encriptar(_ProjectName) & CLS_Encryption.AES256_Decrypt("BB365A41B998BE23293B96AD1BF3CA11"), CLS_Encryption.AES256_Decrypt("79795F46FE460308"))
        XmlClavesText.AppendFormat(CLS_Encryption.AES256_Decrypt("B023A9B6EEC22BF754EF37D935A3F58A") & Encriptar(_LicenseObjectId) & CLS_Encryption.AES256_Decrypt("BB365A41B998BE23293B96AD1BF3CA11"), CLS_Encryption.AES256_Decrypt("79795F46FE460308"))
        XmlClavesText.AppendFormat(CLS_Encryption.AES256_Decrypt("2CC75E02D5510DC5DCC3B43FF7BDB223") & Encriptar(_LicenseSerial) & CLS_Encryption.AES256_Decrypt("BB365A41B998BE23293B96AD1BF3CA11"), CLS_Encryption.AES256_Decrypt("79795F46FE460308"))

        XmlClavesText.Append(CLS_Encryption.AES256_Decrypt("857833CFAFE9E1528FC803B3CBCB61EE"))

        XmlClavesText.Append("</" & CLS_Encryption.AES256_Decrypt("37B803456C29297E03BC607B817F71D4") & ">")
        XmlClavesText.Append("</" & CLS_Encryption.AES256_Decrypt("E19934A9F4C0BB27E2FF7430C5612241") & ">")
        ' Opens the section for the four license-server values, which BuscarValor and SaveNode
        ' reach under a different section path.
        XmlClavesText.Append("<" & CLS_Encryption.AES256_Decrypt("44C7AEDBF20FD24C84F9B06175AD8400") & ">")
        XmlClavesText.AppendFormat(CLS_Encryption.AES256_Decrypt("66954735167908681AA8671DB62EACEE") & Encriptar(_LicenseServer) & CLS_Encryption.AES256_Decrypt("BB365A41B998BE23293B96AD1BF3CA11"), CLS_Encryption.AES256_Decrypt("79795F46FE460308"))
        XmlClavesText.AppendFormat(CLS_Encryption.AES256_Decrypt("0A37F8B9D1EBACDA1E7777CEC71064F7") & Encriptar(_LicenseUsername) & CLS_Encryption.AES256_Decrypt("BB365A41B998BE23293B96AD1BF3CA11"), CLS_Encryption.AES256_Decrypt("79795F46FE460308"))
        XmlClavesText.AppendFormat(CLS_Encryption.AES256_Decrypt("70FB2FE2D7A8D9D176C985A73396584F") & Encriptar(_LicensePassword) & CLS_Encryption.AES256_Decrypt("BB365A41B998BE23293B96AD1BF3CA11"), CLS_Encryption.AES256_Decrypt("79795F46FE460308"))
        XmlClavesText.AppendFormat(CLS_Encryption.AES256_Decrypt("AD11790DD08410A1BB22CD75CDF56850") & Encriptar(_DbLicense) & CLS_Encryption.AES256_Decrypt("BB365A41B998BE23293B96AD1BF3CA11"), CLS_Encryption.AES256_Decrypt("79795F46FE460308"))
        XmlClavesText.Append("</" & CLS_Encryption.AES256_Decrypt("CBE02B86362698BB8CA84B7CBD8E9EFD") & ">")
        XmlClavesText.Append("</" & CLS_Encryption.AES256_Decrypt("E89C98FC8EFCA2E58EC128E0532659D1") & ">")

        ' Throws XmlException if the assembled text is not well-formed.
        XmlClaves.LoadXml(XmlClavesText.ToString)
    End Sub

    ''' <summary>
    ''' Busca el valor de un nodo.
    ''' </summary>
    ''' <param name="nodo">Nodo a buscar.</param>
    ''' <param name="clave">Clave del nodo.</param>
    ''' <param name="valor_alterno">Valor a devolver en caso de error.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function BuscarValor(ByVal nodo As String, ByVal clave As String, ByVal valor_alterno As String) As String
        ' The XPath is the section, a fixed fragment, the key and another fixed fragment, and only
        ' the first matching node is used. If the node exists but lacks the attribute,
        ' Attributes(...) returns Nothing and InnerText throws NullReferenceException;
        ' valor_alterno covers only a missing node.
        Dim objnode = XmlClaves.SelectSingleNode(nodo & CLS_Encryption.AES256_Decrypt("3A991C39283119BE3743D01A4F6A93C9") & clave & CLS_Encryption.AES256_Decrypt("934CCFC8687D170BB6E5CDB49113AE48"))
        If (objnode IsNot Nothing) Then
            Return objnode.Attributes(CLS_Encryption.AES256_Decrypt("03A67BA8D5BF0F88EED638D44AC59A75")).InnerText
        End If
        Return valor_alterno
    End Function

    ''' <summary>
    ''' A missing node is skipped without error and never created, so a value whose node is absent
    ''' from the loaded document is silently not saved.
    ''' </summary>
    Private Sub SaveNode(ByVal nodo As String, ByVal clave As String, ByVal Text As String)
        Dim objnode = XmlClaves.SelectSingleNode(nodo & CLS_Encryption.AES256_Decrypt("3A991C39283119BE3743D01A4F6A93C9") & clave & CLS_Encryption.AES256_Decrypt("934CCFC8687D170BB6E5CDB49113AE48"))
        If (objnode IsNot Nothing) Then
            objnode.Attributes(CLS_Encryption.AES256_Decrypt("03A67BA8D5BF0F88EED638D44AC59A75")).InnerText = Text
        End If
    End Sub
    ''' <summary>
    ''' Returns what CLS_Reflection.CopyPropertyValues gives for this instance; CType throws
    ''' InvalidCastException if that is not a CLS_Config99.
    ''' </summary>
    Public Function Copy() As CLS_Config99
        Return CType(CLS_Reflection.CopyPropertyValues(Me), CLS_Config99)
    End Function

    ''' <summary>
    ''' Seventeen calls use the first section literal and four use the second. The license-server
    ''' keys reuse the first three key literals of the first section, so only the section argument
    ''' keeps the two apart.
    ''' </summary>
    Private Sub SaveXml()

        SaveNode(CLS_Encryption.AES256_Decrypt("3490D515F839F291674F4414E84DFB2A"), CLS_Encryption.AES256_Decrypt("F18EB70BD648D1D3DCE0D5743D47B8B5"), Encriptar(_Server))
        SaveNode(CLS_Encryption.AES256_Decrypt("3490D515F839F291674F4414E84DFB2A"), CLS_Encryption.AES256_Decrypt("FB2CE80FEFE55A5372BD0ED9C434D521"), Encriptar(_Username))
        SaveNode(CLS_Encryption.AES256_Decrypt("3490D515F839F291674F4414E84DFB2A"), CLS_Encryption.AES256_Decrypt("15B43A464A11A89AFC5049409F0AFD92"), Encriptar(_Password))
        SaveNode(CLS_Encryption.AES256_Decrypt("3490D515F839F291674F4414E84DFB2A"), CLS_Encryption.AES256_Decrypt("C1E75205373DEB706C12982DCF792F0B"), Encriptar(_ServerPassword))
        SaveNode(CLS_Encryption.AES256_Decrypt("3490D515F839F291674F4414E84DFB2A"), CLS_Encryption.AES256_Decrypt("A39611076D78470DAFF052FF17B42D22"), Encriptar(_UsernamePassword))
        SaveNode(CLS_Encryption.AES256_Decrypt("3490D515F839F291674F4414E84DFB2A"), CLS_Encryption.AES256_Decrypt("C4750683C1E2CA28D7FC9B98A8571943"), Encriptar(_PasswordPassword))
        SaveNode(CLS_Encryption.AES256_Decrypt("3490D515F839F291674F4414E84DFB2A"), CLS_Encryption.AES256_Decrypt("E275713912D97EFF79154F0B3CB3B96E"), Encriptar(_ServerWelravia))
        SaveNode(CLS_Encryption.AES256_Decrypt("3490D515F839F291674F4414E84DFB2A"), CLS_Encryption.AES256_Decrypt("4C4E8DC52BDD5E120172589CC0A4BF8B"), Encriptar(_UsernameWelravia))
        SaveNode(CLS_Encryption.AES256_Decrypt("3490D515F839F291674F4414E84DFB2A"), CLS_Encryption.AES256_Decrypt("F2D54F1C985553C5848FA001ACB6CBDF"), Encriptar(_PasswordWelravia))
        SaveNode(CLS_Encryption.AES256_Decrypt("3490D515F839F291674F4414E84DFB2A"), CLS_Encryption.AES256_Decrypt("FDD72E43D0F086C298C0217F0351F3F4"), Encriptar(_DbSystem))
        SaveNode(CLS_Encryption.AES256_Decrypt("3490D515F839F291674F4414E84DFB2A"), CLS_Encryption.AES256_Decrypt("1418B6CBC10F90146E95FD2B164CC53B"), Encriptar(_DbPass))
        SaveNode(CLS_Encryption.AES256_Decrypt("3490D515F839F291674F4414E84DFB2A"), CLS_Encryption.AES256_Decrypt("FA799E88BD24B4760394E76CEC2E905D"), Encriptar(_DbWelravia))

        SaveNode(CLS_Encryption.AES256_Decrypt("3490D515F839F291674F4414E84DFB2A"), CLS_Encryption.AES256_Decrypt("C4FC5E9851719130DF3C3F98ED6112D5"), Encriptar(_LicenseCode))
        SaveNode(CLS_Encryption.AES256_Decrypt("3490D515F839F291674F4414E84DFB2A"), CLS_Encryption.AES256_Decrypt("DBFE0B2BB93707BC9A1DF6E052B470FA"), Encriptar(_ProjectCode))
        SaveNode(CLS_Encryption.AES256_Decrypt("3490D515F839F291674F4414E84DFB2A"), CLS_Encryption.AES256_Decrypt("5F44393B811D8DB945BC4FD3BC17BFFB"), Encriptar(_ProjectName))
        SaveNode(CLS_Encryption.AES256_Decrypt("3490D515F839F291674F4414E84DFB2A"), CLS_Encryption.AES256_Decrypt("C031B92D8FD759C242FBB10F4C571632"), Encriptar(_LicenseObjectId))
        SaveNode(CLS_Encryption.AES256_Decrypt("3490D515F839F291674F4414E84DFB2A"), CLS_Encryption.AES256_Decrypt("108CE5AF5A6349C0A7E3FB5E2EDC85EF"), Encriptar(_LicenseSerial))


        SaveNode(CLS_Encryption.AES256_Decrypt("343A72BB6906A1758B80F96393C0FAC2"), CLS_Encryption.AES256_Decrypt("F18EB70BD648D1D3DCE0D5743D47B8B5"), Encriptar(_LicenseServer))
        SaveNode(CLS_Encryption.AES256_Decrypt("343A72BB6906A1758B80F96393C0FAC2"), CLS_Encryption.AES256_Decrypt("FB2CE80FEFE55A5372BD0ED9C434D521"), Encriptar(_LicenseUsername))
        SaveNode(CLS_Encryption.AES256_Decrypt("343A72BB6906A1758B80F96393C0FAC2"), CLS_Encryption.AES256_Decrypt("15B43A464A11A89AFC5049409F0AFD92"), Encriptar(_LicensePassword))
        SaveNode(CLS_Encryption.AES256_Decrypt("343A72BB6906A1758B80F96393C0FAC2"), CLS_Encryption.AES256_Decrypt("E827EE91CF2814CBC52CEBB03F49E4B6"), Encriptar(_DbLicense))
    End Sub

    ''' <summary>
    ''' Assigns backing fields rather than properties, so construir_Cadenas runs once after all
    ''' system-side values are read, instead of after each one. A missing node gives String.Empty,
    ''' which still passes through DesEncriptar.
    ''' </summary>
    Private Sub CargarData()
        'LicenciaInicial


        Dim Valor_Leido = BuscarValor(CLS_Encryption.AES256_Decrypt("3490D515F839F291674F4414E84DFB2A"), CLS_Encryption.AES256_Decrypt("F18EB70BD648D1D3DCE0D5743D47B8B5"), String.Empty)
        ' DesEncriptar and Desencriptar name the same function, since Visual Basic names are
        ' case-insensitive.
        Valor_Leido = DesEncriptar(Valor_Leido)
        _Server = Valor_Leido

        Valor_Leido = BuscarValor(CLS_Encryption.AES256_Decrypt("3490D515F839F291674F4414E84DFB2A"), CLS_Encryption.AES256_Decrypt("FB2CE80FEFE55A5372BD0ED9C434D521"), String.Empty)
        Valor_Leido = DesEncriptar(Valor_Leido)
        _Username = Valor_Leido

        Valor_Leido = BuscarValor(CLS_Encryption.AES256_Decrypt("3490D515F839F291674F4414E84DFB2A"), CLS_Encryption.AES256_Decrypt("15B43A464A11A89AFC5049409F0AFD92"), String.Empty)
        Valor_Leido = DesEncriptar(Valor_Leido)
        _Password = Valor_Leido

        Valor_Leido = BuscarValor(CLS_Encryption.AES256_Decrypt("3490D515F839F291674F4414E84DFB2A"), CLS_Encryption.AES256_Decrypt("C1E75205373DEB706C12982DCF792F0B"), String.Empty)
        Valor_Leido = DesEncriptar(Valor_Leido)
        ' The file's Pass values can still be replaced later: if ServerPassword is stored blank,
        ' construir_Cadenas overwrites the UsernamePassword and PasswordPassword just read with
        ' the system credentials.
        _ServerPassword = Valor_Leido

        Valor_Leido = BuscarValor(CLS_Encryption.AES256_Decrypt("3490D515F839F291674F4414E84DFB2A"), CLS_Encryption.AES256_Decrypt("A39611076D78470DAFF052FF17B42D22"), String.Empty)
        Valor_Leido = DesEncriptar(Valor_Leido)
        _UsernamePassword = Valor_Leido

        Valor_Leido = BuscarValor(CLS_Encryption.AES256_Decrypt("3490D515F839F291674F4414E84DFB2A"), CLS_Encryption.AES256_Decrypt("C4750683C1E2CA28D7FC9B98A8571943"), String.Empty)
        Valor_Leido = DesEncriptar(Valor_Leido)
        _PasswordPassword = Valor_Leido

        Valor_Leido = BuscarValor(CLS_Encryption.AES256_Decrypt("3490D515F839F291674F4414E84DFB2A"), CLS_Encryption.AES256_Decrypt("E275713912D97EFF79154F0B3CB3B96E"), String.Empty)
        Valor_Leido = DesEncriptar(Valor_Leido)
        ' The same applies to the Welravia group: a blank ServerWelravia in the file leads to the
        ' user and password read next being overwritten.
        _ServerWelravia = Valor_Leido

        Valor_Leido = BuscarValor(CLS_Encryption.AES256_Decrypt("3490D515F839F291674F4414E84DFB2A"), CLS_Encryption.AES256_Decrypt("4C4E8DC52BDD5E120172589CC0A4BF8B"), String.Empty)
        Valor_Leido = DesEncriptar(Valor_Leido)
        _UsernameWelravia = Valor_Leido

        Valor_Leido = BuscarValor(CLS_Encryption.AES256_Decrypt("3490D515F839F291674F4414E84DFB2A"), CLS_Encryption.AES256_Decrypt("F2D54F1C985553C5848FA001ACB6CBDF"), String.Empty)
        Valor_Leido = DesEncriptar(Valor_Leido)
        _PasswordWelravia = Valor_Leido

        Valor_Leido = BuscarValor(CLS_Encryption.AES256_Decrypt("3490D515F839F291674F4414E84DFB2A"), CLS_Encryption.AES256_Decrypt("FDD72E43D0F086C298C0217F0351F3F4"), String.Empty)
        Valor_Leido = DesEncriptar(Valor_Leido)
        _DbSystem = Valor_Leido

        Valor_Leido = BuscarValor(CLS_Encryption.AES256_Decrypt("3490D515F839F291674F4414E84DFB2A"), CLS_Encryption.AES256_Decrypt("1418B6CBC10F90146E95FD2B164CC53B"), String.Empty)
        Valor_Leido = DesEncriptar(Valor_Leido)
        _DbPass = Valor_Leido

        Valor_Leido = BuscarValor(CLS_Encryption.AES256_Decrypt("3490D515F839F291674F4414E84DFB2A"), CLS_Encryption.AES256_Decrypt("FA799E88BD24B4760394E76CEC2E905D"), String.Empty)
        Valor_Leido = DesEncriptar(Valor_Leido)
        _DbWelravia = Valor_Leido

        Valor_Leido = BuscarValor(CLS_Encryption.AES256_Decrypt("3490D515F839F291674F4414E84DFB2A"), CLS_Encryption.AES256_Decrypt("C4FC5E9851719130DF3C3F98ED6112D5"), String.Empty)
        Valor_Leido = DesEncriptar(Valor_Leido)
        _LicenseCode = Valor_Leido

        Valor_Leido = BuscarValor(CLS_Encryption.AES256_Decrypt("3490D515F839F291674F4414E84DFB2A"), CLS_Encryption.AES256_Decrypt("DBFE0B2BB93707BC9A1DF6E052B470FA"), String.Empty)
        Valor_Leido = DesEncriptar(Valor_Leido)
        _ProjectCode = Valor_Leido

        Valor_Leido = BuscarValor(CLS_Encryption.AES256_Decrypt("3490D515F839F291674F4414E84DFB2A"), CLS_Encryption.AES256_Decrypt("5F44393B811D8DB945BC4FD3BC17BFFB"), String.Empty)
        Valor_Leido = DesEncriptar(Valor_Leido)
        _ProjectName = Valor_Leido

        Valor_Leido = BuscarValor(CLS_Encryption.AES256_Decrypt("3490D515F839F291674F4414E84DFB2A"), CLS_Encryption.AES256_Decrypt("C031B92D8FD759C242FBB10F4C571632"), String.Empty)
        Valor_Leido = DesEncriptar(Valor_Leido)
        _LicenseObjectId = Valor_Leido

        Valor_Leido = BuscarValor(CLS_Encryption.AES256_Decrypt("3490D515F839F291674F4414E84DFB2A"), CLS_Encryption.AES256_Decrypt("108CE5AF5A6349C0A7E3FB5E2EDC85EF"), String.Empty)
        Valor_Leido = DesEncriptar(Valor_Leido)
        _LicenseSerial = Valor_Leido


        ' Construir Cadena de Conexión Servidor
        construir_Cadenas()

        'ServidorEmpresas

        Valor_Leido = BuscarValor(CLS_Encryption.AES256_Decrypt("343A72BB6906A1758B80F96393C0FAC2"), CLS_Encryption.AES256_Decrypt("F18EB70BD648D1D3DCE0D5743D47B8B5"), String.Empty)
        ' The license-server values are read after the system strings are built, so they take no
        ' part in construir_Cadenas.
        Valor_Leido = DesEncriptar(Valor_Leido)
        _LicenseServer = Valor_Leido

        Valor_Leido = BuscarValor(CLS_Encryption.AES256_Decrypt("343A72BB6906A1758B80F96393C0FAC2"), CLS_Encryption.AES256_Decrypt("FB2CE80FEFE55A5372BD0ED9C434D521"), String.Empty)
        Valor_Leido = DesEncriptar(Valor_Leido)
        _LicenseUsername = Valor_Leido

        Valor_Leido = BuscarValor(CLS_Encryption.AES256_Decrypt("343A72BB6906A1758B80F96393C0FAC2"), CLS_Encryption.AES256_Decrypt("15B43A464A11A89AFC5049409F0AFD92"), String.Empty)
        Valor_Leido = DesEncriptar(Valor_Leido)
        _LicensePassword = Valor_Leido

        ' After this last read, the license string is rebuilt with the same slot order as the
        ' license setters, so it reflects the file instead of the decrypted defaults.
        Valor_Leido = BuscarValor(CLS_Encryption.AES256_Decrypt("343A72BB6906A1758B80F96393C0FAC2"), CLS_Encryption.AES256_Decrypt("E827EE91CF2814CBC52CEBB03F49E4B6"), String.Empty)
        Valor_Leido = DesEncriptar(Valor_Leido)
        _DbLicense = Valor_Leido


        ' Construir Cadena de Conexión Servidor
        _LicenseConnectionString = "Data Source=" & _LicenseServer.Trim & ";Initial Catalog=" & _LicenseUsername.Trim & ";User ID=" & _LicensePassword.Trim & ";Password=" & _DbLicense.Trim

    End Sub

    ''' <summary>
    ''' Any exception from CLS_Encryption.Decrypt gives String.Empty, so a stored value that fails
    ''' to decrypt loads as blank and Read goes on instead of failing.
    ''' </summary>
    Private Function Desencriptar(ByVal cadena As String) As String
        Try
            Return CLS_Encryption.Decrypt(cadena)
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Has no exception handling; a failure in CLS_Encryption.Encrypt reaches the callers of
    ''' LoadXMLSchema or SaveXml.
    ''' </summary>
    Private Function Encriptar(ByVal cadena As String) As String
        Return CLS_Encryption.Encrypt(cadena)
    End Function

#End Region

    ''' <summary>
    ''' Checks the system, Pass and Welravia strings in that order and stops at the first failure;
    ''' the license string is not checked. The method never returns False: it returns True or
    ''' throws.
    ''' </summary>
    Public Function VerifyConnectionToDatabases() As Boolean

        Try
            If Not (SqlHelper.VerifyDatabaseConnection(SystemConnectionString)) Then
                Throw New Exception("Error al conectar con la Base de Datos del sistema")
            End If
            If Not (SqlHelper.VerifyDatabaseConnection(PassConnectionString)) Then
                Throw New Exception("Error al conectar con la Base de Datos de Password")
            End If
            If Not (SqlHelper.VerifyDatabaseConnection(WelraviaConnectionString)) Then
                Throw New Exception("Error al conectar con la Base de Datos de Welravia")
            End If

            Return True
        Catch ex As Exception
            ' The message from the failed check, or from SqlHelper, goes into a decrypted
            ' template, is written to the console and is thrown again as a new Exception that
            ' carries only the formatted text, with no inner exception.
            Dim ErrText = String.Format(CLS_Encryption.AES256_Decrypt("AAA7C882A1CB1F4C28761805991D169029A0C116A35027942DE1AF37FA8B8404"), ex.Message)
            Console.WriteLine(ErrText)
            Throw New Exception(ErrText)
        End Try
    End Function

End Class
End Namespace
