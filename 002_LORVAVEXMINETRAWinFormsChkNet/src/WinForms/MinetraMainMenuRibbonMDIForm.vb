Namespace Global.LORVAVEX.MINETRA.WinForms
''' <summary>
''' Base of the programs' main windows: an MDI window with a ribbon and its application menu, the
''' CHK_NET tool bar on the right and a status bar with the window's name, the version, the user,
''' the project, the program message, a progress bar, the alerts button and the time.
''' </summary>
Public Class MinetraMainMenuRibbonMDIForm

    ''' <summary>
    ''' False while a handler runs, so that the events it sets off do not run their handlers again.
    ''' </summary>
    Protected bEnableEvents As Boolean = True

    ''' <summary>
    ''' Raised when the user clicks the alerts button of the status bar: the window shows its alerts.
    ''' </summary>
    Public Event ActivateControl As EventHandler

    ''' <summary>
    ''' The window's alerts panel; ActivateButtons shows the alerts button while it holds alerts
    ''' and is hidden.
    ''' </summary>
    Public Property AlertControl As LORVAVEX.MINETRA.WinForms.eBook.Controls.CTRL_Alertas

    Public Sub New()
        InitializeComponent()
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        Me.blblVersion.Caption = Me.ProductVersion
        Me.ShowActualTime()
        Me.ActualTimeTimer.Start()
        Me.RecognizeUser()
        MyBase.OnLoad(e)
    End Sub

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

    ''' <summary>
    ''' Shows the signed-in user and the open project in the status bar.
    ''' </summary>
    Public Sub RecognizeUser()
        Dim user = LORVAVEX.EVRERA.GLOBAL.gUsuario
        Me.blblUsuario.Caption = If(user Is Nothing, String.Empty, String.Format("{0} ({1})", user.Nombre, user.Login))
        Dim config = LORVAVEX.EVRERA.GLOBAL.CONFIG
        Me.blblProyecto.Caption = If(config Is Nothing, String.Empty, config.ProjectName)
    End Sub

    ''' <summary>
    ''' Takes up the project configuration now in GLOBAL.CONFIG: its connection strings become the
    ''' ones the data layers use, and the status bar and the centre image follow it.
    ''' </summary>
    Public Sub ReloadConfiguration()
        Dim config = LORVAVEX.EVRERA.GLOBAL.CONFIG
        If config IsNot Nothing Then
            config.CONN_STRING_SIST = config.WelraviaConnectionString
            config.CONN_STRING_PASS = config.PassConnectionString
            config.CONN_STRING_BOOK = config.SystemConnectionString
        End If
        Me.RecognizeUser()
        Me.GetCenterPanelImage()
    End Sub

    ''' <summary>
    ''' Puts the client's image (Config99 of the project) in the middle of the window; without one
    ''' the window keeps its own.
    ''' </summary>
    Protected Overridable Sub GetCenterPanelImage()
        Dim info = New LORVAVEX.MINETRA.CoreFoundation.Welravia.BusinessLayer.CLS_ClientConfiguration().GetConfig()
        If info IsNot Nothing AndAlso info.Image IsNot Nothing AndAlso info.Image.Length > 0 Then
            Using stream As New IO.MemoryStream(info.Image)
                Me.BackgroundImage = New Bitmap(Image.FromStream(stream))
            End Using
            Me.BackgroundImageLayout = ImageLayout.Stretch
        End If
    End Sub

    ''' <summary>
    ''' The version of a program or library in the program's folder (or at the given path), or
    ''' String.Empty when the file is not there.
    ''' </summary>
    Public Function GetAssemblyVersion(ByVal FileName As String) As String
        If String.IsNullOrWhiteSpace(FileName) Then Return String.Empty
        Dim path As String = If(IO.Path.IsPathRooted(FileName), FileName, IO.Path.Combine(Application.StartupPath, FileName))
        If Not IO.File.Exists(path) Then Return String.Empty
        Try
            Return Reflection.AssemblyName.GetAssemblyName(path).Version.ToString()
        Catch ex As BadImageFormatException
            Return If(FileVersionInfo.GetVersionInfo(path).FileVersion, String.Empty)
        End Try
    End Function

    ''' <summary>
    ''' After the alerts panel has acted: the alerts button shows while the panel is hidden and
    ''' still holds alerts, and the panel goes away once it holds none.
    ''' </summary>
    Public Sub ActivateButtons()
        If Me.AlertControl Is Nothing Then Return
        Dim pending As Boolean = Me.AlertControl.Alertas IsNot Nothing AndAlso Me.AlertControl.Alertas.Count > 0
        If Not pending Then
            Me.AlertControl.controlIsVisible = False
            Me.AlertControl.Visible = False
        End If
        Me.AlertBarStaticItem.Visibility = If(pending AndAlso Not Me.AlertControl.controlIsVisible, DevExpress.XtraBars.BarItemVisibility.Always, DevExpress.XtraBars.BarItemVisibility.Never)
    End Sub

    Private Sub AlertBarStaticItem_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles AlertBarStaticItem.ItemClick
        RaiseEvent ActivateControl(Me, EventArgs.Empty)
    End Sub

    Private Sub ActualTimeTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles ActualTimeTimer.Tick
        Me.ShowActualTime()
    End Sub

    Private Sub ShowActualTime()
        Me.ActualTimeBarStaticItem.Caption = DateTime.Now.ToString("HH:mm")
    End Sub

End Class
End Namespace
