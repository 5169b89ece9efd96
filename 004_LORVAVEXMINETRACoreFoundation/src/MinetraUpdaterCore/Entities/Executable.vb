' Names one executable of a module and its kind, both serialized as XML attributes.
Imports System.Xml.Serialization

Namespace MinetraUpdaterCore.Entities
    Public Class Executable
        <XmlAttribute()>
        Public Property Name As String
        <XmlAttribute()>
        Public Property ExecutableType As Enums.ExecutableType

    End Class
End Namespace
