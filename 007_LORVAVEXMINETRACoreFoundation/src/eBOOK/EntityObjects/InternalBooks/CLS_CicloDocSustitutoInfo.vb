' Holds one record of a document substitution within a cycle: who asked for it, which document
' replaced which, the reason, the step it came from and when it happened. The nested FieldNames
' class gives the stored field name for each property, so code that reads or writes these records
' can use constants rather than literal strings.
Namespace eBook.EntityObjects.InternalBooks
Public Class CLS_CicloDocSustitutoInfo
    ''' <summary>
    ''' Defaults to -1 rather than 0, so an instance whose Id was never assigned reads -1.
    ''' </summary>
    Public Property Id As Integer = -1
    Public Property BookId As Double 
    Public Property IdCiclo As Double
    Public Property GrupoFirmanteIdSolicitud As Double  
    Public Property InicialesSolicitante As String
    Public Property IdDoctoSustituido As Double
    Public Property MotivoSustitucion As String
    Public Property OrdenPasoOrigenSustitucion As Double
    Public Property GrupoFirmanteIdSustituyo As Double
    Public Property InicialesSustituyo As String
    Public Property IdDoctoSustituto As Double
    Public Property FechaSustitucion As Date
    Public Property DescartaDoctoSustituido As Integer
    Public Property Sustituido As Integer

    Public Class FieldNames
        ''' <summary>
        ''' The Id property maps to the field "Num_Doc", not "Id", so building field names from
        ''' property names would not find it.
        ''' </summary>
        Public Const Id As String = "Num_Doc"
        Public Const BookId = "BookId"
        Public Const IdCiclo As String = "IdCiclo"
        Public Const GrupoFirmanteIdSolicitud As String = "GrupoFirmanteIdSolicitud"
        Public Const InicialesSolicitante As String = "InicialesSolicitante"
        Public Const IdDoctoSustituido As String = "IdDoctoSustituido"
        Public Const MotivoSustitucion As String = "MotivoSustitucion"
        Public Const OrdenPasoOrigenSustitucion As String = "OrdenPasoOrigenSustitucion"
        Public Const GrupoFirmanteIdSustituyo As String = "GrupoFirmanteIdSustituyo"
        Public Const InicialesSustituyo As String = "InicialesSustituyo"
        Public Const IdDoctoSustituto As String = "IdDoctoSustituto"
        Public Const FechaSustitucion As String = "FechaSustitucion"
        Public Const DescartaDoctoSustituido As String = "DescartaDoctoSustituido"
        Public Const Sustituido As String = "Sustituido"
    End Class

End Class
End Namespace
