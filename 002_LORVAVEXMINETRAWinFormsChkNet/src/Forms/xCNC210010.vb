Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer

Namespace Forms
''' <summary>
''' Copies a project (SourceProjectInfo) into new databases of the licence with
''' CreateProjectXtraUserControl. The caller fills the default server and the suggested database
''' names before showing it.
''' </summary>
Public Class xCNC210010

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Accept refuses to copy while this is Nothing; at load, a Nothing value only leaves the
    ''' source label as designed.
    ''' </summary>
    Public Property SourceProjectInfo As CLS_ProjectInfo

    ''' <summary>
    ''' The licence is stored in the project control, and SuggestDatabaseNames and the Accept checks
    ''' read it back through this getter.
    ''' </summary>
    Public Property LicenseInfo As CLS_LicenseInfo
        Get
            Return Me.CreateProjectXtraUserControl1.LicenseInfo
        End Get
        Set(ByVal value As CLS_LicenseInfo)
            Me.CreateProjectXtraUserControl1.LicenseInfo = value
        End Set
    End Property

    Public Property LicenseServiceProxy As CLS_LicenseServiceProxy
        Get
            Return Me.CreateProjectXtraUserControl1.LicenseServiceProxy
        End Get
        Set(ByVal value As CLS_LicenseServiceProxy)
            Me.CreateProjectXtraUserControl1.LicenseServiceProxy = value
        End Set
    End Property

    ''' <summary>
    ''' Server, user and password of the licence's database server for the copy.
    ''' </summary>
    Public Function GetNewProjectDefaultDatabase() As Boolean
        ' The result comes straight from the project control, so a False return means the control
        ' could not fill the default database server.
        Return Me.CreateProjectXtraUserControl1.GetNewProjectDefaultDatabase()
    End Function

    ''' <summary>
    ''' New database names for the copy, from the licence's serial key.
    ''' </summary>
    Public Sub SuggestDatabaseNames()
        ' Without a licence nothing is suggested, and the name fields keep whatever they already
        ' hold.
        If Me.LicenseInfo IsNot Nothing Then Me.CreateProjectXtraUserControl1.SuggestDatabaseNames(Me.LicenseInfo.SerialKey)
    End Sub

    Private Sub xCNC210010_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ' bStart is cleared on the first Load, so the control settings below are applied once.
        If bStart Then
            bStart = False
            FormNameBarStaticItem.Caption = Name
            With Me.CreateProjectXtraUserControl1
                ' A copy goes into new databases, so creation is forced on and the user gets no
                ' choice to turn it off.
                .AllowSelectDatabaseCreation = False
                .CreateDatabases = True
            End With
            If Me.SourceProjectInfo IsNot Nothing Then
                Me.SourceLabelControl.Text = String.Format("Copia del proyecto: {0}", Me.SourceProjectInfo.ConfigurationName)
            End If
        End If
    End Sub

    Private Sub AcceptSimpleButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AcceptSimpleButton.Click
        ' bEnableEvents is cleared while the copy runs, so further clicks are ignored; the Finally
        ' sets it back even after the Exit Sub at the project limit, because an Exit Sub inside
        ' Try still runs Finally.
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                ' Both checks throw into the Catch below, which shows the exception text as the
                ' message.
                If Me.SourceProjectInfo Is Nothing Then Throw New Exception("No se especificó el proyecto a copiar")
                If Me.LicenseInfo Is Nothing OrElse Me.LicenseServiceProxy Is Nothing Then Throw New Exception("La licencia no está disponible")

                ' A copy is one more project of the licence.
                If Not Me.LicenseServiceProxy.CanCreateNewProject(Me.LicenseInfo.SerialKey) Then
                    MessageBox.Show("Ha alcanzado el máximo de Proyectos posibles para su licencia actual!", "Copia de Proyecto", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If

                SetProgramMessage("Copiando el proyecto...")
                ' Only a result greater than zero counts as a copy; zero or a negative value shows
                ' the failure message and keeps the form open for another try.
                If Me.CreateProjectXtraUserControl1.CopyProject(Me.SourceProjectInfo) > 0 Then
                    MessageBox.Show("Proyecto copiado exitosamente.", "Copia de Proyecto", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ' DialogResult is set before Close so the caller sees OK only after a
                    ' successful copy.
                    Me.DialogResult = DialogResult.OK
                    Me.Close()
                Else
                    MessageBox.Show("No se pudo copiar el proyecto.", "Copia de Proyecto", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message, "Copia de Proyecto", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Finally
                SetProgramMessage(String.Empty)
                Me.Cursor = Cursors.Default
                bEnableEvents = True
            End Try
        End If
    End Sub

End Class
End Namespace
