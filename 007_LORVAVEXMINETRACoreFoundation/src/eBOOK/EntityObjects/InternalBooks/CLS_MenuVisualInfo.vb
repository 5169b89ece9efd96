' Describes a visual menu with its text fields, an image name and raw image bytes, and holds its
' buttons as a list. FieldName gives column names for the scalar fields only.
Namespace eBook.EntityObjects.InternalBooks
Public Class CLS_MenuVisualInfo

#Region " Enum "
#End Region

#Region " Class FiledNames "
    Public Class FieldName
        Public Const Id As String = "NUM_DOC"
        Public Const Clave As String = "Clave"
        Public Const Nombre As String = "Nombre"
        Public Const Descripcion As String = "Descripcion"
        Public Const NombreImagen As String = "NombreImagen"
    End Class
#End Region

#Region " Propiedades "
    Public Property Id As Integer
    Public Property Clave As String
    Public Property Nombre As String
    Public Property Descripcion As String
    Public Property NombreImagen As String
    Public Property Imagen As Byte()
#End Region

    ''' <summary>
    ''' Has no initializer, so it is Nothing until a list is assigned.
    ''' </summary>
    Public Property Botones As List(Of CLS_MenuVisualBotonInfo)

End Class
End Namespace
