Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.DORVOVIK.EntityObjects

Namespace Forms
''' <summary>
''' Blocks and unblocks the users of the licence's projects. A user is blocked when none of his
''' group memberships (CG_USUARIOS_GRUPO) is active, so he can sign in to no group of the project.
''' </summary>
Public Class xCNC260010

    ''' <summary>
    ''' Lists the licence's projects from the licence service, then loads the users of the project
    ''' picked in the grid and blocks or unblocks one by rewriting the status of all his group
    ''' memberships. Picking a project stores its connection string in _ConnectionString, which both
    ''' LoadUsers and SetFocusedUserStatus read, so a status change can only run once a project has
    ''' been picked. bEnableEvents keeps the user loading and the status change from starting while
    ''' either one is running. Failures are shown in a message box and do not leave the handlers.
    ''' </summary>
    Private _ConnectionString As String

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Property LicenseInfo As CLS_LicenseInfo

    Public Property LicenseServiceProxy As CLS_LicenseServiceProxy

    Private Sub xCNC260010_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ' bStart is cleared first so the project list is fetched only on the first Load, not on
        ' later ones.
        If bStart Then
            bStart = False
            FormNameBarStaticItem.Caption = Name
            Me.Cursor = Cursors.WaitCursor
            Try
                ' A missing licence or proxy goes through the same Catch as a service failure, and
                ' the project grid stays empty.
                If Me.LicenseInfo Is Nothing OrElse Me.LicenseServiceProxy Is Nothing Then Throw New Exception("La licencia no está disponible")
                SetProgramMessage("Cargando los proyectos de la licencia...")
                Me.ProjectsGridControl.DataSource = Me.LicenseServiceProxy.GetProjects(Me.LicenseInfo.SerialKey)
            Catch ex As Exception
                MessageBox.Show(ex.Message, "Bloqueo de Usuarios", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Finally
                SetProgramMessage(String.Empty)
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    Private Sub UsersSimpleButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles UsersSimpleButton.Click, ProjectsGridView.DoubleClick
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                Dim project = TryCast(Me.ProjectsGridView.GetFocusedRow(), CLS_ProjectInfo)
                ' With no focused project the Finally block still runs, so the cursor and
                ' bEnableEvents are restored.
                If project Is Nothing Then Exit Sub
                SetProgramMessage("Cargando los usuarios del proyecto...")
                ' Every later load and status update of this form uses the connection string kept
                ' here, until another project is picked.
                Me._ConnectionString = New CLS_Project().GetConnectionStringsObject(project).PassConnectionString
                Me.LoadUsers()
            Catch ex As Exception
                MessageBox.Show(String.Format("No se pudieron cargar los usuarios del proyecto. {0}", ex.Message), "Bloqueo de Usuarios", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Finally
                SetProgramMessage(String.Empty)
                Me.Cursor = Cursors.Default
                bEnableEvents = True
            End Try
        End If
    End Sub

    Private Sub BlockSimpleButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BlockSimpleButton.Click
        Me.SetFocusedUserStatus(CLS_RelGroupUserInfo.eStatus.Inactive)
    End Sub

    Private Sub UnblockSimpleButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles UnblockSimpleButton.Click
        Me.SetFocusedUserStatus(CLS_RelGroupUserInfo.eStatus.Active)
    End Sub

    ''' <summary>
    ''' The users of the project, each with whether he is blocked.
    ''' </summary>
    Private Sub LoadUsers()
        ' A new table is built on each call, so reloading after a status change replaces the grid
        ' contents instead of adding rows.
        Dim users As New DataTable("Users")
        users.Columns.Add("Id", GetType(Integer))
        users.Columns.Add("Initials", GetType(String))
        users.Columns.Add("Name", GetType(String))
        users.Columns.Add("Login", GetType(String))
        users.Columns.Add("Bloqueado", GetType(Boolean))

        Dim userBAL As New CoreFoundation.DORVOVIK.BusinessLayer.CLS_User(Me._ConnectionString)
        For Each user As CLS_UserInfo In userBAL.FindBy(New CLS_UserInfo)
            ' Bloqueado is worked out here, not stored: it is True when GetGroupsForUser returns
            ' zero groups. This runs one extra query for each user.
            users.Rows.Add(user.Id, user.Initials, user.Name, user.Login, userBAL.GetGroupsForUser(user.Id).Count = 0)
        Next
        Me.UsersGridControl.DataSource = users
    End Sub

    ''' <summary>
    ''' Sets every group membership of the focused user to status and shows the users again.
    ''' </summary>
    Private Sub SetFocusedUserStatus(ByVal status As CLS_RelGroupUserInfo.eStatus)
        ' This shares bEnableEvents with the user loading, so a status change cannot start while
        ' users are loading, and two status changes cannot overlap.
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                ' The Id is read from the DataRow that LoadUsers built, not from a grid cell.
                Dim row As DataRow = Me.UsersGridView.GetDataRow(Me.UsersGridView.FocusedRowHandle)
                ' If no user is focused or no project has been picked yet, the method ends here,
                ' and Finally still restores the cursor and events.
                If row Is Nothing OrElse String.IsNullOrEmpty(Me._ConnectionString) Then Exit Sub
                ' One statement updates every CG_USUARIOS_GRUPO row of the user, so all his
                ' memberships get the same status. The enum is sent as its integer value.
                SqlHelper.ExecuteNonQuery("UPDATE CG_USUARIOS_GRUPO SET Status = @Status WHERE User_Id = @User_Id", Me._ConnectionString,
                                          New SqlParameter("@Status", CInt(status)), New SqlParameter("@User_Id", CInt(row("Id"))))
                ' The reload recomputes Bloqueado for every user, so the grid reflects the change
                ' that was just written.
                Me.LoadUsers()
            Catch ex As Exception
                MessageBox.Show(String.Format("No se pudo cambiar el bloqueo del usuario. {0}", ex.Message), "Bloqueo de Usuarios", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Finally
                Me.Cursor = Cursors.Default
                bEnableEvents = True
            End Try
        End If
    End Sub

End Class
End Namespace
