Namespace eBOOK.EntityObjects.InternalBooks
''' <summary>
''' A mail sender record; Email holds the sender address.
''' </summary>
Public Class CLS_Sender_Info

    ''' <summary>
    ''' Número del documento
    ''' </summary>
    ''' <value>Numerico</value>
    ''' <returns>Numerico</returns>
    Public Property Id As Int32

    Public Property Code As String
    ''' <summary>
    ''' Dirección de correo electrónico del remitente
    ''' </summary>
    ''' <value>Cadena de texto</value>
    ''' <returns>Cadena de texto</returns>
    Public Property Email As String

    Public Property Description As String

    Public Class FieldName
        ''' <summary>
        ''' "NUM_DOC" is the same Id key as CLS_ResultadoProceso_Info.FieldName.Id, not "Id".
        ''' </summary>
        Public Const Id As String = "NUM_DOC"
        Public Const Code As String = "Code"
        Public Const Email As String = "Email"
        Public Const Description As String = "Description"
    End Class
End Class
End Namespace
