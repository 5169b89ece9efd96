' Persists a list of satellite-to-DLL name pairs as XML in ListProducts.xml beside the executable.
' SaveXML overwrites the whole file with the given list, and LoadXML reads it back or returns
' Nothing when the file is absent.
Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization

Namespace Classes
    Public Class CLS_ProductsDLL
        Public Shared Sub SaveXML(oProduct As List(Of SateliteInfo))
            Dim serializer As XmlSerializer = New XmlSerializer(GetType(List(Of SateliteInfo)))
            Using writer As TextWriter = New StreamWriter(Path.Combine(Application.StartupPath, "ListProducts.xml"))
                serializer.Serialize(writer, oProduct)
            End Using
        End Sub
        ''' <summary>
        ''' Callers must handle Nothing, which means no file exists, as distinct from an empty list
        ''' read from an existing file.
        ''' </summary>
        Public Shared Function LoadXML() As List(Of SateliteInfo)
            If File.Exists(Path.Combine(Application.StartupPath, "ListProducts.xml")) Then
                Dim customerList As List(Of SateliteInfo)
                Dim ser As XmlSerializer = New XmlSerializer(GetType(List(Of SateliteInfo)))
                Using r As StreamReader = New StreamReader(Path.Combine(Application.StartupPath, "ListProducts.xml"))
                    customerList = CType(ser.Deserialize(r), List(Of SateliteInfo))
                End Using
                Return customerList
            End If
            Return Nothing
        End Function

        Public Class SateliteInfo
            Public Property NameSatelite As String
            Public Property NameDll As String
        End Class
    End Class
End Namespace
