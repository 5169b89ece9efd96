' Holds the outcome of checking one domain name: whether it is available, plus an error message.
Namespace EntityObjects
    Public Class CLS_ADDomainAvailability_Info
        Property domainName As String
        Property available As Boolean
        Property errorMessage As String
    End Class
End Namespace
