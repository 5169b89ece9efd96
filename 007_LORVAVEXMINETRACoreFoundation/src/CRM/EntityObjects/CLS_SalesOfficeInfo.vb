Namespace CRM.EntityObjects

    Public Class CLS_SalesOfficeInfo

        ''' <summary>
        ''' Column names for queries on crm_SalesOffice; the Id property maps to the column num_doc,
        ''' not one named Id.
        ''' </summary>
        Public Class FieldName
            ''' <summary>Campo Id de la tabla crm_SalesOffice</summary>
            Public Const Id As String = "num_doc"
            ''' <summary>Campo Name de la tabla crm_SalesOffice</summary>
            Public Const Name As String = "Name"
            ''' <summary>Campo Description de la tabla crm_SalesOffice</summary>
            Public Const Description As String = "Description"
        End Class

        Public Property Id As Long
        Public Property Name As String
        Public Property Description As String
    End Class

End Namespace
