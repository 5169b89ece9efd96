Namespace CRM.EntityObjects

    Public Class CLS_StatusInfo

        Public Class FieldName
            ''' <summary>Campo Id de la tabla crm_Status</summary>
            Public Const Id As String = "num_doc"
            ''' <summary>Campo Code de la tabla crm_Status</summary>
            Public Const Code As String = "Code"
            ''' <summary>Campo Name de la tabla crm_Status</summary>
            Public Const Name As String = "Name"
            ''' <summary>Campo Description de la tabla crm_Status</summary>
            Public Const Description As String = "Description"
        End Class

        ''' <summary>
        ''' Text fields start as empty strings, so a new status never returns Nothing from Code,
        ''' Name or Description; Id stays 0 until assigned.
        ''' </summary>
        Public Sub New()
            Code = String.Empty
            Name = String.Empty
            Description = String.Empty
        End Sub

        Public Property Id As Long
        Public Property Code As String
        Public Property Name As String
        Public Property Description As String

    End Class

End Namespace
