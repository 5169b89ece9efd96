' Contact person linked to a client, holding address, phone, login and status data, with nested
' FieldName constants giving the source field for each property. The constructor sets most text
' properties to empty strings, so callers can read them without a Nothing check. DirectoryCode,
' Empresa and Notas are left out and start as Nothing.
Namespace eBook.EntityObjects.DefaultBooks
    Public Class CLS_ContactUserInfo

        Public Class FieldName
            ''' <summary>
            ''' Unlike the other records here, the id key is lowercase "num_doc", so a
            ''' case-sensitive lookup would not match "NUM_DOC".
            ''' </summary>
            Public Const Id As String = "num_doc"
            Public Const ClientId As String = "ClientId"
            Public Const IsActive As String = "IsActive"
            Public Const IsWhoDecides As String = "IsWhoDecides"
            Public Const City As String = "City"
            Public Const District As String = "District"
            Public Const Email As String = "Email"
            Public Const Extension As String = "Extension"
            Public Const Fax As String = "Fax"
            Public Const FaxExtension As String = "FaxExtension"
            Public Const Name As String = "Name"
            Public Const Password As String = "Password"
            Public Const Position As String = "Position"
            Public Const PostCode As String = "PostCode"
            Public Const StateId As String = "StateId"
            Public Const Street As String = "Street"
            Public Const Telephone As String = "Telephone"
            Public Const Telephone2 As String = "Telephone2"
            Public Const UserName As String = "UserName"
            Public Const DirectoryCode As String = "DirectoryCode"
            Public Const Empresa As String = "Empresa"
            Public Const Notas As String = "Notas"
            Public Const AdminUser As String = "AdminUser"
            Public Const ClaveCliente As String = "ClaveCliente"
            Public Const EnvioAutomatico As String = "EnvioAutomatico"
        End Class

        ''' <summary>
        ''' Assigns through the auto-property backing fields, such as _City for City. Integer and
        ''' Boolean properties such as ClientId and IsActive keep their zero and False defaults.
        ''' </summary>
        Public Sub New()
            _City = String.Empty
            _District = String.Empty
            _Email = String.Empty
            _Fax = String.Empty
            _FaxExtension = String.Empty
            _Name = String.Empty
            _Password = String.Empty
            _Position = String.Empty
            _PostCode = String.Empty
            _Street = String.Empty
            _Telephone = String.Empty
            _Telephone2 = String.Empty
            _UserName = String.Empty
            _ClaveCliente = String.Empty
            ' Automatic sending starts switched off for a new contact.
            _EnvioAutomatico = False
        End Sub
        Public Property Id As Integer
        Public Property ClientId As Integer
        Public Property IsActive As Boolean
        Public Property IsWhoDecides As Boolean
        Public Property City As String
        Public Property District As String
        Public Property Email As String
        ''' <summary>
        ''' Extension is numeric while FaxExtension is text, so converting a source field differs
        ''' between the two.
        ''' </summary>
        Public Property Extension As Integer
        Public Property Fax As String
        Public Property FaxExtension As String
        Public Property Name As String
        Public Property Password As String
        Public Property Position As String
        Public Property PostCode As String
        ''' <summary>
        ''' StateId is a numeric reference and defaults to zero when not set.
        ''' </summary>
        Public Property StateId As Integer
        Public Property Street As String
        Public Property Telephone As String
        Public Property Telephone2 As String
        Public Property UserName As String
        Public Property DirectoryCode As String
        Public Property Empresa As String
        Public Property Notas As String
        ''' <summary>
        ''' AdminUser holds a number rather than a flag, so zero is its unset value.
        ''' </summary>
        Public Property AdminUser As Integer

        Public Property ClaveCliente As String

        Public Property EnvioAutomatico As Boolean
    End Class

End Namespace
