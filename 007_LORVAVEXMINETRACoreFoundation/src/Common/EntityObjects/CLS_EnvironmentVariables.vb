Imports LORVAVEX.EVRERA
Namespace Common.EntityObjects
    Public Class CLS_EnvironmentVariables

        ''' <summary>
        ''' Enumerador de Variables de Entorno del sistema
        ''' </summary>
        Public Enum eVariable
            ''' <summary>
            ''' Variable Inactiva
            ''' </summary>
            None
            ''' <summary>
            ''' Variable Usuario
            ''' </summary>
            Usuario
            ''' <summary>
            ''' Variable Password
            ''' </summary>
            Contraseña
            ''' <summary>
            '''  Variable Fecha Actual
            ''' </summary>
            FechaActual
            ''' <summary>
            ''' Nombre del usuario
            ''' </summary>
            NombreDelUsuario
            ''' <summary>
            ''' Iniciales del usuario
            ''' </summary>
            InicialesDelUsuario
            ''' <summary>
            ''' Iniciales de las cajas asignadas al usuario y sus subordinados
            ''' </summary>
            InicialesYSusSubordinados
            ''' <summary>
            ''' Login del usuario y sus subordiados
            ''' </summary>
            LoginYSusSubordinados
            ''' <summary>
            ''' Members number from 0 in declaration order, so inserting one before these shifts
            ''' their numeric values.
            ''' </summary>
            MesProcesoSinf
            AnioProcesoSinf
            ''' <summary>
            ''' Contraer los importes de trabajo (variable de proyecto CollapseDGOnWorkingAmounts)
            ''' </summary>
            CollapseDGWorkingAmounts
            ''' <summary>
            ''' Contraer las diferencias de trabajo (variable de proyecto CollapseDGOnWorkingDifference)
            ''' </summary>
            CollapseDGWorkingDifference
        End Enum

        ''' <summary>
        ''' Devuelve (en formato de texto, para ser embebidas como texto en el Persistor) el valor de la variable de sesion requerida
        ''' </summary>
        Public Shared Function GetEnvironmentVariableValue(ByVal Variable As eVariable) As Object
            ' Any failure, including [GLOBAL].gUsuario being Nothing, is written to the console
            ' and rethrown as a plain Exception carrying only the original message.
            Try
                ' FechaActual yields a DateTime taken at call time, not text. Every other handled
                ' case returns whatever the matching [GLOBAL].gUsuario member returns.
                Select Case Variable
                    Case eVariable.Usuario
                        Return [GLOBAL].gUsuario.Login
                    Case eVariable.Contraseña
                        Return [GLOBAL].gUsuario.Password
                    Case eVariable.FechaActual
                        Return DateTime.Now
                    Case eVariable.NombreDelUsuario
                        Return [GLOBAL].gUsuario.Nombre
                    Case eVariable.InicialesDelUsuario
                        Return [GLOBAL].gUsuario.Iniciales
                    Case eVariable.InicialesYSusSubordinados
                        Return [GLOBAL].gUsuario.GetInicialesYSusSubordinados([GLOBAL].gUsuario)
                    Case eVariable.LoginYSusSubordinados
                        Return [GLOBAL].gUsuario.GetLoginYSusSubordinados([GLOBAL].gUsuario)
                End Select
            Catch ex As Exception
                Dim _Err As String = String.Format("Se produjo el siguiente error al obtener el valor de la variable de estado: ""{0}""", ex.Message)
                Console.WriteLine(_Err)
                Throw New Exception(_Err)
            End Try
            ' Reached for None, MesProcesoSinf and AnioProcesoSinf, which have no Case above, so
            ' callers get Nothing for them.
            Return Nothing
        End Function
    End Class
End Namespace
