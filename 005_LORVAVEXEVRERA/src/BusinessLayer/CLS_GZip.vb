Imports System.IO.Compression

Namespace BusinessLayer
Public Class CLS_GZip
    ''' <summary>
    ''' GZip of the text's UTF-8 bytes.
    ''' </summary>
    Public Shared Function CompressString(ByVal Value As String) As Byte()
        ' Nothing compresses like an empty string, which still gives a GZip header and trailer.
        Dim data As Byte() = Text.Encoding.UTF8.GetBytes(If(Value, String.Empty))
        Using output As New IO.MemoryStream
            Using zip As New GZipStream(output, CompressionMode.Compress)
                zip.Write(data, 0, data.Length)
            End Using
            ' Read after the GZipStream is disposed, which writes its last block and trailer;
            ' ToArray still works on the closed MemoryStream.
            Return output.ToArray()
        End Using
    End Function
End Class
End Namespace
