Namespace Welravia.EntityObjects
    ''' <summary>
    ''' Registro de configuración del cliente (tabla Config99): datos del cliente, imagen de fondo,
    ''' logotipo, correo saliente, respaldos, personalización y proyecto de entrenamiento.
    ''' </summary>
    Public Class CLS_WelraviaConfigurationInfo

        ''' <summary>
        ''' Frecuencia con que se respalda la base de datos antes de instalar o actualizar.
        ''' </summary>
        Public Enum backupsFrecuency
            Never = 0
            Always = 1
            Daily = 2
        End Enum

        Public Property Id As Integer
        Public Property ClientName As String = String.Empty
        Public Property UserName As String = String.Empty
        Public Property Image As Byte()
        Public Property ImageName As String = String.Empty
        Public Property LogoFileData As Byte()
        Public Property LogoFileName As String = String.Empty
        Public Property SmtpServer As String = String.Empty
        Public Property SmtpPort As Integer
        Public Property SmtpLogin As String = String.Empty
        Public Property SmtpPass As String = String.Empty
        Public Property SmtpSSL As Boolean
        Public Property SendStatistics As Boolean
        Public Property BackupFrecuency As backupsFrecuency = backupsFrecuency.Always
        Public Property CultureFormat As String = String.Empty
        Public Property Theme As String = String.Empty
        Public Property IsTraining As Boolean
        Public Property LastProductionProjectId As Integer

        Public Class FieldName
            Public Const Id As String = "Id"
            Public Const ClientName As String = "ClientName"
            Public Const UserName As String = "UserName"
            Public Const Image As String = "Image"
            Public Const ImageName As String = "ImageName"
            Public Const LogoFileData As String = "LogoFileData"
            Public Const LogoFileName As String = "LogoFileName"
            Public Const SmtpServer As String = "SmtpServer"
            Public Const SmtpPort As String = "SmtpPort"
            Public Const SmtpLogin As String = "SmtpLogin"
            Public Const SmtpPass As String = "SmtpPass"
            Public Const SmtpSSL As String = "SmtpSSL"
            Public Const SendStatistics As String = "SendStatistics"
            Public Const BackupFrecuency As String = "BackupFrecuency"
            Public Const CultureFormat As String = "CultureFormat"
            Public Const Theme As String = "Theme"
            Public Const IsTraining As String = "Use_training_project"
            Public Const LastProductionProjectId As String = "Last_production_project"
            ''' <summary>
            ''' Opción de menú (Id de NIVMEN00) que se ejecuta al iniciar; 0 cuando no hay ninguna.
            ''' </summary>
            Public Const OptionTypeId As String = "Existing_Account_Option"
        End Class
    End Class
End Namespace
