Namespace MinetraUpdaterCore.Enums

    ''' <summary>
    ''' Where a module stands in the updater's work. A module recorded by CHK.NET starts
    ''' Unprocessed; the updater marks it Processed once its files are in place.
    ''' </summary>
    Public Enum ProcessStatus
        Unprocessed
        Processed
    End Enum

    ''' <summary>
    ''' Who asked for the update: a user from CHK.NET, or the updater service on its own.
    ''' </summary>
    Public Enum UpdateType
        User
        Automatic
    End Enum

    ''' <summary>
    ''' What an executable of a module is: the module's own program, or a service it installs.
    ''' </summary>
    Public Enum ExecutableType
        [Module]
        Service
    End Enum

    Public Enum NotificationStatus
        Pending
        Notified
    End Enum

    Public Enum ServiceStatus
        Stopped
        Running
    End Enum

End Namespace
