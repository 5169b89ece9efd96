Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects

''' <summary>
''' Opens a training project: the projects the licence server (ProjectDBServer) gives for the open
''' licence are listed, and Abrir makes the selected one the open project (GLOBAL.CONFIG), marked
''' as training with the project left as the production project to go back to.
''' </summary>
Public Class TrainingForm

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The licence server the projects come from.
    ''' </summary>
    Public Property ProjectDBServer As LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer.CLS_LicenseServiceProxy

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
        Me.ProjectsListView.Columns.Add("Clave", 80)
        Me.ProjectsListView.Columns.Add("Proyecto", 270)
        Dim serial As String = If(LORVAVEX.EVRERA.GLOBAL.CONFIG Is Nothing, String.Empty, LORVAVEX.EVRERA.GLOBAL.CONFIG.LicenseSerial)
        For Each project As CLS_ProjectInfo In Me.ProjectDBServer.GetProjects(serial)
            Dim row As New ListViewItem(If(project.ProjectCode, String.Empty)) With {.Tag = project}
            row.SubItems.Add(If(project.ProjectName, String.Empty))
            Me.ProjectsListView.Items.Add(row)
        Next
        If Me.ProjectsListView.Items.Count = 0 Then
            MessageBox.Show("El servidor de licencias no tiene proyectos de entrenamiento para su licencia.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub AcceptButtonControl_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AcceptButtonControl.Click
        If Me.ProjectsListView.SelectedItems.Count = 0 Then
            MessageBox.Show("Seleccione el proyecto de entrenamiento.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
        Dim project As CLS_ProjectInfo = CType(Me.ProjectsListView.SelectedItems(0).Tag, CLS_ProjectInfo)
        Dim productionProject As Integer
        Integer.TryParse(If(LORVAVEX.EVRERA.GLOBAL.CONFIG Is Nothing, String.Empty, LORVAVEX.EVRERA.GLOBAL.CONFIG.ProjectCode), productionProject)
        Dim training As LORVAVEX.EVRERA.BusinessLayer.CLS_Config99 = New LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer.CLS_Project().GetConnectionStringsObject(project)
        Call New LORVAVEX.MINETRA.CoreFoundation.Welravia.BusinessLayer.CLS_ClientConfiguration() With {.ConnectionString = training.WelraviaConnectionString}.UpdateTrainingProject(productionProject)
        LORVAVEX.EVRERA.GLOBAL.CONFIG = training
        Me.DialogResult = DialogResult.OK
    End Sub

End Class
