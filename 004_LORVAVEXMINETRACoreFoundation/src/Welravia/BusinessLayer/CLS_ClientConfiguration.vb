Imports LORVAVEX.MINETRA.CoreFoundation.Welravia.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.Welravia.DataLayer
Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.BusinessLayer
Imports System
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO
Namespace Welravia.BusinessLayer
    ''' <summary>
    ''' Classe que controla o acesso aos dados da tabela Config99
    ''' </summary>
    ''' <remarks></remarks>
    Public Class CLS_ClientConfiguration

        ''' <summary>
        ''' Each instance owns its own data-layer object. The connection string set here applies
        ''' only to that object.
        ''' </summary>
        Private _CLS_CONFIG99 As New Welravia.DataLayer.CLS_CONFIG99

        ''' <summary>
        ''' Propriedade ConnectionString
        ''' </summary>
        Public Property ConnectionString As String
            Get
                Return _CLS_CONFIG99.ConnectionString
            End Get
            Set(ByVal value As String)
                _CLS_CONFIG99.ConnectionString = value
            End Set
        End Property


        ''' <summary>
        ''' Retorna informações do primeiro registro da tabela
        ''' </summary>
        ''' <returns></returns>
        Public Function GetConfig() As CLS_WelraviaConfigurationInfo
            ' The global flag chooses which database the configuration is read from.
            If ([GLOBAL].LoadFromDbMinetra) Then
                'load data configuration from dbminetra database
                Return _CLS_CONFIG99.GetConfigDbMinetra()
            Else
                Return _CLS_CONFIG99.GetConfig()
            End If

        End Function


        ''' <summary>
        ''' Retorna informações do primeiro registro da tabela
        ''' </summary>
        ''' <returns></returns>
        Public Function GetConfig(ByVal UserName As String) As CLS_WelraviaConfigurationInfo
            Return _CLS_CONFIG99.GetConfig(UserName)
        End Function

        ''' <summary>
        ''' salvar configuração
        ''' </summary>
        ''' <param name="ConfigInfo"></param>
        ''' <returns></returns>
        Public Function Save(ByVal ConfigInfo As CLS_WelraviaConfigurationInfo) As Integer
            ' Id 0 marks a record that was never stored, so it is inserted. Any other Id updates
            ' the existing row.
            If ConfigInfo.Id = 0 Then
                Return _CLS_CONFIG99.Insert(ConfigInfo)
            Else
                Return _CLS_CONFIG99.Update(ConfigInfo)
            End If
        End Function

        ''' <summary>
        ''' Remove a imagem da tabela de configuração
        ''' </summary>
        ''' <returns></returns>
        Public Function ClearImage() As Integer
            Try
                Dim ConfigData As CLS_WelraviaConfigurationInfo = _CLS_CONFIG99.GetConfig(String.Empty)
                If Not ConfigData Is Nothing Then
                    'remove referencia ao arquivo da imagem e exclui a imagem da tabela de configuração
                    If ConfigData.Id > 0 Then
                        ' An empty array is stored rather than Nothing. The later readers treat a
                        ' zero-length image as having no data.
                        Dim EmptyImage As Byte() = New Byte() {}
                        ConfigData.Image = EmptyImage
                        ' "ImageLoad.jpg" is the marker that GetPublishedImageName treats as "use
                        ' the default image", so clearing must set exactly this name.
                        ConfigData.ImageName = "ImageLoad.jpg"
                        _CLS_CONFIG99.Update(ConfigData)
                    End If
                End If
                ' The result is 0 whether or not a row was updated.
                Return 0
            Catch ex As Exception
                Console.WriteLine(String.Format("Erro em CLientConfiguration.ClearImage. {0}", ex.Message))
                Throw ex
            End Try
        End Function


        ''' <summary>
        ''' Retornar o nome da imagem de configuração publicada no diretório de instalação.
        ''' </summary>
        ''' <returns></returns>
        Public Function GetPublishedImageName(ByVal ConfigInfo As CLS_WelraviaConfigurationInfo) As String
            'The ImageName property is a path like "C:\...\bin\Debug\ImageLoad.JPG"
            'Depending on the client computer the path could differ, so we have to extract only the file name "ImageLoad.JPG" in this
            'development time the path is attached to the bin folder where the compiled program is running
            Dim _ImageName As String = "ImageLoad.jpg"
            Try
                If Not ConfigInfo Is Nothing Then
                    ' The comparison ignores case, so "IMAGELOAD.JPG" also counts as the default
                    ' image.
                    If String.Compare(ConfigInfo.ImageName, "ImageLoad.jpg", True) <> 0 Then
                        Dim ImageFileName As String

                        ImageFileName = ConfigInfo.ImageName

                        If System.IO.File.Exists(ImageFileName) Then

                            _ImageName = ConfigInfo.ImageName

                        Else

                            Dim ImagePath As String
                            ' Only the part after the last backslash is kept and joined to the
                            ' current directory, so a path stored on another computer still
                            ' resolves here. For example, "D:\pics\bg.png" becomes "<current
                            ' dir>\bg.png". With no backslash, LastIndexOf gives -1, so the whole
                            ' name is kept.
                            ImagePath = Path.Combine(Environment.CurrentDirectory, ImageFileName.Substring(ImageFileName.LastIndexOf("\") + 1))
                            If System.IO.File.Exists(ImagePath) Then
                                _ImageName = ImagePath
                            Else
                                ' When the file is on neither path, it is rebuilt from the
                                ' database bytes. If those are Nothing or empty, no file is
                                ' written and the bare default name is returned.
                                Dim _image As Byte() = _CLS_CONFIG99.GetImageData
                                If Not _image Is Nothing Then
                                    If _image.Length > 0 Then
                                        CLS_FileAccess.WriteFile(ImagePath, _image)
                                        _ImageName = ImagePath
                                    End If
                                End If
                            End If

                        End If
                    Else
                        ' The bare name resolves against the current directory. A missing default
                        ' file is recreated from the embedded resource as a JPEG.
                        If Not System.IO.File.Exists(_ImageName) Then
                            'If the file is not present we create a file from the default image
                            Dim ImagePath As String
                            ImagePath = Path.Combine(Environment.CurrentDirectory, _ImageName)

                            Dim DefaultImage As Byte() = CLS_Image.ConvertImageToByteArray(CType(Res.getImageLoad(), Image), ImageFormat.Jpeg)
                            CLS_FileAccess.WriteFile(ImagePath, DefaultImage)

                            _ImageName = ImagePath
                        End If
                    End If
                Else
                    Throw New Exception("Objeto nulo")
                End If
            Catch ex As Exception
                Console.WriteLine(String.Format("Erro em CLientConfiguration.GetPublishedImageName. {0}", ex.Message))
                Throw ex
            End Try
            ' Three results are possible: the stored full path, a path in the current directory,
            ' or the bare "ImageLoad.jpg".
            Return _ImageName

        End Function

        ''' <summary>
        ''' Instalar ou atualizar imagem de background
        ''' </summary>
        ''' <param name="ImageFullPath">caminho completo da imagem retornado de dialog.ShowDialog</param>
        ''' <returns>true se a imagem for instalada corretamente</returns>
        Public Function InstallBackgroundImage(ByVal ImageFullPath As String) As Boolean
            Try
                ' A missing file returns False without reading or changing the record.
                If System.IO.File.Exists(ImageFullPath) Then
                    Dim ConfigData As CLS_WelraviaConfigurationInfo = _CLS_CONFIG99.GetConfig(String.Empty)
                    ' A missing record or an Id of 0 throws here. The catch below rethrows a plain
                    ' Exception that keeps only the message.
                    If Not ConfigData Is Nothing AndAlso ConfigData.Id > 0 Then
                        Dim Filename As String = GetPublishedImageName(ConfigData)
                        ' Installation goes ahead only while the published name still contains the
                        ' default name. Once a custom image is stored and its file is found, this
                        ' test fails and the method returns False without saving, until ClearImage
                        ' restores the default name.
                        If InStr(Filename, "ImageLoad.jpg") > 0 Then

                            'the image is installed in the default image folder

                            'ler o arquivo de imagem e salvá-lo no campo Image
                            Dim img() As Byte = CLS_FileAccess.GetFileAsByteArray(ImageFullPath)
                            ConfigData.Image = img
                            ConfigData.ImageName = ImageFullPath
                            ' Id is above zero at this point, so Save always takes the Update
                            ' path.
                            Save(ConfigData)
                            Return True
                        End If
                    Else
                        Throw New Exception("O registro de configuração não pode ser encontrado.")
                    End If
                End If
            Catch ex As Exception
                Dim r As String = String.Format("Erro em InstallBackground. Erro: {0}", ex.Message)
                Console.WriteLine(r)
                Throw New Exception(r)
            End Try
            Return False
        End Function


        ''' <summary>
        ''' This overload does not check that ImagePath exists. The path is stored as given, next to
        ''' the supplied bytes.
        ''' </summary>
        Public Function InstallBackgroundImage(ByVal ImageBytes As Byte(), ByVal ImagePath As String) As Boolean
            Try

                Dim ConfigData As CLS_WelraviaConfigurationInfo = _CLS_CONFIG99.GetConfig(String.Empty)

                If Not ConfigData Is Nothing AndAlso ConfigData.Id > 0 Then
                    Dim Filename As String = GetPublishedImageName(ConfigData)
                    If InStr(Filename, "ImageLoad.jpg") > 0 Then

                        'the image is installed in the default image folder

                        ConfigData.Image = ImageBytes
                        ConfigData.ImageName = ImagePath
                        Save(ConfigData)
                        Return True
                    End If
                Else
                    Throw New Exception("O registro de configuração não pode ser encontrado.")
                End If
            Catch ex As Exception
                Dim r As String = String.Format("Erro em InstallBackground. Erro: {0}", ex.Message)
                Console.WriteLine(r)
                Throw New Exception(r)
            End Try
            ' Nothing converted to Boolean is False.
            Return Nothing
        End Function


        ''' <summary>
        ''' Remove o logotipo da tabela de configuração
        ''' </summary>
        ''' <returns></returns>
        Public Function ClearLogoImage() As Integer
            Try
                Dim ConfigData As CLS_WelraviaConfigurationInfo = _CLS_CONFIG99.GetConfig(String.Empty)
                If Not ConfigData Is Nothing Then
                    'remove referencia ao arquivo da imagem e exclui a imagem da tabela de configuração
                    If ConfigData.Id > 0 Then
                        Dim EmptyImage As Byte() = New Byte() {}
                        ConfigData.LogoFileData = EmptyImage
                        ' "LogoLogic" is the marker that GetPublishedLogoImageName and
                        ' InstallLogoImage test for, so clearing must set exactly this name.
                        ConfigData.LogoFileName = "LogoLogic"
                        _CLS_CONFIG99.Update(ConfigData)
                    End If
                End If
                Return 0
            Catch ex As Exception
                Console.WriteLine(String.Format("Erro em CLientConfiguration.ClearLogoImage. {0}", ex.Message))
                Throw ex
            End Try
        End Function

        ''' <summary>
        ''' Retornar o nome da imagem de configuração publicada no diretório de instalação.
        ''' </summary>
        ''' <returns></returns>
        Public Function GetPublishedLogoImageName(ByVal ConfigInfo As CLS_WelraviaConfigurationInfo) As String
            'The LogoImageName property is a path like "C:\...\bin\Debug\130.jpg"
            'Depending on the client computer the path could differ, so we have to extract only the file name "130.jpg" in this
            'development time the path is attached to the bin folder where the compiled program is running
            Dim _ImageName As String = "LogoLogic"
            Try
                If Not ConfigInfo Is Nothing Then
                    ' Unlike the background image, the logo has no current-directory fallback. A
                    ' missing file is rewritten at the full stored path.
                    If String.Compare(ConfigInfo.LogoFileName, "LogoLogic", True) <> 0 Then
                        'a impressão de relatórios associada ao registro de configuração 
                        'não coincide com o ultimo registro de configuração, simplesmente 
                        ' é necessário regerar a imagem do logotipo no documento

                        Dim Filename As String = ConfigInfo.LogoFileName

                        If System.IO.File.Exists(Filename) Then

                            _ImageName = ConfigInfo.LogoFileName

                        Else

                            'If the file is not present we create a file from the database with bank image
                            Dim _image As Byte() = _CLS_CONFIG99.GetLogoFileData

                            If Not _image Is Nothing Then
                                If _image.Length > 0 Then
                                    CLS_FileAccess.WriteFile(Filename, _image)
                                    _ImageName = ConfigInfo.LogoFileName
                                End If
                            End If

                        End If

                    End If
                Else
                    Throw New Exception("Objeto nulo")
                End If
            Catch ex As Exception
                Console.WriteLine(String.Format("Erro em CLientConfiguration.GetPublishedLogoImageName. {0}", ex.Message))
                Throw ex
            End Try
            ' For the "LogoLogic" marker no file is created. The caller receives the bare marker
            ' name.
            Return _ImageName

        End Function

        ''' <summary>
        ''' Propriedade LogoFileData
        ''' </summary>
        Public Function GetLogoFileData() As Byte()
            Return _CLS_CONFIG99.GetLogoFileData()
        End Function

        ''' <summary>
        ''' Instalar ou atualizar o logotipo
        ''' </summary>
        ''' <param name="LogoFullPath">caminho completo da imagem retornado de dialog.ShowDialog</param>
        ''' <returns>true se a imagem for instalada corretamente</returns>
        Public Function InstallLogoImage(ByVal LogoFullPath As String) As Boolean
            Try
                If System.IO.File.Exists(LogoFullPath) Then
                    Dim ConfigData As CLS_WelraviaConfigurationInfo = _CLS_CONFIG99.GetConfig(String.Empty)
                    If Not ConfigData Is Nothing AndAlso ConfigData.Id > 0 Then
                        Dim Filename As String = GetPublishedLogoImageName(ConfigData)
                        ' As with the background, the logo is stored only while the published name
                        ' still contains "LogoLogic". A logo that is already published makes this
                        ' return False until ClearLogoImage runs.
                        If InStr(Filename, "LogoLogic") > 0 Then
                            'the logo is installed in the default image folder

                            'ler o arquivo de imagem e salvá-lo no campo Image
                            Dim img() As Byte = CLS_FileAccess.GetFileAsByteArray(LogoFullPath)
                            ConfigData.LogoFileData = img
                            ConfigData.LogoFileName = LogoFullPath
                            Save(ConfigData)
                            Return True
                        End If
                    Else
                        Throw New Exception("O registro de configuração não pode ser encontrado.")
                    End If
                End If
            Catch ex As Exception
                Dim r As String = String.Format("Erro em CLientConfiguration.InstallLogoImage. Erro: {0}", ex.Message)
                Console.WriteLine(r)
                Throw New Exception(r)
            End Try
            Return False
        End Function

        ''' <summary>
        ''' Atualizar coluna Use_training_project See DBO:Config99
        ''' </summary>
        ''' <param name="LastProductionProjectId"></param>
        ''' <returns></returns>
        Public Function UpdateTrainingProject(ByVal LastProductionProjectId As Integer) As Boolean
            Return _CLS_CONFIG99.UpdateTrainingProject(LastProductionProjectId)
        End Function
        ''' <summary>
        ''' Obter o campo Use_training_project da database config99
        ''' </summary>
        ''' <returns></returns>
        Public Function GetOptionType() As Integer
            Return _CLS_CONFIG99.GetOptionType()
        End Function

        ''' <summary>
        ''' Atualizar o campo Existing_Account_Option da tabela config99
        ''' </summary>
        ''' <returns></returns>
        Public Function UpdateOptionTypeId() As Integer
            Return _CLS_CONFIG99.UpdateOptionTypeId()
        End Function
    End Class
End Namespace
