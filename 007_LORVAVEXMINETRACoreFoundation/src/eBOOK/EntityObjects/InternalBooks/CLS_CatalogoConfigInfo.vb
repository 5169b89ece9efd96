' Plain data holder for a catalog configuration: its name, code and description, the ids of a tree
' configuration and a catalog, an account digit count and an accounting-account indicator.
' DataBaseFieldName gives each property's column name.
Namespace eBook.EntityObjects.InternalBooks
Public Class CLS_CatalogoConfigInfo
    Public Property Id As Integer
    ''' <summary>
    ''' The string properties have no initializer, so they start as Nothing, unlike the String.Empty
    ''' defaults of the tree classes.
    ''' </summary>
    Public Property Name As String
    Public Property Code As String
    Public Property Description As String
    Public Property IdTreeConfig As Integer
    Public Property IdCatalog As Integer
    Public Property DigitosCta As Integer
    Public Property IsCuentaContable As Double

    ''' <summary>
    ''' Every column name equals its property name except Id, which maps to "Num_Doc".
    ''' </summary>
    Public Class DataBaseFieldName
        Public Const Id As String = "Num_Doc"
        Public Const Name As String = "Name"
        Public Const Code As String = "Code"
        Public Const Description As String = "Description"
        Public Const IdTreeConfig As String = "IdTreeConfig"
        Public Const IdCatalog As String = "IdCatalog"
        Public Const DigitosCta As String = "DigitosCta"
        Public Const IsCuentaContable As String = "IsCuentaContable"
    End Class

End Class
End Namespace
