Namespace CRM.EntityObjects

    ''' <summary>
    ''' Links one sales office to one executive; Id is read from the num_doc column, not a column
    ''' named Id.
    ''' </summary>
    Public Class CLS_SalesOffice_ExecutiveInfo

        Public Class FieldName
            ''' <summary>Campo Id de la tabla crm_SalesOffice_Executive</summary>
            Public Const Id As String = "num_doc"
            ''' <summary>Campo SalesOfficeId de la tabla crm_SalesOffice_Executive</summary>
            Public Const SalesOfficeId As String = "SalesOfficeId"
            ''' <summary>Campo ExecutiveId de la tabla crm_SalesOffice_Executive</summary>
            Public Const ExecutiveId As String = "ExecutiveId"
        End Class

        Public Property Id As Integer
        ''' <summary>
        ''' Held as Integer, while CLS_SalesOfficeInfo.Id is Long, so a value copied from that Id
        ''' must fit in Integer.
        ''' </summary>
        Public Property SalesOfficeId As Integer
        Public Property ExecutiveId As Integer
    End Class

End Namespace
