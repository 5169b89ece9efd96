Namespace eBook.EntityObjects.InternalBooks
''' <summary>
''' A notification: which process raises it, how it is sent, with which e-mail template and
''' sender, and what the message shows of the process results.
''' </summary>
Public Class CLS_Notificacion_Info
    ''' <summary>
    ''' How a notification is sent.
    ''' </summary>
    Public Enum eSendingMethod
        NoDefinido = 0
        Outlook = 1
        Smtp = 2
        NoAplica = 3
    End Enum

    ''' <summary>
    ''' Field names of the notification book's template.
    ''' </summary>
    Public Enum ColName
        NotificationCode
        NotificationCategory
        NotificationTitle
        NotificationDescription
        ValidityDate
        ValidateUntil
        HistoricType
        HistoricDescription
        HistoricDefeatCode
        EntryDate
        IsActive
        Notes
        Body
    End Enum

    Public Property Id As Integer
    Public Property NotificationCode As String = String.Empty
    Public Property ProcessCode As String = String.Empty
    Public Property Name As String = String.Empty
    Public Property Description As String = String.Empty
    Public Property SendingMethod As eSendingMethod = eSendingMethod.NoDefinido
    Public Property EmailTemplateName As String = String.Empty
    Public Property VariableId As Integer
    Public Property AttachResult As Boolean
    Public Property TableFields As String = String.Empty
    Public Property TableFieldsdetails As String = String.Empty
    Public Property Sender As String = String.Empty
    Public Property SendingRule As String = String.Empty
    Public Property GroupFieldDetails As String = String.Empty
    Public Property NumberFieldsToDisplay As Integer
End Class
End Namespace
