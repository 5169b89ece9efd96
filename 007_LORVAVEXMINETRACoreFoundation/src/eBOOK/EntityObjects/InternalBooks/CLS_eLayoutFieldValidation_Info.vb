' Holds one validation entry tied to an eLayout field config through eLayoutFieldConfigId,
' carrying LevelRisk, MessageAlert, ComparatorType, ComparatorValue and Regex. FieldNames maps
' each of these to its field name.
Namespace eBook.EntityObjects.InternalBooks
    ''' <summary>
    ''' Object associated with the BD 
    ''' </summary>
    Public Class CLS_eLayoutFieldValidation_Info

#Region "Properties"

        Public Property Id As Integer
        Public Property eLayoutFieldConfigId As Integer
        Public Property LevelRisk As Double
        Public Property MessageAlert As String
        ''' <summary>
        ''' ComparatorType is a bare Integer with no enum in this class, and ComparatorValue and
        ''' Regex are kept as plain text. Nothing here checks or parses any of them.
        ''' </summary>
        Public Property ComparatorType As Integer
        Public Property ComparatorValue As String
        Public Property Regex As String

#End Region

#Region "Nombre de los Campos"

        Public Class FieldNames
            Public Const Id As String = "NUM_DOC"
            Public Const eLayoutFieldConfigId As String = "eLayoutFieldConfigId"
            Public Const LevelRisk As String = "LevelRisk"
            Public Const MessageAlert As String = "MessageAlert"
            Public Const ComparatorType As String = "ComparatorType"
            Public Const ComparatorValue As String = "ComparatorValue"
            Public Const Regex As String = "Regex"
        End Class

#End Region

    End Class
End Namespace
