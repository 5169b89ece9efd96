' Carries one movement type as Id, Clave and Descripcion, and FieldNames gives each one's field
' name, with Id paired with "Num_Doc".
Namespace eBook.EntityObjects.InternalBooks
    Public Class CLS_TipoMovimientosInfo
#Region "Propiedades"
        Public Property Id As Integer

        Public Property Clave As String
        Public Property Descripcion As String
#End Region

#Region "Nombres de Campos"
        Public Class FieldNames
            Public Const Clave As String = "Clave"
            Public Const Descripcion As String = "Descripcion"
            Public Const Id As String = "Num_Doc"
        End Class
#End Region

    End Class
End Namespace
