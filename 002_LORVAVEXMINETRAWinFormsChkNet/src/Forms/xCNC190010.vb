Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer

Namespace Forms
''' <summary>
''' Properties of a project: its name, code, server and databases, shown in
''' CreateProjectXtraUserControl. Opened read-only from the project manager (xCNC180010).
''' </summary>
Public Class xCNC190010

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Property ProjectInfo As CLS_ProjectInfo

    Public Property [ReadOnly] As Boolean = True

    ''' <summary>
    ''' The getter and setter only pass through to the project control, so the proxy lives there and
    ''' the form keeps no copy of its own.
    ''' </summary>
    Public Property LicenseServiceProxy As CLS_LicenseServiceProxy
        Get
            Return Me.CreateProjectXtraUserControl1.LicenseServiceProxy
        End Get
        Set(ByVal value As CLS_LicenseServiceProxy)
            Me.CreateProjectXtraUserControl1.LicenseServiceProxy = value
        End Set
    End Property

    Private Sub xCNC190010_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ' The setup runs only while bStart is True, and the flag is cleared first, so a later Load
        ' does not bind the control a second time.
        If bStart Then
            bStart = False
            FormNameBarStaticItem.Caption = Name
            Try
                ' This throw is caught just below, so a missing project shows a message and the
                ' form stays open with the control unbound.
                If Me.ProjectInfo Is Nothing Then Throw New Exception("No se especificó el proyecto")

                Me.Text = String.Format("Propiedades del Proyecto - {0}", Me.ProjectInfo.ConfigurationName)
                With Me.CreateProjectXtraUserControl1
                    ' The project exists, so none of its databases is to be created.
                    .AllowSelectDatabaseCreation = False
                    .CreateDatabases = False
                    .ProjectInfo = Me.ProjectInfo
                    .BindControls()
                    ' ReadOnly is applied after BindControls, and only during this first Load, so
                    ' changing the form's ReadOnly after loading does not reach the control.
                    .ReadOnly = Me.ReadOnly
                End With
            Catch ex As Exception
                MessageBox.Show(String.Format("No se pudieron mostrar las propiedades del proyecto. {0}", ex.Message), "Propiedades del Proyecto", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try
        End If
    End Sub

End Class
End Namespace
