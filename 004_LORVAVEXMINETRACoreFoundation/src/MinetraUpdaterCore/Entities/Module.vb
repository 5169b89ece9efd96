' Describes one installable module: name, version, status and update type as XML attributes, plus
' download URL, local path, executables and files. UpdateNotificationInfo is excluded from XML.
Imports System.Xml.Serialization
Imports LORVAVEX.MINETRA.CoreFoundation.MinetraUpdaterCore.Entities.Notification

Namespace MinetraUpdaterCore.Entities
    Public Class [Module]
        <XmlAttribute()>
        Public Property Name As String
        <XmlAttribute()>
        Public Property Version As String
        <XmlAttribute()>
        Public Property ProcessStatus As Enums.ProcessStatus
        Public Property UrlZip As String
        Public Property FilesPath As String
        ''' <summary>
        ''' Both lists start empty, so callers can add items without a null check.
        ''' </summary>
        Public Property Executables As List(Of Executable) = New List(Of Executable)
        Public Property Files As List(Of ModuleFile) = New List(Of ModuleFile)
        <XmlAttribute()>
        Public Property UpdateType As Enums.UpdateType
        <XmlIgnore()>
        Public Property UpdateNotificationInfo As UpdateNotificationInfo
    End Class
End Namespace
