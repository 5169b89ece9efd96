Imports System.IO
Imports Ionic.Zip

Namespace Classes
''' <summary>
''' Picks the compressed backups of one satellite version among the Backup_*.zip files of the
''' backup folder.
''' </summary>
Public Class CLS_ComprimirBackup

    ''' <summary>
    ''' Satellite and version of the backup wanted, as in its file name: "Alpha_2.1" for the
    ''' satellite Alpha at version 2.1.
    ''' </summary>
    Public Property ReadInfo As String

    ''' <summary>
    ''' True for a backup of ReadInfo that is a readable zip: "Backup_Alpha_2.1.zip", or the same
    ''' name with a suffix after "_" such as the date of the backup ("Backup_Alpha_2.1_20240131.zip").
    ''' Names compare without case; "Backup_Alpha_2.10.zip" is no backup of "Alpha_2.1".
    ''' </summary>
    Public Function IsValidFileInfo(ByVal file As FileInfo) As Boolean
        If file Is Nothing OrElse Not file.Exists OrElse String.IsNullOrEmpty(Me.ReadInfo) Then Return False

        Dim prefix As String = String.Format("Backup_{0}", Me.ReadInfo)
        Dim name As String = Path.GetFileNameWithoutExtension(file.Name)
        If Not (String.Equals(name, prefix, StringComparison.OrdinalIgnoreCase) OrElse
                name.StartsWith(prefix & "_", StringComparison.OrdinalIgnoreCase)) Then Return False

        Try
            Return ZipFile.IsZipFile(file.FullName, False)
        Catch
            Return False
        End Try
    End Function

End Class
End Namespace
