''' <summary>
''' Steps of the background loading of UpdateProductsXtraUserControl (StepCustom of its callback).
''' </summary>
Public Class Estados
    Public Const EnEjecucion As String = "EnEjecucion"
    Public Const ConsultandoDatos As String = "ConsultandoDatos"
    Public Const CancelarEjecucion As String = "CancelarEjecucion"
    Public Const [Error] As String = "Error"
    Public Const FinEjecucion As String = "FinEjecucion"
End Class
