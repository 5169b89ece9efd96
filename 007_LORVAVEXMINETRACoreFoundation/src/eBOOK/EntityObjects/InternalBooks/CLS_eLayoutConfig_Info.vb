' Describes one eLayout configuration through plain properties for file extension, separation
' type, separator, line end and decimal separator. FieldNames maps each property to a field name,
' and SeparationTypes names the numbers used by SeparationType.
Namespace eBook.EntityObjects.InternalBooks

    ''' <summary>
    ''' Object associated with the BD 
    ''' </summary>
    Public Class CLS_eLayoutConfig_Info

#Region "Properties"

        Public Property Id As Integer
        Public Property Name As String
        Public Property Description As String
        Public Property FileExtention As String
        ''' <summary>
        ''' Stored as Integer rather than SeparationTypes, so callers convert: 0 is Separador and 1
        ''' is Longitud, and other numbers are not rejected here.
        ''' </summary>
        Public Property SeparationType As Integer
        Public Property Separator As String
        Public Property EndLine As String
        Public Property DecimalSeparator As String

#End Region

#Region "Nombre de los Campos"

        Public Class FieldNames
            Public Const Id As String = "NUM_DOC"
            Public Const Name As String = "Name"
            Public Const Description As String = "Description"
            Public Const FileExtention As String = "FileExtention"
            Public Const SeparationType As String = "SeparationType"
            Public Const Separator As String = "Separator"
            Public Const EndLine As String = "EndLine"
            Public Const DecimalSeparator As String = "DecimalSeparator"
        End Class

#End Region

        ''' <summary>
        ''' Longitud has no explicit value, so it takes the number after Separador, which is 1.
        ''' </summary>
        Enum SeparationTypes
            Separador = 0
            Longitud
        End Enum

    End Class

End Namespace
