' Holds one record of Id, IdUsuario, Iniciales, Nombre and IdGrupo as plain properties, and
' FieldName supplies the field name for each.
Namespace eBook.EntityObjects.InternalBooks
    Public Class CLS_UsuariosFirmantesInfo
        Public Property Id As Integer

        Public Property IdUsuario As Integer

        Public Property Iniciales As String
        Public Property Nombre As String

        Public Property IdGrupo As Integer

#Region "Nombre de los Campos"
        Public Class FieldName
            ''' <summary>
            ''' Nombre del Campo ID
            ''' </summary>
            Public Const Id As String = "NUM_DOC"
            Public Const IdUsuario As String = "IdUsuario"
            Public Const Iniciales As String = "Iniciales"
            Public Const Nombre As String = "Nombre"
            Public Const IdGrupo As String = "IdGrupo"

        End Class
#End Region
    End Class
End Namespace
