''' <summary>
''' The main window's key and menu actions: each opens the framework's screen, or runs the action,
''' that its name gives. The screens of menu permissions, DORVOVIK (users and positions), eBook,
''' schedule and ribbon configuration are not part of this suite; their actions say so.
''' </summary>
Public NotInheritable Class WelraviaTrigger

    ''' <summary>
    ''' The help centre the program's own messages send the user to.
    ''' </summary>
    Public Const DocumentationUrl As String = "http://soporte.example/hc/es/"

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Opens the program's documentation, in the help centre.
    ''' </summary>
    Public Shared Sub PerfomWelraviaDocumentationForm()
        Process.Start(DocumentationUrl)
    End Sub

    ''' <summary>
    ''' Backs up the open project's three databases, once the user confirms.
    ''' </summary>
    Public Shared Sub PerformBackupProject()
        If MessageBox.Show("¿Desea respaldar las bases de datos del proyecto?", LORVAVEX.EVRERA.GLOBAL.MDI_FORM_CAPTION, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            Call New LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer.CLS_Project().BackupProject(LORVAVEX.EVRERA.GLOBAL.CONFIG)
            MessageBox.Show("Se ha respaldado el proyecto.", LORVAVEX.EVRERA.GLOBAL.MDI_FORM_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' The client's configuration of the project (xESC320010).
    ''' </summary>
    Public Shared Sub PerfomWelraviaGeneralConfiguration()
        Using configurationForm As New LORVAVEX.MINETRA.WinForms.Welravia.Forms.xESC320010()
            configurationForm.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' The project selection of the main window (xESP110011), which opens the project chosen.
    ''' </summary>
    Public Shared Sub PerformProjectOrLicenseSelection()
        Dim main As MainForm = Application.OpenForms.OfType(Of MainForm)().FirstOrDefault()
        If main IsNot Nothing Then main.ExecuteProjectSwitchForm()
    End Sub

    ''' <summary>
    ''' The program's name and version, and who uses it on which project.
    ''' </summary>
    Public Shared Sub PerformAboutUs()
        Dim user As String = If(LORVAVEX.EVRERA.GLOBAL.gUsuario Is Nothing, String.Empty, LORVAVEX.EVRERA.GLOBAL.gUsuario.Nombre)
        Dim project As String = If(LORVAVEX.EVRERA.GLOBAL.CONFIG Is Nothing, String.Empty, LORVAVEX.EVRERA.GLOBAL.CONFIG.ProjectName)
        MessageBox.Show(String.Format("{0}{1}Versión {2}{1}{1}Usuario: {3}{1}Proyecto: {4}", My.Resources.RES_strings.MDI_FORM_CAPTION, Environment.NewLine, Application.ProductVersion, user, project),
                        "Acerca de Minetra Welravia 2.0", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Public Shared Sub PerformMenuPermitionForm()
        NotInThisSuite("de permisos del menú")
    End Sub

    Public Shared Sub PerformDORVOVIKForm()
        NotInThisSuite("de usuarios y puestos (DORVOVIK)")
    End Sub

    Public Shared Sub PerformeBookForm()
        NotInThisSuite("de configuración de eBook")
    End Sub

    Public Shared Sub PerformScheduleForm()
        NotInThisSuite("de agenda")
    End Sub

    Public Shared Sub PerformRibbonConfigurationForm()
        NotInThisSuite("de configuración del menú superior")
    End Sub

    Private Shared Sub NotInThisSuite(ByVal Screen As String)
        MessageBox.Show(String.Format("La pantalla {0} no está instalada.", Screen), LORVAVEX.EVRERA.GLOBAL.MDI_FORM_CAPTION, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

End Class
