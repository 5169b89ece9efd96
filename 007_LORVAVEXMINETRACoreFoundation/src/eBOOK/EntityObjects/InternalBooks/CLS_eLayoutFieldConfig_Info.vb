' Holds one field entry of an eLayout book configuration: the owning eLayoutBookConfigId,
' FieldName, ValueIndex, ValueLenght and IsMandatory. FieldNames gives each property's field name.
Namespace eBook.EntityObjects.InternalBooks
    ''' <summary>
    ''' Object associated with the BD 
    ''' </summary>
    Public Class CLS_eLayoutFieldConfig_Info

#Region "Properties"

        Public Property Id As Integer
        Public Property eLayoutBookConfigId As Integer
        Public Property FieldName As String
        Public Property ValueIndex As Integer
        ''' <summary>
        ''' Both the property and its field constant are spelled ValueLenght, so each must be used
        ''' exactly as written.
        ''' </summary>
        Public Property ValueLenght As Integer
        Public Property IsMandatory As Boolean

#End Region

#Region "Nombre de los Campos"

        Public Class FieldNames
            Public Const Id As String = "NUM_DOC"
            Public Const eLayoutBookConfigId As String = "eLayoutBookConfigId"
            Public Const FieldName As String = "FieldName"
            Public Const ValueIndex As String = "ValueIndex"
            Public Const ValueLenght As String = "ValueLenght"
            Public Const IsMandatory As String = "IsMandatory"
        End Class

#End Region

    End Class
End Namespace
