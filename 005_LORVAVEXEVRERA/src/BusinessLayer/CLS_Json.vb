Imports System.Web.Script.Serialization

Namespace BusinessLayer
Public Class CLS_Json
    ''' <summary>
    ''' JSON text of the object's public properties and fields (JavaScriptSerializer); Nothing
    ''' gives "null".
    ''' </summary>
    Public Shared Function SerializeObject(ByVal Value As Object) As String
        Return New JavaScriptSerializer().Serialize(Value)
    End Function
End Class
End Namespace
