Namespace eBook.BusinessLayer
''' <summary>
''' A book the system defines for itself: its name, description, version and template, which
''' CLS_InternalBook_StructVerification creates or updates. CLS_EmailTemplate also keeps its
''' templates through the GetEmailTemplate and Save members; the other books answer them through
''' CLS_InternalBook.
''' </summary>
Public Interface IInternalBook
    ReadOnly Property BookName As String
    ReadOnly Property BookDescription As String
    ReadOnly Property Version As String
    ReadOnly Property FixedHeaderTable As Boolean
    Function GetTemplateFieldStruct() As CLS_Template_Field_Collection
    Function GetEmailTemplate(ByVal Id As Integer) As EntityObjects.InternalBooks.CLS_EmailTemplateInfo
    Function GetEmailTemplate(ByVal Name As String) As EntityObjects.InternalBooks.CLS_EmailTemplateInfo
    Function GetEmailTemplate(ByVal Name As String, ByVal ConnectionString As String) As EntityObjects.InternalBooks.CLS_EmailTemplateInfo
    Function GetEmailTemplate(ByVal Name As String, ByVal Transact As SqlClient.SqlTransaction) As EntityObjects.InternalBooks.CLS_EmailTemplateInfo
    Function Save(ByVal EmailTemplateInfo As EntityObjects.InternalBooks.CLS_EmailTemplateInfo) As Integer
End Interface
End Namespace
