' Holds one payment account: an integer key, code, description and ledger account, with FieldName
' giving each property's column, where Id is stored as NUM_DOC.
Namespace eBook.EntityObjects.Facturak
Public Class CLS_CuentaPagoInfo
#Region "Propiedades"
    Property Id As Integer
    Property Clave As String
    Property Descripcion As String
    Property CuentaContable As String
#End Region

    Public Class FieldName
        Public Const Id As String = "NUM_DOC"
        Public Const Clave As String = "Clave"
        Public Const Descripcion As String = "Descripcion"
        Public Const CuentaContable As String = "CuentaContable"
    End Class
End Class
End Namespace
