' Holds one client record as settable properties with no behavior of its own. The nested FieldName
' class supplies a column-name string for each property of the same name, and eClientType gives
' the client kinds that CLS_LicenseInfo also uses.
Namespace CHK_NET.EntityObjects
Public Class CLS_ClientInfo

    ''' <summary>
    ''' Normal is the first member, so it has value 0 and is the value an unset ClientType property
    ''' reports.
    ''' </summary>
    Public Enum eClientType
        Normal
        Reseller
    End Enum

    Public Class FieldName
        Public Const Id As String = "ID"
        Public Const Code As String = "CVE_CLIENTE"
        Public Const Name As String = "NOMBRE"
        Public Const Address As String = "DIRECCION"
        Public Const Email As String = "CORREO"
        Public Const Password As String = "PASSWORD"
        Public Const Comments As String = "COMO"
        Public Const CreationDate As String = "FHA_ALTA"
        Public Const ParentId As String = "CVE_PADRE"
        Public Const ClientType As String = "TIPO_CLIENTE"
        Public Const PhoneNumber As String = "TELEFONO"
    End Class

    ''' <summary>
    ''' Strings start as String.Empty rather than Nothing, while Id, CreationDate, ParentId and
    ''' ClientType start at their type defaults: 0, DateTime.MinValue, 0 and Normal.
    ''' </summary>
    Public Property Id As Integer
    Public Property Code As String = String.Empty
    Public Property Name As String = String.Empty
    Public Property Address As String = String.Empty
    Public Property Email As String = String.Empty
    Public Property Password As String = String.Empty
    Public Property Comments As String = String.Empty
    Public Property CreationDate As DateTime
    Public Property ParentId As Integer
    Public Property ClientType As eClientType
    Public Property PhoneNumber As String = String.Empty

End Class
End Namespace
