' Records a user working in a section: who it is, when they started, which section and which
' capture, keyed by NUM_DOC as DataBaseFieldNames states.
Namespace eBook.EntityObjects.InternalBooks
Public Class CLS_ActiveUsersEntity

#Region "Propiedades"
    Property Id As Integer
    Property UsuarioActivo As String
    Property FechaDeInicio As DateTime
    Property Seccion As String
    ''' <summary>
    ''' IdCaptura is a Double, unlike the Integer key.
    ''' </summary>
    Property IdCaptura As Double
#End Region

    Public Class DataBaseFieldNames
        Public Const Id As String = "NUM_DOC"
        Public Const UsuarioActivo As String = "UsuarioActivo"
        Public Const FechaDeInicio As String = "FechaDeInicio"
        Public Const Seccion As String = "Seccion"
        Public Const IdCaptura As String = "IdCaptura"
    End Class
End Class
End Namespace
