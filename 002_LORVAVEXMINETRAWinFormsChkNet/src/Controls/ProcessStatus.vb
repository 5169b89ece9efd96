' Holds one project's process snapshot as settable properties, with no logic, so callers must fill
' and read every value themselves.
Namespace Controls
Public Class ProcessStatus

    Public Property Index() As Integer
    Public Property ProjectIndex() As Integer
    Public Property ProjectId() As Integer
    Public Property ProjectName() As String
    Public Property Progress() As Decimal
    ''' <summary>
    ''' The step and process types are declared inside MigrateProjectsXtraUserControl, so changes
    ''' there change what this holder carries.
    ''' </summary>
    Public Property StepProcess() As MigrateProjectsXtraUserControl.StepProcess
    Public Property TypeProcess() As MigrateProjectsXtraUserControl.TypeProcess
    Public Property Status() As Classes.Funciones.StatusProcess
    Public Property Message() As String
    Public Property MessageError() As String

End Class
End Namespace
