Namespace CRM.EntityObjects
    ''' <summary>
    ''' Column-name constants sit directly on this class with a Field_ prefix rather than in a
    ''' nested FieldName class. Id maps to num_doc.
    ''' </summary>
    Public Class CLS_ReplicationReportInfo

        ''' <summary>
        ''' Campo Id  Auto numerico
        ''' </summary>
        Public Const Field_Id As String = "num_doc"

        ''' <summary>
        ''' Campo Fecha del Proceso
        ''' </summary>
        Public Const Field_ProcessDate As String = "ProcessDate"

        ''' <summary>
        ''' Hotel Id del Motor
        ''' </summary>
        Public Const Field_HotelId As String = "HotelId"

        ''' <summary>
        ''' Campo de Comentarios
        ''' </summary>
        Public Const Field_Comment As String = "Comment"

        ''' <summary>
        ''' Campo que especifica si el Proceso tuvo Errores
        ''' </summary>
        Public Const Field_HasError As String = "HasError"

        ''' <summary>
        ''' ProcessDate starts at 1 January 1900 rather than DateTime.MinValue, so an unset date
        ''' reads as that fixed value. Comment starts empty and HasError False.
        ''' </summary>
        Public Sub New()
            Me.ProcessDate = New DateTime(1900, 1, 1)
            Me.Comment = [String].Empty
        End Sub

        Public Property Id As Integer

        Public Property ProcessDate As DateTime

        Public Property HotelId As Integer

        Public Property Comment As String

        Public Property HasError As Boolean

    End Class
End Namespace
