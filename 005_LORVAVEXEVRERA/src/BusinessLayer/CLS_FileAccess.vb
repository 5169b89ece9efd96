Namespace BusinessLayer
Public Class CLS_FileAccess
    ''' <summary>
    ''' Writes the bytes to the file, creating its folder when missing and replacing an existing
    ''' file.
    ''' </summary>
    Public Shared Sub WriteFile(ByVal FileName As String, ByVal Data As Byte())
        Dim folder As String = IO.Path.GetDirectoryName(FileName)
        If Not String.IsNullOrEmpty(folder) AndAlso Not IO.Directory.Exists(folder) Then IO.Directory.CreateDirectory(folder)
        IO.File.WriteAllBytes(FileName, If(Data, New Byte() {}))
    End Sub

    Public Shared Function GetFileAsByteArray(ByVal FileName As String) As Byte()
        Return IO.File.ReadAllBytes(FileName)
    End Function
End Class
End Namespace
