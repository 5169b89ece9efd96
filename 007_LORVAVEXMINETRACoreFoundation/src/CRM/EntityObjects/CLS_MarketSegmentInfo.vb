Namespace CRM.EntityObjects
    Public Class CLS_MarketSegmentInfo

        ''' <summary>
        ''' Nombre de los campos de la Tabla crm_MarketSegment
        ''' </summary>
        ''' <remarks>Para ser utilizados en las consultas SQL</remarks>
        Public Class FieldName
            ''' <summary>
            ''' Id perteneciente a la Tabla de Mercados
            ''' </summary>
            Public Const Id As String = "num_doc"
            ''' <summary>
            ''' Codigo de los Mercados, es el identificador del mercado
            ''' </summary>
            Public Const Code As String = "Code"
            ''' <summary>
            ''' Nombre del Mercado
            ''' </summary>
            Public Const Name As String = "Name"
            ''' <summary>
            ''' Descripcion del Mercado
            ''' </summary>
            Public Const Description As String = "Description"
        End Class

        ''' <summary>
        ''' New segments start with empty Code, Name and Description, so comparisons on them need no
        ''' check for Nothing. Id stays 0 until assigned.
        ''' </summary>
        Public Sub New()
            Me.Code = [String].Empty
            Me.Name = [String].Empty
            Me.Description = [String].Empty
        End Sub

        ''' <summary>
        ''' Filled from the num_doc column named by FieldName.Id.
        ''' </summary>
        Public Property Id As Long

        Public Property Code As String

        Public Property Name As String

        Public Property Description As String

    End Class

End Namespace
