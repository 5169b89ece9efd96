Imports System.IO
Imports System.Xml.Serialization
Imports LORVAVEX.MINETRA.CoreFoundation.MinetraUpdaterCore.Entities

Namespace MinetraUpdaterCore.Business.Persistence

    ''' <summary>
    ''' The installations the updater service looks after, kept as XML in one file shared by the
    ''' programs of the machine (CHK.NET records what it installs there, the service reads it).
    ''' </summary>
    Public Class Instances

        Public Const FileName As String = "Instances.xml"

        ''' <summary>
        ''' The updater's data folder, under the machine-wide application data folder.
        ''' </summary>
        Public Shared ReadOnly DataFolder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "MinetraServicesCore")

        Private ReadOnly filePath As String

        Public Sub New()
            Me.New(Path.Combine(DataFolder, FileName))
        End Sub

        Public Sub New(ByVal filePath As String)
            Me.filePath = filePath
        End Sub

        ''' <summary>
        ''' The recorded installations; an empty list while the file does not exist yet.
        ''' </summary>
        Public Function Deserialize() As List(Of Instance)
            If Not File.Exists(filePath) Then Return New List(Of Instance)
            Using stream As New FileStream(filePath, FileMode.Open, FileAccess.Read, FileShare.Read)
                Return CType(New XmlSerializer(GetType(List(Of Instance))).Deserialize(stream), List(Of Instance))
            End Using
        End Function

        ''' <summary>
        ''' Replaces the file with the given installations, creating its folder when needed.
        ''' </summary>
        Public Sub Save(ByVal instances As List(Of Instance))
            Directory.CreateDirectory(Path.GetDirectoryName(Path.GetFullPath(filePath)))
            Using stream As New FileStream(filePath, FileMode.Create, FileAccess.Write, FileShare.None)
                Call New XmlSerializer(GetType(List(Of Instance))).Serialize(stream, instances)
            End Using
        End Sub

    End Class
End Namespace
