' Holds one permission record, with FieldName giving the column for each property.
Namespace DORVOVIK.EntityObjects
    Public Class CLS_PermissionInfo
        Public Class FieldName
            Public Const Id As String = "ID"
            Public Const Index As String = "PERMISO"
            Public Const Description As String = "DESPERMIT"
            Public Const SystemId As String = "CVESIST"
        End Class

        Public Property Id As Integer
        Public Property Index As Integer
        ''' <summary>
        ''' Starts as an empty string rather than Nothing, so callers can read it without a null
        ''' check.
        ''' </summary>
        Public Property Description As String = String.Empty
        Public Property SystemId As Integer
    End Class
End Namespace
