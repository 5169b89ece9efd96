' Links a subset, given by SubsetKey and SubsetName, to an integrator configuration through
' ConfigurationKey; Id maps to the stored field "NUM_DOC".
Namespace eBOOK.EntityObjects.InternalBooks
Partial Public Class CLS_IntegratorSubset_Info

    Public Class FieldNames
        Public Const Id As String = "NUM_DOC"
        Public Const ConfigurationKey As String = "ConfigurationKey"
        Public Const SubsetKey As String = "SubsetKey"
        Public Const SubsetName As String = "SubsetName"
    End Class

    Public Property Id As Integer
    Public Property ConfigurationKey As String
    Public Property SubsetKey As String
    Public Property SubsetName As String
End Class
End Namespace
