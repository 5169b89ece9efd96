' Holds one button placed on a visual menu: its identity, display text, kind, highlight color and
' X/Y position, plus the menu and option ids it points to. The nested FieldName constants give the
' column name string for each property, with Id mapped to "NUM_DOC".
Namespace eBook.EntityObjects.InternalBooks
Public Class CLS_MenuVisualBotonInfo

#Region " Enum "
    Public Enum eTipoBoton
        Boton = 0
        Foco = 1
        Link = 2
    End Enum

    ''' <summary>
    ''' Members take implicit values 0 through 7 in declared order, so inserting or reordering one
    ''' renumbers every member after it.
    ''' </summary>
    Public Enum eColorFoco
        Morado
        Rosa
        Amarillo
        Azul
        Gris
        Verde
        Rojo
        Naranja
    End Enum
#End Region

#Region " Class FiledNames "
    Public Class FieldName
        Public Const Id As String = "NUM_DOC"
        Public Const IdMenuVisual As String = "IdMenuVisual"
        Public Const Clave As String = "Clave"
        Public Const Nombre As String = "Nombre"
        Public Const Descripcion As String = "Descricion"
        Public Const TipoBoton As String = "TipoBoton"
        Public Const ColorFoco As String = "ColorFoco"
        Public Const CoordenadaX As String = "CoordenadaX"
        Public Const CoordenadaY As String = "CoordenadaY"
        Public Const IdOpcion As String = "IdOpcion"
    End Class
#End Region

#Region " Propiedades "
    Public Property Id As Integer
    Public Property IdMenuVisual As Integer
    Public Property Clave As String
    Public Property Nombre As String
    Public Property Descripcion As String
    Public Property TipoBoton As eTipoBoton
    Public Property ColorFoco As eColorFoco
    Public Property CoordenadaX As Integer
    Public Property CoordenadaY As Integer
    Public Property IdOpcion As Integer
#End Region

End Class
End Namespace
