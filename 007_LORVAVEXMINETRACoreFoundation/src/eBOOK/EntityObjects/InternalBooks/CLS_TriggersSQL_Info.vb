' Holds one stored trigger definition as plain properties, and FieldNames pairs each property with
' its field name. Nothing is computed or checked here, so callers fill and read every value
' themselves.
Namespace eBook.EntityObjects.InternalBooks
    Public Class CLS_TriggersSQL_Info
#Region "Propiedades"
        Public Property Id As Integer
        Public Property Name As String
        Public Property Description As String
        Public Property Code As String
        Public Property TriggerScript As String
        Public Property BookNameTrigger As String
        Public Property IsTriggerInserted As Integer
        Public Property IsTriggerUpdated As Integer
        Public Property IsTriggerDeleted As Integer
#End Region

#Region "Nombres de Campos"
        Public Class FieldNames
            ''' <summary>
            ''' Id maps to "num_Doc", in this exact casing. Every other constant repeats its
            ''' property name exactly.
            ''' </summary>
            Public Const Id As String = "num_Doc"
            Public Const Name As String = "Name"
            Public Const Description As String = "Description"
            Public Const Code As String = "Code"
            Public Const TriggerScript As String = "TriggerScript"
            Public Const BookNameTrigger As String = "BookNameTrigger"
            Public Const IsTriggerInserted As String = "IsTriggerInserted"
            Public Const IsTriggerUpdated As String = "IsTriggerUpdated"
            Public Const IsTriggerDeleted As String = "IsTriggerDeleted"
        End Class
#End Region
    End Class
End Namespace
