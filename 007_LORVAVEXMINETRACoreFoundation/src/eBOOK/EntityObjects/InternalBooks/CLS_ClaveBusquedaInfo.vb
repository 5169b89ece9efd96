Namespace eBook.EntityObjects.InternalBooks
''' <summary>
''' Plain data holder for a search key, its description and SAT policy type, with no validation.
''' </summary>
Public Class CLS_ClaveBusquedaInfo

    Public Property CveBusqueda As String

    Public Property Descripcion As String

    Public Property TipoPolizaSAT As String

    ''' <summary>
    ''' String constants, each holding the text of its own name; three of them match this class's
    ''' properties.
    ''' </summary>
    Public Class FieldNames
        Public Const CveBusqueda As String = "CveBusqueda"
        Public Const Descripcion As String = "Descripcion"

        ''' <summary>
        ''' No property in this class matches this column.
        ''' </summary>
        Public Const CveEquivContpaq As String = "CveEquivContpaq"
        Public Const TipoPolizaSAT As String = "TipoPolizaSAT"
    End Class

End Class
End Namespace
