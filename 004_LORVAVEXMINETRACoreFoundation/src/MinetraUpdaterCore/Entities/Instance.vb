' Describes one installation by license, name and folder, plus its modules; these properties
' serialize as XML elements.
Imports System.Xml.Serialization

Namespace MinetraUpdaterCore.Entities
    Public Class Instance
        Public Property License As String
        Public Property NameInstallation As String
        Public Property FolderPathInstallation As String
        Public Property Modules As List(Of [Module])
    End Class

End Namespace
