' Bank record whose properties are filled from data fields named by the nested FieldName
' constants.
Namespace eBook.EntityObjects.DefaultBooks
    Public Class CLS_BankInfo

        Public Class FieldName
            ''' <summary>
            ''' The identifier is read from the "NUM_DOC" field, not from a field named Id.
            ''' </summary>
            Public Const Id As String = "NUM_DOC"
            Public Const Clave As String = "Clave"
            Public Const NombreCorto As String = "NombreCorto"
            Public Const RazonSocial As String = "RazonSocial"
        End Class

        Property Id As Integer
        Property Clave As String
        Property NombreCorto As String
        Property RazonSocial As String

    End Class 'ClsBankInfo
End Namespace
