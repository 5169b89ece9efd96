Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer

Namespace Forms
''' <summary>
''' Creates a project of the licence with CreateProjectXtraUserControl: its databases, its entry
''' with the licence service and, on a local SQL Server Express, its satellite registration.
''' </summary>
Public Class xCNC230010

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Like the proxy below, the licence is kept in the project control; Load and Accept read it
    ''' back from there.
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

    Private Sub xCNC230010_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        If bStart Then
            bStart = False
            FormNameBarStaticItem.Caption = Name
            With Me.CreateProjectXtraUserControl1
                ' Unlike the copy and properties forms, the user may choose whether databases are
                ' created, starting from creation on.
                .AllowSelectDatabaseCreation = True
                .CreateDatabases = True
                ' Names are suggested only when the licence carries a serial key; otherwise the
                ' fields are left for the user to fill.
                If Me.LicenseInfo IsNot Nothing AndAlso Not String.IsNullOrEmpty(Me.LicenseInfo.SerialKey) Then
                    .SuggestDatabaseNames(Me.LicenseInfo.SerialKey)
                End If
            End With
        End If
    End Sub

    Private Sub AcceptSimpleButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AcceptSimpleButton.Click
        ' Clearing bEnableEvents makes repeated clicks do nothing until the Finally resets it.
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                ' A missing licence or proxy is reported through the Catch below, with no call to
                ' the licence service.
                If Me.LicenseInfo Is Nothing OrElse Me.LicenseServiceProxy Is Nothing Then Throw New Exception("La licencia no está disponible")

                ' The licence decides whether one more project may be created, whoever opened
                ' this form.
                If Not Me.LicenseServiceProxy.CanCreateNewProject(Me.LicenseInfo.SerialKey) Then
                    MessageBox.Show("Ha alcanzado el máximo de Proyectos posibles para su licencia actual!", "Creación de Proyecto", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If

                SetProgramMessage("Creando el proyecto...")
                ' When CreateProject returns False, no message is shown here and the form stays
                ' open.
                If Me.CreateProjectXtraUserControl1.CreateProject() Then
                    MessageBox.Show("Proyecto creado exitosamente.", "Creación de Proyecto", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Me.DialogResult = DialogResult.OK
                    Me.Close()
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message, "Creación de Proyecto", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Finally
                ' These steps also run after the Exit Sub at the project limit, since it sits
                ' inside the Try.
                SetProgramMessage(String.Empty)
                Me.Cursor = Cursors.Default
                bEnableEvents = True
            End Try
        End If
    End Sub

End Class
End Namespace
