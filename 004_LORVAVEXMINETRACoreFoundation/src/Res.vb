''' <summary>
''' Imágenes por omisión de la configuración del cliente.
''' </summary>
Friend NotInheritable Class Res
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Imagen de fondo por omisión (ImageLoad.jpg): un lienzo blanco, pues la imagen original no
    ''' forma parte del código fuente.
    ''' </summary>
    Friend Shared Function getImageLoad() As Image
        Dim Canvas As New Bitmap(800, 600)
        Using g As Graphics = Graphics.FromImage(Canvas)
            g.Clear(Color.White)
        End Using
        Return Canvas
    End Function
End Class
