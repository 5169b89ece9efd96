' Names one file of a module together with its version, both stored as XML attributes.
Imports System.Xml.Serialization

Namespace MinetraUpdaterCore.Entities
    Public Class ModuleFile
        <XmlAttribute()>
        Public Property Name As String
        <XmlAttribute()>
        Public Property Version As String
    End Class


End Namespace
