''' <summary>
''' Steps (StepCustom) and messages of the product and station refresh of xCNC100014.
''' </summary>
Public Class Mensajes_Advertencia
    ''' <summary>
    ''' Step names that the refresh's background work passes to its display, followed by the Spanish
    ''' texts shown for each outcome.
    ''' </summary>
    Public Const EstablishingConnection As String = "EstablishingConnection"
    Public Const SuceessOperation As String = "SuceessOperation"
    Public Const RequestCheckConection As String = "RequestCheckConection"
    Public Const FinishProcess As String = "FinishProcess"

    Public Const ConectionAPI As String = "Conectando con el servicio de productos"
    Public Const CheckingAPI As String = "Verificando la conexión con el servicio..."
    Public Const RequestCheckInternetConection As String = "No hay conexión a internet. Verifique su conexión e intente de nuevo."
    Public Const IncompleteParametersCheckInstallParameter As String = "Los parámetros del proyecto están incompletos (licencia o proyecto). Verifique los parámetros de la instalación."
    ''' <summary>
    ''' Only this message has a {0} placeholder, for example an exception message. The satellite
    ''' error below is shown as written.
    ''' </summary>
    Public Const GetDataStationsFindUnexpectedaError As String = "Se produjo un error inesperado al obtener la red de estaciones: {0}"
    Public Const GetSatelliteFindUnexpectedaError As String = "Se produjo un error inesperado al obtener las versiones de los satélites."
End Class
