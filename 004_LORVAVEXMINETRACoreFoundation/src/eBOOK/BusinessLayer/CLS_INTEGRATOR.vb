' Wraps a data-layer object of the same class name and passes the connection string, document-id
' lookup and relational field saves straight through to it. Save does no data work of its own and
' only sends responses through the callback.
Namespace eBOOK.BusinessLayer

    Public Class CLS_INTEGRATOR

        ''' <summary>
        ''' Single data-layer instance that backs every member, so ConnectionString must be set
        ''' before the lookup or save calls.
        ''' </summary>
        Private _Obj As New LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.CLS_INTEGRATOR

        Public Property ConnectionString As String
            Get
                Return _Obj.ConnectionString
            End Get
            Set(value As String)
                _Obj.ConnectionString = value
            End Set
        End Property

        ''' <summary>
        ''' On success the callback receives three responses, the last from Finally. If a FireEvent
        ''' call throws, a response carrying the message is sent before the Finally one.
        ''' </summary>
        Public Sub Save(ByVal Callback As PROCNASA.BackgroundTask.CLS_BackgroundCallBack)
            Try
                Callback.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = Nothing})

                Callback.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = Nothing})
            Catch ex As Exception
                Callback.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = Nothing, .MssgError = ex.Message})
            Finally
                Callback.FireEvent(New PROCNASA.BackgroundTask.CLS_BackgroundResponseInfo With {.StepCustom = Nothing})
            End Try
        End Sub

        Public Function GetDocumentId(ByVal BookName As String, ByVal Filter As String) As Integer
            Return _Obj.GetDocumentId(BookName, Filter)
        End Function

        Public Sub SaveRelationalFieldValue(ByVal BookName As String, ByVal dt As DataTable)
            _Obj.SaveRelationalFieldValue(BookName, dt)
        End Sub
    End Class

End Namespace
