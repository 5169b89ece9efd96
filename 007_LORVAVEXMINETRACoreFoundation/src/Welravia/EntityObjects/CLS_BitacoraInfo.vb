Namespace Welravia.EntityObjects
    ''' <summary>
    ''' Registro de la bitácora (tabla BITACORA): quién hizo qué, dónde y cuándo.
    ''' </summary>
    Public Class CLS_BitacoraInfo

        ''' <summary>
        ''' Tipo de registro. Se guarda su valor numérico en la columna TipoBita.
        ''' </summary>
        Public Enum eType
            Accesos = 1
            Operations = 2
            Configuration = 3
            Warning = 4
            [Error] = 5
            Access = 6
        End Enum

        Public Property Id As Integer
        Public Property UserId As Integer
        Public Property LogType As eType
        Public Property Message As String = String.Empty
        Public Property StationName As String = String.Empty
        Public Property CreationDate As DateTime
        ''' <summary>
        ''' Módulo (producto satélite) desde el que se registró.
        ''' </summary>
        Public Property ModuBita As String = String.Empty
        ''' <summary>
        ''' Pantalla desde la que se registró.
        ''' </summary>
        Public Property FormBita As String = String.Empty
        ''' <summary>
        ''' Elemento de Minetra (CLS_OptionTypeInfo.eMinetraElement) al que se refiere.
        ''' </summary>
        Public Property ElmtBita As Integer
        Public Property Version As String = String.Empty
        Public Property UsrNameBita As String = String.Empty

        Public Class FieldName
            Public Const Id As String = "Id"
            Public Const UserId As String = "UsrBita"
            Public Const LogType As String = "TipoBita"
            Public Const Message As String = "MensBita"
            Public Const StationName As String = "EstaBita"
            Public Const CreationDate As String = "FechBita"
            Public Const ModuBita As String = "ModuBita"
            Public Const FormBita As String = "FormBita"
            Public Const ElmtBita As String = "ElmtBita"
            Public Const Version As String = "VersBita"
            Public Const UsrNameBita As String = "UsrNameBita"
            Public Const Sent As String = "Enviado"
            Public Const SentAttempts As String = "IntentosEnvio"
            Public Const SentSCC As String = "EnviadoSCC"
        End Class
    End Class
End Namespace
