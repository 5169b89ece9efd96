Namespace eBook.EntityObjects.InternalBooks
''' <summary>
''' A coded entry of a module catalogue (a process of a module, a document sender): its code,
''' description and validity letter.
''' </summary>
Public Class CLS_ProcesoModulo_Info
    Public Property Id As Integer
    Public Property Code As String = String.Empty
    Public Property Description As String = String.Empty
    Public Property Validity As String = String.Empty
End Class
End Namespace
