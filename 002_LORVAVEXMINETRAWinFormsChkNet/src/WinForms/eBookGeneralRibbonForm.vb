Namespace Global.LORVAVEX.MINETRA.WinForms
''' <summary>
''' Base of the eBook and CHK_NET windows: a ribbon at the top, the window's controls in ClientPanel
''' and a status bar with the window's name, the signed-in user, the version, the program message
''' and a progress bar. F1 opens the page named by UrlDocumentation.
''' </summary>
Public Class eBookGeneralRibbonForm

    ''' <summary>
    ''' False while a handler runs, so that the events it sets off do not run their handlers again.
    ''' </summary>
    Protected bEnableEvents As Boolean = True

    ''' <summary>
    ''' True until the first Load has done the window's one-time set-up.
    ''' </summary>
    Protected bStart As Boolean = True

    Public Sub New()
        InitializeComponent()
    End Sub

#Region "Datos del formulario"

    ''' <summary>
    ''' The window's help page: an address (http://...) or a path under the program's folder.
    ''' </summary>
    Public Property UrlDocumentation As String = String.Empty
    Public Property DescripcionFormulario As String = String.Empty
    Public Property FechaCreacionFormulario As Date
    Public Property FechaModificacionFormulario As Date
    Public Property ProgramadorAutor As String = String.Empty
    Public Property ProgramadorUltimaModificación As String = String.Empty

#End Region

    ''' <summary>
    ''' Shows the message in the status bar at once, also while the caller keeps the window busy.
    ''' </summary>
    Public Sub SetProgramMessage(ByVal Message As String)
        If Me.InvokeRequired Then
            Me.Invoke(New Action(Of String)(AddressOf SetProgramMessage), Message)
            Return
        End If
        Me.ProgramMessageBarStaticItem.Caption = If(Message, String.Empty)
        Me.RibbonStatusBar.Refresh()
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        Me.FormNameBarStaticItem.Caption = Me.Name
        Me.UserNameBarStaticItem.Caption = If(LORVAVEX.EVRERA.GLOBAL.gUsuario Is Nothing, String.Empty, LORVAVEX.EVRERA.GLOBAL.gUsuario.Login)
        Me.VersionBarStaticItem.Caption = Me.ProductVersion
        MyBase.OnLoad(e)
    End Sub

    Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
        MyBase.OnKeyDown(e)
        If e.KeyCode = Keys.F1 AndAlso Not e.Handled Then
            e.Handled = True
            Me.ShowDocumentation()
        End If
    End Sub

    ''' <summary>
    ''' Opens UrlDocumentation: an absolute address as it is, anything else as a file under the
    ''' program's folder; says so when the window has no page or the file is missing.
    ''' </summary>
    Protected Sub ShowDocumentation()
        If String.IsNullOrWhiteSpace(Me.UrlDocumentation) Then
            MessageBox.Show("Esta pantalla no tiene documentación.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
        Dim address As Uri = Nothing
        If Uri.TryCreate(Me.UrlDocumentation, UriKind.Absolute, address) AndAlso Not address.IsFile Then
            Process.Start(address.AbsoluteUri)
            Return
        End If
        Dim page As String = IO.Path.Combine(Application.StartupPath, Me.UrlDocumentation.Replace("\"c, IO.Path.DirectorySeparatorChar).Replace("/"c, IO.Path.DirectorySeparatorChar))
        If IO.File.Exists(page) Then
            Process.Start(page)
        Else
            MessageBox.Show(String.Format("No se encontró la documentación de esta pantalla: {0}", page), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

End Class
End Namespace
