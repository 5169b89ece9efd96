' Appends timestamped lines to text files in a per-day folder beneath
' GlobalProperties.LogsPathRoot. Both Save overloads go through WriteFile and fall back to Trace
' output when writing fails, so a write error is not thrown to the caller.
Imports System.IO

Namespace MinetraUpdaterCore.Classes.Logs
    Public Class FileLog
        Private Shared DefaultFileName As String = "MinetraServiceLogs.txt"

        Public Shared Sub Save(message As String)
            Try
                WriteFile(message, DefaultFileName)
            Catch ex As Exception
                WriteTrace($"Error guardando el Log: {ex.Message}")
            End Try
        End Sub
        Public Shared Sub Save(message As String, fileName As String)
            Try
                WriteFile(message, fileName)
            Catch ex As Exception
                WriteTrace($"Error guardando el Log: {ex.Message}")
            End Try
        End Sub

        Private Shared Sub WriteTrace(message As String)
            Trace.WriteLine($"[{DateTime.Now}] - {message}")
        End Sub
        Private Shared Sub WriteFile(message As String, fileName As String)
            ' The folder name is the local date in yyyy-MM-dd form, so each calendar day gets its
            ' own folder.
            Dim fileDt = $"{DateTime.Now.ToString("yyyy-MM-dd")}"
            Dim folderName = $"{fileDt}"
            Dim logFolderPath = Path.Combine(GlobalProperties.LogsPathRoot, $"{folderName}")
            If Not Directory.Exists(logFolderPath) Then Directory.CreateDirectory(logFolderPath)
            ' A name with no dot gets .txt appended, for example "Updates" becomes "Updates.txt",
            ' while "app.log" stays as given.
            If Not fileName.Contains(".") Then fileName = $"{fileName}.txt"
            Dim fullLogPath = Path.Combine(logFolderPath, fileName)
            ' The timestamp uses DateTime's default format for the current culture, so its text
            ' varies with machine settings.
            Dim logMessage = $"[{DateTime.Now}] - {message}{Environment.NewLine}"
            File.AppendAllText(path:=fullLogPath, contents:=logMessage)
        End Sub
    End Class
End Namespace
