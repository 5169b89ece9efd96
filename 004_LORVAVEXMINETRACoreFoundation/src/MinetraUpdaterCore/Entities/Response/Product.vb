Namespace MinetraUpdaterCore.Entities.Response

    ''' <summary>
    ''' One product of the updater's products file: its name (the module's DLL is
    ''' "&lt;Name&gt;.dll") and the executables it brings.
    ''' </summary>
    Public Class Product
        Public Property Name As String
        Public Property Executables As List(Of Executable) = New List(Of Executable)
    End Class

End Namespace
