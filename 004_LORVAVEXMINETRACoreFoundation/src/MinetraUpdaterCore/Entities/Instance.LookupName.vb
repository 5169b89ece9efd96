Imports System.IO
Imports System.Xml.Serialization

Namespace MinetraUpdaterCore.Entities
    Partial Public Class Instance

        ''' <summary>
        ''' The name an installation is looked up by: the name of its folder, so an installation in
        ''' "C:\LORVAVEX\CHK.NET" is "CHK.NET". Empty while FolderPathInstallation is not set.
        ''' Computed, so it is not written to the instances file.
        ''' </summary>
        <XmlIgnore()>
        Public ReadOnly Property LookupName As String
            Get
                If String.IsNullOrWhiteSpace(FolderPathInstallation) Then Return String.Empty
                Return Path.GetFileName(FolderPathInstallation.TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar, "\"c))
            End Get
        End Property

    End Class
End Namespace
