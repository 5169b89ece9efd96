Namespace BusinessLayer
Public Class CLS_EventLog
    ''' <summary>
    ''' Writes an entry to the Windows event log under Source, creating the source when it is
    ''' missing. Returns False when the log cannot be written (no rights, or no event log on this
    ''' system); the entry then goes to the console only.
    ''' </summary>
    Public Shared Function WriteToEventLog(ByVal Entry As String, Optional ByVal Source As String = "LORVAVEX", Optional ByVal EntryType As EventLogEntryType = EventLogEntryType.Information, Optional ByVal LogName As String = "Application") As Boolean
        Console.WriteLine(Entry)
        Try
            If Not EventLog.SourceExists(Source) Then EventLog.CreateEventSource(Source, LogName)
            EventLog.WriteEntry(Source, Entry, EntryType)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
End Class
End Namespace
