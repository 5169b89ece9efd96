' Writes a message to the Windows Application event log under the source MinetraServicesCore, and
' registers that source on first use.
Namespace MinetraUpdaterCore.Classes.Logs
    Public Class EventLogs
        Public Shared Sub Save(msg As String, EntryType As EventLogEntryType)
            Try
                Dim SrcEvent As String = "MinetraServicesCore"

                ' Checking for and creating a source usually needs administrative rights. Any
                ' failure here or while writing goes to the file log instead of propagating.
                If Not EventLog.SourceExists(SrcEvent) Then
                    EventLog.CreateEventSource(SrcEvent, "Application")
                End If

                Using ev As New EventLog("Application") With {.Source = "MinetraServicesCore", .Log = "Application"}
                    ev.WriteEntry(msg, EntryType)
                End Using
            Catch ex As Exception
                FileLog.Save($"Error guardando el Evento: {ex.Message}. EntryType: {EntryType}")
            End Try
        End Sub
    End Class
End Namespace
