Imports LORVAVEX.EVRERA

Namespace Common.DataLayer
    ''' <summary>
    ''' Capa de datos de las variables de entorno. Las variables de sesión se leen del usuario en
    ''' curso (CLS_EnvironmentVariables) y las de proyecto del libro de variables de proyecto; aquí
    ''' sólo queda la conexión del sistema.
    ''' </summary>
    Public Class CLS_EnvironmentVariablesDAL

        Public Property ConnectionString As String

        Public Sub New()
            If Not [GLOBAL].CONFIG Is Nothing Then
                ConnectionString = [GLOBAL].CONFIG.SystemConnectionString
            End If
        End Sub

    End Class
End Namespace
