' Describes a dashboard whose layout is held as XML text, with its category and a reload interval.
' FieldName gives the stored field name of each property.
Namespace eBook.EntityObjects.InternalBooks
Public Class CLS_DashboardInfo

    ''' <summary>
    ''' Each new dashboard starts with UpdateByChk set to True, while the other properties keep
    ''' their declared defaults.
    ''' </summary>
    Public Sub New()
        UpdateByChk = True
    End Sub

#Region "Enumeraciones"

    Public Enum eDashboardType
        DashboardsDeUsuario
        DashboardsDeLosModulos
        DashboardsInternos
    End Enum

#End Region

    Public Property Id As Integer

    ''' <summary>
    ''' Text properties start as String.Empty rather than Nothing, so reading one before it is
    ''' assigned gives an empty string.
    ''' </summary>
    Public Property Name As String = String.Empty

    Public Property Description As String = String.Empty

    Public Property XMLContent As String = String.Empty


    Public Property XMLName As String = String.Empty

    Public Property UpdateByChk As Boolean

    Public Property DashboardType As eDashboardType

    Public Property ReloadInterval As Integer


    Public Class FieldName
        Public Const Id As String = "num_doc"
        Public Const Name As String = "name"
        Public Const Description As String = "description"
        Public Const XMLContent As String = "XMLContent"
        Public Const XMLName As String = "XMLName"
        Public Const UpdateByChk As String = "UpdateByChk"
        Public Const DashboardType As String = "DashboardType"
        Public Const ReloadInterval As String = "ReloadInterval"
    End Class

End Class
End Namespace
