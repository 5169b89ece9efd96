Namespace eBook.EntityObjects.DefaultBooks
''' <summary>
''' The fiscal address of a company (CLS_CompaniaInfo.DomicilioFical).
''' </summary>
Public Class CLS_DomicilioInfo
End Class
End Namespace
