' Holds a product's Id and Welravia version text, with constants naming their columns.
Namespace Welravia.EntityObjects
    Public Class CLS_ProductInfo

        Public Const ProductVersion As String = "5.2.4.2"
        Public Sub New()
            ' Constructor body runs after the String.Empty initializer, so n.a's result replaces
            ' it.
            WelraviaVersion = n.a(-1173683773)
        End Sub
        Public Property Id() As Int64
        Public Property WelraviaVersion As String = String.Empty
        Public Const Field_Id As String = "Id"
        Public Const Field_WelraviaVersion As String = "WelraviaVersion"
    End Class
End Namespace
