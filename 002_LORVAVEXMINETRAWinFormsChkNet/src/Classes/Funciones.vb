' Builds the DevExpress image lists and image combo box editors that grids use to show process,
' license and product status as icons. Each status kind has a function that loads icons into an
' ImageCollection in a fixed order, one that creates items pairing a caption and a status value
' with an index into that order, and one that joins both into a RepositoryItemImageComboBox. The
' enums at the end hold the values that grid cells store and that items are matched against. Each
' call builds a new collection and a new set of items.
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports System.ComponentModel
Imports System.Linq.Expressions
Imports XtraAnyUnbound
Imports DevExpress.XtraBars

Namespace Classes

''' <summary>
''' Holds only shared members, so callers use it without creating an instance.
''' </summary>
Public Class Funciones
    ''' <summary>
    ''' Obtiene el estado para los procesos.
    ''' </summary>
    Public Shared Function GetStatusImages() As ImageCollection
        Try
            ' The add order fixes each image's index: acceptito16 is 0, bar_up_16 is 1, cross16 is
            ' 2 and loading_gray is 3. These are the indexes GetStatusImageComboBoxItem refers to.
            Dim tmpImages As New ImageCollection

            tmpImages.AddImage(My.Resources.acceptito16)
            tmpImages.AddImage(My.Resources.bar_up_16)
            tmpImages.AddImage(My.Resources.cross16)
            tmpImages.AddImage(My.Resources.loading_gray)

            Return tmpImages

        Catch ex As Exception
            ' Any failure reaches the caller as a plain Exception whose text is the Spanish
            ' message followed by the original message.
            Throw New Exception(String.Format("Error al obtener las imagenes de los estados disponibles de los procesos. {0}", ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Obtiene el estado para los procesos. Utilizable en las cuadrículas (GridControl)
    ''' </summary>
    Public Shared Function GetStatusRepositoryItemImageComboBox(ShowDescription As Boolean) As RepositoryItemImageComboBox
        Try
            ' Images and items come from the paired functions, so an item's image index only
            ' points at the right icon while both keep the same order.
            Dim tmpColl As ImageCollection = GetStatusImages()
            Dim tmp As New RepositoryItemImageComboBox

            With tmp
                .AutoHeight = False
                ' Large and small images share one collection, so the same icons show at either
                ' image size setting.
                .LargeImages = tmpColl
                .SmallImages = tmpColl
                .Items.AddRange(GetStatusImageComboBoxItem())

                ' With ShowDescription False the captions are blanked and the glyph is centered,
                ' so a cell shows only the icon. The item values are kept, so cells still match
                ' their items.
                If Not ShowDescription Then
                    .GlyphAlignment = HorzAlignment.Center

                    For Each item As ImageComboBoxItem In .Items
                        item.Description = String.Empty
                    Next
                End If

            End With

            Return tmp
        Catch ex As Exception
            ' A bare Throw passes the original exception on with its stack trace, unlike the image
            ' functions, which wrap the error in a new exception.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Obtiene los items del estado de los procesos.
    ''' </summary>
    Public Shared Function GetStatusImageComboBoxItem() As ImageComboBoxItem()
        Dim items As ImageComboBoxItem() = Nothing

        ' Values and image indexes differ. Success stores 2 yet uses image 0, and Processing
        ' stores 0 yet uses image 3, so a status number cannot be used as an image index.
        Try
            ' Each item's value is its StatusProcess number; image indexes run from 0 to 3.
            items = New ImageComboBoxItem() {New ImageComboBoxItem("Operación Exitosa", CInt(StatusProcess.Success), 0), New ImageComboBoxItem("Descargando...", CInt(StatusProcess.Downloading), 1), New ImageComboBoxItem("Se produjo un error", CInt(StatusProcess.Fail), 2), New ImageComboBoxItem("En Proceso...", CInt(StatusProcess.Processing), 3)}
        Catch ex As Exception
            MessageBox.Show(String.Format("Error al obtener la lista del estado de los procesos. {0}", ex.Message), "Ups!", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

        ' Returns Nothing if building the array failed, after the user has seen the warning.
        Return items
    End Function

    ''' <summary>
    ''' Obtiene el estado de la licencia.
    ''' </summary>
    Public Shared Function GetStatusLicenseImages() As ImageCollection
        Try
            Dim tmpImages As New ImageCollection

            ' Add order gives indexes 0, 1 and 2, which GetStatusLicenseImageComboBoxItem uses for
            ' Activated, NearExpired and Expired in that order.
            tmpImages.AddImage(My.Resources.cross16)
            tmpImages.AddImage(My.Resources.warning16)
            tmpImages.AddImage(My.Resources.accept16)

            Return tmpImages

        Catch ex As Exception
            Throw New Exception(String.Format("Error al obtener las imagenes de los estados disponibles de las licencias. {0}", ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Obtiene el estado de la licencia. Utilizable en las cuadrículas (GridControl).
    ''' </summary>
    Public Shared Function GetStatusLicenseRepositoryItemImageComboBox(ShowDescription As Boolean, Plural As Boolean) As RepositoryItemImageComboBox
        Try
            Dim tmpColl As ImageCollection = GetStatusLicenseImages()
            Dim tmp As New RepositoryItemImageComboBox

            With tmp
                .AutoHeight = False
                .LargeImages = tmpColl
                .SmallImages = tmpColl
                ' Same setup as the process editor; Plural only changes the captions handed to the
                ' items.
                .Items.AddRange(GetStatusLicenseImageComboBoxItem(Plural))

                If Not ShowDescription Then
                    .GlyphAlignment = HorzAlignment.Center

                    For Each item As ImageComboBoxItem In .Items
                        item.Description = String.Empty
                    Next
                End If

            End With

            Return tmp
        Catch ex As Exception
            Throw
        End Try
    End Function


    Public Shared Sub CancellableProgress(Optional caption As String = "Espere...", Optional annoucement As String = "Cargando datos...")

    End Sub


    ''' <summary>
    ''' Obtiene los items del estado de las licencias.
    ''' </summary>
    Public Shared Function GetStatusLicenseImageComboBoxItem(Plural As Boolean) As ImageComboBoxItem()
        Dim items As ImageComboBoxItem() = Nothing

        Try
            ' Plural picks the plural caption, so Expired shows "Vencidas" instead of "Vencida".
            ' Unlike the process items, the values here are the enum members themselves, not CInt
            ' conversions.
            items = New ImageComboBoxItem() {
                                                New ImageComboBoxItem(If(Plural, "Activadas", "Activada"), StatusLicenseProduct.Activated, 0),
                                                New ImageComboBoxItem(If(Plural, "Próximas a vencer", "Próxima a vencer"), StatusLicenseProduct.NearExpired, 1),
                                                New ImageComboBoxItem(If(Plural, "Vencidas", "Vencida"), StatusLicenseProduct.Expired, 2)
                                            }
        Catch ex As Exception
            MessageBox.Show(String.Format("Error al obtener la lista del estado de las licencias. {0}", ex.Message), "Ups!", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

        ' As with the process items, a failure shows a warning and returns Nothing.
        Return items
    End Function

    ''' <summary>
    ''' Obtiene el estado para los productos.
    ''' </summary>
    Public Shared Function GetStatusProductImages() As ImageCollection
        Try
            Dim tmpImages As New ImageCollection

            ' Five images are added at indexes 0 to 4 in this order. UpdateAvailable, for example,
            ' uses index 4, which is cloud16, the last image added.
            tmpImages.AddImage(My.Resources.updated16)
            tmpImages.AddImage(My.Resources.acceptito16)
            tmpImages.AddImage(My.Resources.cross16)
            tmpImages.AddImage(My.Resources.accept16)
            tmpImages.AddImage(My.Resources.cloud16)

            Return tmpImages

        Catch ex As Exception
            Throw New Exception(String.Format("Error al obtener las imagenes de los estados disponibles de los productos. {0}", ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Obtiene el estado para los productos. Utilizable en las cuadrículas (GridControl)
    ''' </summary>
    Public Shared Function GetStatusProductRepositoryItemImageComboBox(ShowDescription As Boolean, Plural As Boolean) As RepositoryItemImageComboBox
        Try
            Dim tmpColl As ImageCollection = GetStatusProductImages()
            Dim tmp As New RepositoryItemImageComboBox

            With tmp
                .AutoHeight = False
                .LargeImages = tmpColl
                .SmallImages = tmpColl
                ' Plural switches captions only; for instance UpdateAvailable reads "Productos
                ' disponibles" instead of "Actualización disponible".
                .Items.AddRange(GetStatusProductImageComboBoxItem(Plural))

                If Not ShowDescription Then
                    .GlyphAlignment = HorzAlignment.Center

                    For Each item As ImageComboBoxItem In .Items
                        item.Description = String.Empty
                    Next
                End If

            End With

            Return tmp
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Obtiene los items del estado para los productos.
    ''' </summary>
    Public Shared Function GetStatusProductImageComboBoxItem(Plural As Boolean) As ImageComboBoxItem()
        Dim items As ImageComboBoxItem() = Nothing

        Try
            ' Only Updated and UpdateAvailable get items. Add has the same value, 4, as
            ' UpdateAvailable, so a cell holding Add matches the UpdateAvailable entry.
            items = New ImageComboBoxItem() {
                                                New ImageComboBoxItem(If(Plural, "Actualizados", "Actualizado"), StatusProduct.Updated, 2),
                                                New ImageComboBoxItem(If(Plural, "Productos disponibles", "Actualización disponible"), StatusProduct.UpdateAvailable, 4)
                                            }
        Catch ex As Exception
            MessageBox.Show(String.Format("Error al obtener la lista del estado de las licencias. {0}", ex.Message), "Ups!", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

        Return items
    End Function

#Region "Nested Types"
    ''' <summary>
    ''' These numbers are what the process items store. They do not follow declaration order:
    ''' Processing is 0, Downloading 1, Success 2 and Fail 3.
    ''' </summary>
    Public Enum StatusProcess

        ''' <summary>
        ''' Proceso exitoso.
        ''' </summary>
        Success = 2

        ''' <summary>
        ''' Descargando.
        ''' </summary>
        Downloading = 1

        ''' <summary>
        ''' Error en el procesamiento.
        ''' </summary>
        Fail = 3

        ''' <summary>
        ''' En Procesamiento.
        ''' </summary>
        Processing = 0
    End Enum

    ''' <summary>
    ''' The license items store values 1 to 3; no member has the value 0.
    ''' </summary>
    Public Enum StatusLicenseProduct

        ''' <summary>
        ''' Licencia activada.
        ''' </summary>
        Activated = 1

        ''' <summary>
        ''' Licencia próxima a vencer.
        ''' </summary>
        NearExpired = 2

        ''' <summary>
        ''' Licencia vencida.
        ''' </summary>
        Expired = 3
    End Enum

    ''' <summary>
    ''' Unlike StatusProcess, Updated (2) and UpdateAvailable (4) equal the image indexes their
    ''' items use.
    ''' </summary>
    Public Enum StatusProduct

        ''' <summary>
        ''' Actualizado.
        ''' </summary>
        Updated = 2

        ''' <summary>
        ''' Actualización disponible.
        ''' </summary>
        UpdateAvailable = 4

        ''' <summary>
        ''' Versión nueva por agregar: la misma celda que UpdateAvailable.
        ''' </summary>
        Add = UpdateAvailable
    End Enum
#End Region
End Class
End Namespace
