' Describes one step of a workflow cycle: its key, name, position within the cycle, whether it
' allows importing a document or digitizing for signing, and its rules text. FieldNames supplies
' the column name for each property, with Id mapped to "Num_Doc".
Namespace eBook.EntityObjects.InternalBooks
Public Class CLS_PasosFlujoDeTrabajoInfo

#Region " Class FiledNames "
    Public Class FieldNames
        Public Const Id As String = "Num_Doc"
        Public Const IdCiclo As String = "IdCiclo"
        Public Const ClavePaso As String = "ClavePaso"
        Public Const Nombre As String = "Nombre"
        Public Const Descripcion As String = "Descripcion"
        Public Const OrdenDelPaso As String = "OrdenDelPaso"
        Public Const PermiteImportarDocto As String = "PermiteImportarDocto"
        Public Const DigitalizaParaFirmar As String = "DigitalizaParaFirmar"
        Public Const ReglasPaso As String = "ReglasPaso"
    End Class
#End Region

#Region " Propiedades "
    Public Property Id As Integer
    ''' <summary>
    ''' Typed as String, unlike the Integer Id in this class.
    ''' </summary>
    Public Property IdCiclo As String
    Public Property ClavePaso As String
    Public Property Nombre As String
    Public Property Descripcion As String
    Public Property OrdenDelPaso As Integer
    Public Property PermiteImportarDocto As Boolean
    Public Property DigitalizaParaFirmar As Boolean
    Public Property ReglasPaso As String
#End Region

End Class
End Namespace
