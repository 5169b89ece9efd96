' Holds one sales executive's data as plain settable properties, with a nested class of string
' constants giving the field name for each property; nothing here validates or converts values.
Namespace eBOOK.EntityObjects.DefaultBooks
Public Class CLS_EjecutivoVentasInfo
#Region "Campos"
    ''' <summary>
    ''' Each constant's value is exactly its own name, so it stays in step with the matching
    ''' property below.
    ''' </summary>
    Public Class DataBaseFieldname
        Public Const EjecutivoVentas As String = "EjecutivoVentas"
        Public Const eMail As String = "eMail"
        Public Const ParticipaEnLand As String = "ParticipaEnLand"
        Public Const Lider As String = "Lider"
        Public Const cveEjecutivo As String = "cveEjecutivo"
        Public Const Equipo As String = "Equipo"
        Public Const UltimoCorreoLan As String = "UltimoCorreoLan"
    End Class
#End Region
#Region "Propiedades"
    Public Property EjecutivoVentas As String
    Public Property eMail As String
    Public Property ParticipaEnLand As String
    Public Property Lider As String
    Public Property cveEjecutivo As String
    Public Property Equipo As String
    Public Property UltimoCorreoLan As Integer
#End Region
End Class
End Namespace
