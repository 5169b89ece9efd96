Imports System.Drawing.Imaging

Namespace BusinessLayer
Public Class CLS_Image
    Public Shared Function ConvertImageToByteArray(ByVal Image As Image, ByVal Format As ImageFormat) As Byte()
        Using stream As New IO.MemoryStream
            ' Format decides the encoding of the bytes, e.g. ImageFormat.Png gives PNG data.
            Image.Save(stream, Format)
            ' ToArray returns every byte written, whatever the stream's position is.
            Return stream.ToArray()
        End Using
    End Function
End Class
End Namespace
