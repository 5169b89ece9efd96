' Holds one notification recipient: the notification code and the receiver's code, name and type.
' Column names are in FieldName.
Namespace eBOOK.EntityObjects.InternalBooks

   Public Class CLS_DestinatariosNotificacion_Info


      Public Class FieldName

         Public Const Id As String = "NUM_DOC"
         Public Const NotificationCode As String = "NotificationCode"
         Public Const ReceiverCode As String = "ReceiverCode"
         Public Const ReceiverType As String = "ReceiverType"
         Public Const ReceiverName As String = "ReceiverName"

      End Class

      Public Enum eReceiverType
         NINGUNO

         USUARIO

         PUESTO

         GRUPO

         ' The English names the data layer uses, on the same values.
         none = NINGUNO
         ''' <summary>
         ''' Each English name shares its value with a Spanish one, from none = 0 through
         ''' ComunityGroup = 3. ToString on such a value may return either name, and parsing accepts
         ''' both.
         ''' </summary>
         User = USUARIO
         Authority = PUESTO
         ComunityGroup = GRUPO
      End Enum


      Public Property Id As Integer

      Public Property NotificationCode As String

      Public Property ReceiverCode As String

      ''' <summary>
      ''' Starts as NINGUNO (0), the same value as none.
      ''' </summary>
      Public Property ReceiverType As eReceiverType


      Public Property ReceiverName As String

   End Class

End Namespace
