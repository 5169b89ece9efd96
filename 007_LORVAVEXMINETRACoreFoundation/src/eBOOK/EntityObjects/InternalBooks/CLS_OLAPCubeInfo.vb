Namespace eBook.EntityObjects.InternalBooks
''' <summary>
''' Plain data holder with settable properties and no validation; the Integer ids stay 0 until
''' assigned.
''' </summary>
Public Class CLS_OLAPCubeInfo

#Region " Class FiledNames "
    Public Class FieldName
        ''' <summary>
        ''' The Id key is "num_doc", while every other key matches its property name apart from
        ''' letter case.
        ''' </summary>
        Public Const Id As String = "num_doc"
        Public Const Name As String = "name"
        Public Const Description As String = "description"
        Public Const ReportSourceId As String = "reportsourceid"
        Public Const AllowPrintPreview As String = "AllowPrintPreview"
        Public Const AllowExportExcel As String = "AllowExportExcel"
    End Class
#End Region

#Region " Propiedades "
    Public Property Id As Integer
    ''' <summary>
    ''' Name and Description start as String.Empty rather than Nothing, so reading them before
    ''' assignment gives an empty string.
    ''' </summary>
    Public Property Name As String = String.Empty
    Public Property Description As String = String.Empty
    Public Property ReportSourceId As Integer
    ''' <summary>
    ''' LayoutFileName has no FieldName constant, unlike the other properties.
    ''' </summary>
    Public Property LayoutFileName As String = String.Empty
    ''' <summary>
    ''' Both flags are False until set.
    ''' </summary>
    Public Property AllowPrintPreview As Boolean
    Public Property AllowExportExcel As Boolean
#End Region

End Class
End Namespace
