' Collects the settings for a new project and checks them before passing them to the business
' layer. These settings are a project name and code, one SQL Server connection (server, user,
' password or Windows authentication) and the names of three databases: security (Pass), Welravia
' and eBook. The host must set LicenseInfo and LicenseServiceProxy before use. ProjectInfo can be
' preset so that Load shows its values. CreateProject and CopyProject run the same sequence:
' ValidateActualConfiguration throws on the first problem, GetProjectConfigurationObject copies
' the controls into ProjectInfo, and a new CLS_Project does the work behind a progress form. The
' database-origin radio group can fill the connection from the license service or the Guardata
' service. For a local Express server it can also capture a satellite serial key, which
' CreateProject registers later. A separate path uses SMO to look for a local SQL Server and
' otherwise runs the Express installer.
Imports System.IO
Imports System.Net
Imports Microsoft.SqlServer.Management.Smo
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer
Imports LORVAVEX.EVRERA.BusinessLayer
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.MINETRA.WinForms.Chk_Net.Forms
Namespace Controls
Public Class CreateProjectXtraUserControl

    Private _IsNewProject As Boolean = True
    ''' <summary>
    ''' Both business-layer objects are created in Load, so any member that uses them needs Load to
    ''' have run first.
    ''' </summary>
    Private CLS_License As LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer.CLS_License
    ''' <summary>
    ''' Only ValidateExistingProject uses this instance. CreateProject and CopyProject each build
    ''' their own CLS_Project so they can read its ProgressTable.
    ''' </summary>
    Private CLS_Project As LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer.CLS_Project

    ''' <summary>
    ''' Satellite serial key entered by the user when the Guardata origin is chosen.
    ''' RequestSatelliteSerialKey resets it to empty first. CreateProject registers it only when it
    ''' is not empty.
    ''' </summary>
    Private _LicenseSerialKey As String = String.Empty

    ''' <summary>
    ''' Raised by the SQL Express install flow once the installer process has exited, and only if
    ''' the user agreed to install.
    ''' </summary>
    Public Event ActionComplited(ByVal Sender As Object, ByVal e As System.EventArgs)

#Region "PROPIEDADES"

    ''' <summary>
    ''' The getter reads only the security checkbox, while the setter changes all three. The value
    ''' read back matches the other two only if nothing changed them one by one.
    ''' </summary>
    Public Property AllowSelectDatabaseCreation() As Boolean
        Get
            Return Me.CreatePassDatabaseCheckEdit.Enabled
        End Get
        Set(ByVal Value As Boolean)
            Me.CreatePassDatabaseCheckEdit.Enabled = Value
            Me.CreateWelraviaDatabaseCheckEdit.Enabled = Value
            Me.CreateeBookDatabaseCheckEdit.Enabled = Value
        End Set
    End Property

    ''' <summary>
    ''' Same asymmetry as AllowSelectDatabaseCreation: all three "create" checkboxes are set
    ''' together, but only the security one is read back.
    ''' </summary>
    Public Property CreateDatabases() As Boolean
        Get
            Return Me.CreatePassDatabaseCheckEdit.Checked
        End Get
        Set(ByVal Value As Boolean)
            Me.CreatePassDatabaseCheckEdit.Checked = Value
            Me.CreateWelraviaDatabaseCheckEdit.Checked = Value
            Me.CreateeBookDatabaseCheckEdit.Checked = Value
        End Set
    End Property

    Private _LicenseInfo As CLS_LicenseInfo
    ''' <summary>
    ''' Must be set before validation or project creation. ValidateProjectNameAndCode,
    ''' GetProjectConfigurationObject and CreateProject read its SerialKey, Id, ClientId and
    ''' LicenseKey. Load binds the controls only when it is set and has a non-empty SerialKey.
    ''' </summary>
    Public Property LicenseInfo() As CLS_LicenseInfo
        Get
            Return _LicenseInfo
        End Get
        Set(ByVal value As CLS_LicenseInfo)
            _LicenseInfo = value
        End Set
    End Property

    Private _ProjectInfo As CLS_ProjectInfo
    ''' <summary>
    ''' Source for BindControls and target of GetProjectConfigurationObject. That method fills the
    ''' existing instance in place when one is set, so a caller holding the same object sees the new
    ''' values.
    ''' </summary>
    Public Property ProjectInfo() As CLS_ProjectInfo
        Get
            Return _ProjectInfo
        End Get
        Set(ByVal value As CLS_ProjectInfo)
            _ProjectInfo = value
        End Set
    End Property


    ''' <summary>
    ''' The getter looks only at the project name editor. The setter goes through SetReadOnly, which
    ''' toggles every editor and "create" checkbox together.
    ''' </summary>
    Public Property [ReadOnly]() As Boolean
        Get
            Return (Me.ProjectNameTextEdit.Properties.ReadOnly)
        End Get
        Set(ByVal Value As Boolean)
            Me.SetReadOnly(Value)
        End Set
    End Property


    Private _LicenseServiceProxy As CLS_LicenseServiceProxy


    ''' <summary>
    ''' Used for the default connection, the list of existing projects and satellite registration,
    ''' and passed on to the business layer. It must be assigned before any of those calls.
    ''' </summary>
    Public Property LicenseServiceProxy() As CLS_LicenseServiceProxy
        Get
            Return _LicenseServiceProxy
        End Get
        Set(ByVal value As CLS_LicenseServiceProxy)
            _LicenseServiceProxy = value
        End Set
    End Property

    ''' <summary>
    ''' The setter drives LayoutVisibility. The getter reads Visible, which also depends on the
    ''' item's containers being shown.
    ''' </summary>
    Public Property ShowProjectInfo() As Boolean
        Get
            Return Me.LayoutControlGroup2.Visible
        End Get
        Set(ByVal Value As Boolean)
            If Value Then
                Me.LayoutControlGroup2.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
            Else
                Me.LayoutControlGroup2.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
            End If
        End Set
    End Property


#End Region

#Region "CONSTRUCTOR"

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

#End Region

#Region "EVENTOS"

    ''' <summary>
    ''' Runs the first-time setup of the control. Existing project values are bound first, then the
    ''' Express defaults are applied.
    ''' </summary>
    Private Sub CreateProjectXtraUserControl_Load(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) Handles MyBase.Load
        Me.CLS_License = New LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer.CLS_License
        Me.CLS_Project = New LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer.CLS_Project

        ' BindControls is called only when a license with a serial key is present, even though it
        ' reads ProjectInfo rather than the license.
        If Not Me.LicenseInfo Is Nothing Then
            If Not String.IsNullOrEmpty(Me.LicenseInfo.SerialKey) Then
                Me.BindControls()
            End If
        End If

        ' Because this runs after BindControls, it replaces any bound server and user name with
        ' ".\SQLEXPRESS" and "sa", and the security database name with "master".
        Me.GetSQLExpressConnectionInfo()

        ' Gives focus to the first field the user is expected to fill: the project name when it is
        ' shown, otherwise the password.
        If Me.ProjectNameTextEdit.Visible Then
            Me.ProjectNameTextEdit.Focus()
        Else
            Me.PasswordTextEdit.Focus()
        End If

    End Sub

    ''' <summary>
    ''' On Select Database Origin Option Changed
    ''' Purpose: 
    ''' Create SQL Server BD To Project Storage 
    ''' </summary>
    Private Sub AllowSelectStructureRadioGroup_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AllowSelectStructureRadioGroup.SelectedIndexChanged
        ' Index 1 asks for confirmation, takes the connection from the license service and hides
        ' the connection fields. If the user answers No, nothing changes but the radio stays on 1.
        ' Index 2 fetches the Guardata connection, hides the fields and asks for a satellite key.
        ' Any other index, including -1 for no selection, shows the fields again and restores the
        ' local Express defaults.
        Select Case Me.AllowSelectStructureRadioGroup.SelectedIndex
            Case 1
                If MessageBox.Show(String.Format("¿Desea crear la base de datos del proyecto en {0}?", "Sql Server 2008 Express"), ConstApp.SoftName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    Me.GetNewProjectDefaultDatabase()
                    Me.HideConnectionControls()
                End If
            Case 2
                Me.ClearServerInfo()
                ' Must run before RequestSatelliteSerialKey, which decides whether to show the key
                ' dialog by testing the server text this call fills.
                Me.GetGuardataConnectionInfo()
                Me.HideConnectionControls()
                Me.RequestSatelliteSerialKey()
            Case Else
                Me.ShowConnectionControls()
                Me.ClearServerInfo()
                Me.GetSQLExpressConnectionInfo()
        End Select
    End Sub

#End Region

#Region "METODOS"

    ''' <summary>
    ''' Builds the three suggested database names from the first four characters of the serial key
    ''' plus four random digits. A key shorter than four characters makes ToCharArray or Substring
    ''' throw. The catch then shows the error and leaves the three fields unchanged.
    ''' </summary>
    Public Sub SuggestDatabaseNames(ByVal LicenseSerialKey As String)
        'Create database instance 
        Dim NewBaseName As String
        Try
            Dim TextKey As String = String.Empty
            Dim KeyChars() As Char = LicenseSerialKey
            Dim Sum As Integer
            Dim Index As Integer
            For Index = 0 To LicenseSerialKey.Length - 1
                Sum = CType(Sum + Asc(KeyChars(Index)), Integer)
            Next

            ' The seed is the millisecond part of the clock (0–999), so at most 1000 different
            ' digit sequences occur. Two calls within the same millisecond produce the same
            ' suffix.
            Dim Rnd As New System.Random(Now.Millisecond)

            ' Next(0, 10) excludes 10, so each pass appends one digit 0–9. Building a string keeps
            ' leading zeros, for example 0, 7, 3, 9 gives "0739".
            For Index = 1 To 4
                TextKey = CType(TextKey & CType(Rnd.Next(0, 10), String), String)
            Next

            KeyChars = LicenseSerialKey.ToCharArray(0, 4)

            NewBaseName = (LicenseSerialKey.Substring(0, 4))

            ' With key "ABCD…" and suffix "0739" the names are ABCDPSP010_0739, ABCDPSE010_0739
            ' and ABCDPSB010_0739. All three share prefix and suffix and differ only in the middle
            ' tag.
            Me.PassDatabaseTextEdit.Text = String.Format("{0}PSP010_{1}", NewBaseName, TextKey)
            Me.WelraviaDatabaseTextEdit.Text = String.Format("{0}PSE010_{1}", NewBaseName, TextKey)
            Me.eBookDatabaseTextEdit.Text = String.Format("{0}PSB010_{1}", NewBaseName, TextKey)
        Catch e As Exception
            MessageBox.Show(String.Format("Ocurrio un error al generar las sugerencias de nombres de bases de datos: {0}", e.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Copies server, user and password from the license service's connection info into the
    ''' editors. When the service returns Nothing the fields are left as they were and True is still
    ''' returned. An exception is swallowed, so the function ends with the default value False.
    ''' </summary>
    Public Function GetNewProjectDefaultDatabase() As Boolean
        Try
            Dim Conn As LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_DatabaseConnectionInfo = Me.LicenseServiceProxy.GetMinetraConnectionInfo()
            If Not Conn Is Nothing Then
                Me.ServerTextEdit.Text = Conn.Server
                Me.UserNameTextEdit.Text = Conn.UserName
                Me.PasswordTextEdit.Text = Conn.Password
            End If
            Return True

        Catch ex As Exception

        End Try
    End Function


    ''' <summary>
    ''' The service returns server, login and password in encrypted form. Each one is run through
    ''' CLS_Encryption.Decrypt before it is shown. Exceptions from the service are not caught here
    ''' and reach the radio-group handler. The Using block disposes the client.
    ''' </summary>
    Public Function GetGuardataConnectionInfo() As Boolean
        Using guardataServiceClient As New LORVAVEX.MINETRA.WinForms.Chk_Net.GuardataService.ServiceClient
            Dim connectionInfo As GuardataService.ConnectionInfo = guardataServiceClient.GetGuardataConnectionInfo()

            Me.ServerTextEdit.Text = CLS_Encryption.Decrypt(connectionInfo.Server)
            Me.UserNameTextEdit.Text = CLS_Encryption.Decrypt(connectionInfo.Login)
            Me.PasswordTextEdit.Text = CLS_Encryption.Decrypt(connectionInfo.Password)
        End Using


        Return True
    End Function

    ''' <summary>
    ''' Presets a local default Express instance with the "sa" login. The password field is left
    ''' alone and the security database name is set to "master".
    ''' </summary>
    Public Function GetSQLExpressConnectionInfo() As Boolean
        Me.ServerTextEdit.Text = ".\SQLEXPRESS"
        Me.UserNameTextEdit.Text = "sa"
        Me.PassDatabaseTextEdit.Text = "master"

        Return True
    End Function

    ''' <summary>
    ''' Hides exactly the four layout items that ShowConnectionControls shows again. Both lists must
    ''' be kept in step when the layout changes.
    ''' </summary>
    Public Function HideConnectionControls() As Boolean
        Me.LayoutControlItem5.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        Me.LayoutControlItem7.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        Me.LayoutControlItem1.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        Me.EmptySpaceItem4.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        Return True
    End Function

    Public Function ShowConnectionControls() As Boolean
        Me.LayoutControlItem5.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        Me.LayoutControlItem7.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        Me.LayoutControlItem1.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        Me.EmptySpaceItem4.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        Return True
    End Function

    ''' <summary>
    ''' Clears only the connection fields. The three database names keep their values.
    ''' </summary>
    Public Function ClearServerInfo() As Boolean
        Me.ServerTextEdit.Text = String.Empty
        Me.UserNameTextEdit.Text = String.Empty
        Me.PasswordTextEdit.Text = String.Empty
        Return True
    End Function

    ''' <summary>
    ''' Reports every failure by throwing an Exception with a user-facing message rather than
    ''' returning False. Callers must catch it. The project name and code are checked first, then
    ''' the license, then the required fields, then the server.
    ''' </summary>
    Public Function ValidateActualConfiguration() As Boolean
        If Me.ValidateProjectNameAndCode Then


            If Me.LicenseInfo Is Nothing Then
                Throw New Exception("Licencia no especificada")
            End If

            If String.IsNullOrEmpty(Me.LicenseInfo.SerialKey) Then
                Throw New Exception("El numero de serie de la licencia no se encuentra disponible")
            End If


            ' The server is always required. User name and password are required only when Windows
            ' authentication (AllowSelectDatabaseCheckEdit) is off.
            If Me.ServerTextEdit.Text.Trim = String.Empty Then
                Throw New Exception("Valor del Servidor no especificado")
            End If
            If Not Me.AllowSelectDatabaseCheckEdit.Checked Then
                If Me.UserNameTextEdit.Text.Trim = String.Empty Then
                    Throw New Exception("Valor del Usuario no especificado")
                End If
                If Me.PasswordTextEdit.Text.Trim = String.Empty Then
                    Throw New Exception("Valor de la Contraseña no especificada")
                End If
            End If
            If Me.PassDatabaseTextEdit.Text.Trim = String.Empty Then
                Throw New Exception("El nombre de la base de datos de seguridad no ha sido especificado")
            End If
            If Me.WelraviaDatabaseTextEdit.Text.Trim = String.Empty Then
                Throw New Exception("El nombre de la base de datos de datos no ha sido especificado")
            End If
            If Me.eBookDatabaseTextEdit.Text.Trim = String.Empty Then
                Throw New Exception("El nombre de la base de datos de eBook no ha sido especificado")
            End If
            'Windows Authentication
            If Me.AllowSelectDatabaseCheckEdit.Checked Then
                ' The same rule is applied to each of the three databases. When its "create" box
                ' is ticked, a successful connection means the name is already taken and raises an
                ' error. When the box is clear, the database must already exist, and a connection
                ' failure is reported as "not available".
                If SqlHelper.VerifyDatabaseConnectionWithWindowsAuth(Me.ServerTextEdit.Text.Trim, "master") Then
                    Dim ExisteBaseDatos As Boolean = False


                    '****************************
                    'Verificar Base de Datos de Seguridad
                    '****************************

                    If Me.CreatePassDatabaseCheckEdit.Checked Then
                        ' The connection attempt doubles as an existence test. An exception means
                        ' the database could not be opened and is taken as free to create.
                        Try
                            ExisteBaseDatos = SqlHelper.VerifyDatabaseConnectionWithWindowsAuth(Me.ServerTextEdit.Text.Trim, Me.PassDatabaseTextEdit.Text.Trim)
                        Catch
                            ExisteBaseDatos = False
                        End Try

                        If ExisteBaseDatos Then
                            Throw (New Exception(String.Format("La base de datos {0} se encuentra ya creada, seleccione otro nombre o desmarque la opcion generar", Me.PassDatabaseTextEdit.Text.Trim)))
                        End If
                    Else
                        ' Here the database is expected to exist already, so a thrown connection
                        ' error becomes the "not available" message for this name.
                        Try
                            ExisteBaseDatos = SqlHelper.VerifyDatabaseConnectionWithWindowsAuth(Me.ServerTextEdit.Text.Trim, Me.PassDatabaseTextEdit.Text.Trim)
                        Catch exc As Exception
                            Throw (New Exception(String.Format("La base de datos {0} no se encuentra disponible", Me.PassDatabaseTextEdit.Text.Trim)))
                        End Try
                    End If
                    '// fin verificacion Base de datos de seguridad


                    '****************************
                    'Verificar Base de Datos de datos
                    '****************************


                    If Me.CreateWelraviaDatabaseCheckEdit.Checked Then
                        ' Same create-or-reuse test as for the security database, applied to the
                        ' Welravia name.
                        Try
                            ExisteBaseDatos = SqlHelper.VerifyDatabaseConnectionWithWindowsAuth(Me.ServerTextEdit.Text.Trim, Me.WelraviaDatabaseTextEdit.Text.Trim)
                        Catch
                            ExisteBaseDatos = False
                        End Try

                        If ExisteBaseDatos Then
                            Throw (New Exception(String.Format("La base de datos {0} se encuentra ya creada, seleccione otro nombre o desmarque la opcion generar", Me.WelraviaDatabaseTextEdit.Text.Trim)))
                        End If
                    Else
                        Try
                            ExisteBaseDatos = SqlHelper.VerifyDatabaseConnectionWithWindowsAuth(Me.ServerTextEdit.Text.Trim, Me.WelraviaDatabaseTextEdit.Text.Trim)
                        Catch
                            Throw (New Exception(String.Format("La base de datos {0} no se encuentra disponible", Me.WelraviaDatabaseTextEdit.Text.Trim)))
                        End Try
                    End If
                    '// fin verificacion Base de datos de datos


                    '****************************
                    'Verificar Base de Datos eBook
                    '****************************

                    If Me.CreateeBookDatabaseCheckEdit.Checked Then
                        ' Same create-or-reuse test, applied to the eBook name.
                        Try
                            ExisteBaseDatos = SqlHelper.VerifyDatabaseConnectionWithWindowsAuth(Me.ServerTextEdit.Text.Trim, Me.eBookDatabaseTextEdit.Text.Trim)
                        Catch
                            ExisteBaseDatos = False
                        End Try

                        If ExisteBaseDatos Then
                            Throw (New Exception(String.Format("La base de datos {0} se encuentra ya creada, seleccione otro nombre o desmarque la opcion generar", Me.eBookDatabaseTextEdit.Text.Trim)))
                        End If
                    Else
                        Try
                            ExisteBaseDatos = SqlHelper.VerifyDatabaseConnectionWithWindowsAuth(Me.ServerTextEdit.Text.Trim, Me.eBookDatabaseTextEdit.Text.Trim)
                        Catch
                            Throw (New Exception(String.Format("La base de datos {0} no se encuentra disponible", Me.eBookDatabaseTextEdit.Text.Trim)))
                        End Try
                    End If
                    '// fin verificacion Base de datos eBook

                End If
            Else
                'Database Login Authentication
                If SqlHelper.VerifyDatabaseConnection(Me.ServerTextEdit.Text.Trim, Me.UserNameTextEdit.Text.Trim, Me.PasswordTextEdit.Text.Trim, "master") Then
                    ' Mirrors the Windows-authentication branch but connects with the SQL login
                    ' from the user and password fields for master and for each database.
                    Dim ExisteBaseDatos As Boolean = False


                    '****************************
                    'Verificar Base de Datos de Seguridad
                    '****************************

                    If Me.CreatePassDatabaseCheckEdit.Checked Then
                        Try
                            ExisteBaseDatos = SqlHelper.VerifyDatabaseConnection(Me.ServerTextEdit.Text.Trim, Me.UserNameTextEdit.Text.Trim, Me.PasswordTextEdit.Text.Trim, Me.PassDatabaseTextEdit.Text.Trim)
                        Catch
                            ExisteBaseDatos = False
                        End Try

                        If ExisteBaseDatos Then
                            Throw (New Exception(String.Format("La base de datos {0} se encuentra ya creada, seleccione otro nombre o desmarque la opcion generar", Me.PassDatabaseTextEdit.Text.Trim)))
                        End If
                    Else
                        Try
                            ExisteBaseDatos = SqlHelper.VerifyDatabaseConnection(Me.ServerTextEdit.Text.Trim, Me.UserNameTextEdit.Text.Trim, Me.PasswordTextEdit.Text.Trim, Me.PassDatabaseTextEdit.Text.Trim)
                        Catch
                            Throw (New Exception(String.Format("La base de datos {0} no se encuentra disponible", Me.PassDatabaseTextEdit.Text.Trim)))
                        End Try
                    End If
                    '// fin verificacion Base de datos de seguridad


                    '****************************
                    'Verificar Base de Datos de datos
                    '****************************


                    If Me.CreateWelraviaDatabaseCheckEdit.Checked Then
                        Try
                            ExisteBaseDatos = SqlHelper.VerifyDatabaseConnection(Me.ServerTextEdit.Text.Trim, Me.UserNameTextEdit.Text.Trim, Me.PasswordTextEdit.Text.Trim, Me.WelraviaDatabaseTextEdit.Text.Trim)
                        Catch
                            ExisteBaseDatos = False
                        End Try

                        If ExisteBaseDatos Then
                            Throw (New Exception(String.Format("La base de datos {0} se encuentra ya creada, seleccione otro nombre o desmarque la opcion generar", Me.WelraviaDatabaseTextEdit.Text.Trim)))
                        End If
                    Else
                        Try
                            ExisteBaseDatos = SqlHelper.VerifyDatabaseConnection(Me.ServerTextEdit.Text.Trim, Me.UserNameTextEdit.Text.Trim, Me.PasswordTextEdit.Text.Trim, Me.WelraviaDatabaseTextEdit.Text.Trim)
                        Catch
                            Throw (New Exception(String.Format("La base de datos {0} no se encuentra disponible", Me.WelraviaDatabaseTextEdit.Text.Trim)))
                        End Try
                    End If
                    '// fin verificacion Base de datos de datos


                    '****************************
                    'Verificar Base de Datos eBook
                    '****************************

                    If Me.CreateeBookDatabaseCheckEdit.Checked Then
                        Try
                            ExisteBaseDatos = SqlHelper.VerifyDatabaseConnection(Me.ServerTextEdit.Text.Trim, Me.UserNameTextEdit.Text.Trim, Me.PasswordTextEdit.Text.Trim, Me.eBookDatabaseTextEdit.Text.Trim)
                        Catch
                            ExisteBaseDatos = False
                        End Try

                        If ExisteBaseDatos Then
                            Throw (New Exception(String.Format("La base de datos {0} se encuentra ya creada, seleccione otro nombre o desmarque la opcion generar", Me.eBookDatabaseTextEdit.Text.Trim)))
                        End If
                    Else
                        Try
                            ExisteBaseDatos = SqlHelper.VerifyDatabaseConnection(Me.ServerTextEdit.Text.Trim, Me.UserNameTextEdit.Text.Trim, Me.PasswordTextEdit.Text.Trim, Me.eBookDatabaseTextEdit.Text.Trim)
                        Catch
                            Throw (New Exception(String.Format("La base de datos {0} no se encuentra disponible", Me.eBookDatabaseTextEdit.Text.Trim)))
                        End Try
                    End If
                    '// fin verificacion Base de datos eBook

                End If
            End If
            Return True
        End If
    End Function

    ''' <summary>
    ''' Valida el nombre de la poryecto y el codigo 
    ''' </summary>
    Public Function ValidateProjectNameAndCode() As Boolean

        'Validar Nombre de Proyecto
        If Me.ProjectNameTextEdit.Text.Trim = String.Empty Then
            Throw New Exception("No ha especificado un Nombre para el proyecto")
        End If

        'Validar Codigo de Proyecto
        If Me.ProjectCodeTextEdit.Text.Trim = String.Empty Then
            Throw New Exception("No ha especificado un Codigo para el proyecto")
        End If

        'Obtener la lista de proyectos que ya han sido creados bajo la licencia
        Dim ProjectList As List(Of CLS_ProjectInfo) = Me.LicenseServiceProxy.GetProjects(Me.LicenseInfo.SerialKey)

        'Verificar si el nombre y codigo no han sido usados para crear un proyecto
        If Not ProjectList Is Nothing Then
            ' GetProjects above needs LicenseInfo and LicenseServiceProxy to be set already. A
            ' Nothing or empty list means there is nothing to clash with and the check passes.
            If ProjectList.Count > 0 Then
                For Each project As CLS_ProjectInfo In ProjectList
                    ' Case-insensitive comparison against the trimmed input, so " obra norte "
                    ' matches an existing "Obra Norte". The name is tested before the code, so a
                    ' project matching both reports the name clash.
                    If String.Compare(project.ConfigurationName, Me.ProjectNameTextEdit.Text.Trim, True) = 0 Then
                        Throw New Exception("El nombre que ha especificado para el proyecto ya se encuentra registrado en la configuracion")
                    ElseIf String.Compare(project.ProjectKey, Me.ProjectCodeTextEdit.Text.Trim, True) = 0 Then
                        Throw New Exception("El codigo que ha especificado para el proyecto ya se encuentra registrado en la configuracion")
                    End If
                Next
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Verificar la existencia de una configuración de proyecto
    ''' </summary>
    Public Function ValidateExistingProject(ByVal ProjectInfo As CLS_ProjectInfo) As Boolean
        ' Delegates to the CLS_Project created in Load, so it cannot be used before the control
        ' has loaded.
        Return Me.CLS_Project.VerifyConnectionToProjectDatabases(ProjectInfo)
    End Function

    ''' <summary>
    ''' Obtener un Objeto tipo ProjectConfigurationObject
    ''' </summary>
    Public Function GetProjectConfigurationObject() As CLS_ProjectInfo
        ' Fills ProjectInfo from the controls, creating it only when none is set. The single
        ' server, user and password are copied into the Ebook, Welravia and Password groups, so
        ' all three databases share one server and login and differ only in name. Any error,
        ' including a missing LicenseInfo, is written to the console and rethrown with a prefixed
        ' message.
        Try
            If Me.ProjectInfo Is Nothing Then Me.ProjectInfo = New CLS_ProjectInfo

            ' A license Id of zero or less is treated as invalid, and no field of ProjectInfo is
            ' changed.
            If Me.LicenseInfo.Id > 0 Then

                With Me.ProjectInfo
                    .ClientId = Me.LicenseInfo.ClientId
                    .ConfigurationName = Me.ProjectNameTextEdit.Text.Trim
                    ' Set to the current local time on every call, so calling again restamps the
                    ' same object.
                    .CreationDate = Now
                    .EbookDatabase = Me.eBookDatabaseTextEdit.Text.Trim
                    .EbookPassword = Me.PasswordTextEdit.Text.Trim
                    .EbookServer = Me.ServerTextEdit.Text.Trim
                    .EbookUser = Me.UserNameTextEdit.Text.Trim
                    .WelraviaDatabase = Me.WelraviaDatabaseTextEdit.Text.Trim
                    .WelraviaPassword = Me.PasswordTextEdit.Text.Trim
                    .WelraviaServer = Me.ServerTextEdit.Text.Trim
                    .WelraviaUser = Me.UserNameTextEdit.Text.Trim
                    .Exe_Version = "5.2.4.3"
                    ' The three license identifiers are carried over separately: Id as IdSerial,
                    ' LicenseKey as LicenseObjectId and SerialKey as LicenseSerial.
                    .IdSerial = Me.LicenseInfo.Id
                    .LicenseObjectId = Me.LicenseInfo.LicenseKey
                    .LicenseSerial = Me.LicenseInfo.SerialKey
                    .PasswordDatabase = Me.PassDatabaseTextEdit.Text.Trim
                    .PasswordPassword = Me.PasswordTextEdit.Text.Trim
                    .PasswordServer = Me.ServerTextEdit.Text.Trim
                    .PasswordUser = Me.UserNameTextEdit.Text.Trim
                    .ProjectKey = Me.ProjectCodeTextEdit.Text.Trim
                End With
            Else
                Throw New Exception("La licencia especificada no es valida")
            End If
            Return Me.ProjectInfo
        Catch exc As Exception
            Dim errorMessage As String = String.Format("Ocurrio un error al intentar generar la configuracion del proyecto: {0}", exc.Message)
            Console.WriteLine(errorMessage)
            Throw (New Exception(errorMessage))
        End Try
    End Function

    ''' <summary>
    ''' Enlazar los controles visuales a los campos de ProjectConfigurationObject
    ''' </summary>
    Public Function BindControls() As Boolean
        ' Reverse of GetProjectConfigurationObject. It returns True only when ProjectInfo is set.
        ' With no ProjectInfo, or after an error shown in a message box, it falls through to the
        ' default False.
        Try

            If Not Me.ProjectInfo Is Nothing Then
                Me.ProjectNameTextEdit.Text = Me.ProjectInfo.ConfigurationName
                ' Server, user and password come only from the security database entries
                ' (Password*). The Welravia and Ebook copies are not read.
                Me.ServerTextEdit.Text = Me.ProjectInfo.PasswordServer
                ' The project code comes from ProjectKey, the same field that
                ' ValidateProjectNameAndCode compares against existing projects.
                Me.ProjectCodeTextEdit.Text = Me.ProjectInfo.ProjectKey
                Me.UserNameTextEdit.Text = Me.ProjectInfo.PasswordUser
                Me.PasswordTextEdit.Text = Me.ProjectInfo.PasswordPassword
                Me.PassDatabaseTextEdit.Text = Me.ProjectInfo.PasswordDatabase
                Me.WelraviaDatabaseTextEdit.Text = Me.ProjectInfo.WelraviaDatabase
                Me.eBookDatabaseTextEdit.Text = Me.ProjectInfo.EbookDatabase

                ' An empty stored user name is read as Windows authentication. Ticking the box
                ' fires its CheckedChanged handler, which disables and clears the user and
                ' password editors.
                If Me.UserNameTextEdit.Text = String.Empty Then
                    Me.AllowSelectDatabaseCheckEdit.Checked = True
                End If
                Return True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Toggles ReadOnly on the text editors and the three "create" checkboxes. The radio group and
    ''' the Windows-authentication checkbox are not included, so they stay editable.
    ''' </summary>
    Private Function SetReadOnly(ByVal ReadOnlyControls As Boolean) As Boolean
        Try
            Me.ProjectNameTextEdit.Properties.ReadOnly = ReadOnlyControls
            Me.ProjectCodeTextEdit.Properties.ReadOnly = ReadOnlyControls

            Me.ServerTextEdit.Properties.ReadOnly = ReadOnlyControls
            Me.UserNameTextEdit.Properties.ReadOnly = ReadOnlyControls
            Me.PasswordTextEdit.Properties.ReadOnly = ReadOnlyControls

            Me.eBookDatabaseTextEdit.Properties.ReadOnly = ReadOnlyControls
            Me.PassDatabaseTextEdit.Properties.ReadOnly = ReadOnlyControls
            Me.WelraviaDatabaseTextEdit.Properties.ReadOnly = ReadOnlyControls
            Me.CreateeBookDatabaseCheckEdit.Properties.ReadOnly = ReadOnlyControls
            Me.CreatePassDatabaseCheckEdit.Properties.ReadOnly = ReadOnlyControls
            Me.CreateWelraviaDatabaseCheckEdit.Properties.ReadOnly = ReadOnlyControls

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Invocar al Bussines Layer para la creación de la base de datos
    ''' </summary>
    Public Function CreateProject() As Boolean

        ' A fresh business-layer instance is used so that its ProgressTable can be handed to the
        ' progress form before the long-running call.
        Dim BLL_Project As New LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer.CLS_Project

        'Validar Configuracion
        If Me.ValidateActualConfiguration Then

            'Obtener objeto de configuración
            Me.ProjectInfo = Me.GetProjectConfigurationObject()

            ' The progress form is shown modeless, owned by the host form. DoEvents lets it paint
            ' before CreateProject blocks the UI thread. If CreateProject throws, Using still
            ' disposes the form.
            Using xFrmProgress As New xFrmProgress(BLL_Project.ProgressTable)
                xFrmProgress.ProgressBarControl1.Properties.Maximum = 100
                xFrmProgress.Show(Me.FindForm())
                Application.DoEvents()
                'Invocar el creador de proyectos
                BLL_Project.CreateProject(Me.LicenseInfo, _
                    Me.ProjectInfo, _
                    Me.CreatePassDatabaseCheckEdit.Checked, _
                    Me.CreateWelraviaDatabaseCheckEdit.Checked, _
                    Me.CreateeBookDatabaseCheckEdit.Checked,
                    Me.LicenseServiceProxy,
                    Me.AllowSelectDatabaseCheckEdit.Checked)
                xFrmProgress.Close()
            End Using

            ' Satellite registration happens only for a local Express server, written as
            ' ".\SQLEXPRESS" or "(local)\SQLEXPRESS" and compared trimmed and case-insensitively.
            ' ProjectInfo.Id is never assigned in this control, so the Id sent here is whatever
            ' the business layer leaves in it.
            If String.Compare(Me.ServerTextEdit.Text.Trim, ".\SQLEXPRESS", True) = 0 OrElse String.Compare(Me.ServerTextEdit.Text.Trim, "(local)\SQLEXPRESS", True) = 0 Then
                ' Registers this computer with the license service first, then again locally
                ' through CLS_SatelliteBAL. The serial key is added in both places only when one
                ' was captured.
                Me.LicenseServiceProxy.RegisterSatellite(Me.ProjectInfo.Id, My.Computer.Name)
                If Not String.IsNullOrEmpty(_LicenseSerialKey) Then
                    Me.LicenseServiceProxy.RegisterSatelliteSerialKey(Me.ProjectInfo.Id, My.Computer.Name, _LicenseSerialKey)
                End If
                Dim CLS_Satellite As New CLS_SatelliteBAL
                CLS_Satellite.RegisterSatellite(My.Computer.Name, String.Empty)
                If Not String.IsNullOrEmpty(_LicenseSerialKey) Then
                    CLS_Satellite.RegisterSatelliteSerialKey(My.Computer.Name, _LicenseSerialKey)
                End If
            End If

        End If

        Return True
    End Function

    ''' <summary>
    ''' Clearing the key first means a cancelled dialog, a non-local server or an invalid key all
    ''' leave no key to register.
    ''' </summary>
    Private Sub RequestSatelliteSerialKey()
        Me._LicenseSerialKey = String.Empty
        If String.Compare(Me.ServerTextEdit.Text.Trim, ".\SQLEXPRESS", True) = 0 OrElse String.Compare(Me.ServerTextEdit.Text.Trim, "(local)\SQLEXPRESS", True) = 0 Then
            Using SerialKeyForm As New xCNC250010 With {.LicenseServiceProxy = Me.LicenseServiceProxy}
                ' The key is kept only when the dialog returns OK and its validation control also
                ' reports IsValid.
                If SerialKeyForm.ShowDialog(Me.FindForm()) = Windows.Forms.DialogResult.OK AndAlso SerialKeyForm.ValidateSatelliteSerialKeyXtraUserControl1.IsValid Then
                    Me._LicenseSerialKey = SerialKeyForm.SerialKey
                End If
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Uses the same validation and configuration steps as CreateProject, then copies
    ''' SourceProjectInfo into the new configuration. It returns the Id from the business layer, or
    ''' 0 when validation does not pass. No satellite registration is done on this path.
    ''' </summary>
    Public Function CopyProject(ByVal SourceProjectInfo As CLS_ProjectInfo) As Integer
        Dim BLL_Project As New LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer.CLS_Project
        Dim ProjectId As Integer
        'Validar Configuracion
        If Me.ValidateActualConfiguration Then
            'Obtener objeto de configuración
            Me.ProjectInfo = Me.GetProjectConfigurationObject()

            Using xFrmProgress As New xFrmProgress(BLL_Project.ProgressTable)
                ' This progress form uses a maximum of 15 instead of 100 and is shown without an
                ' owner form.
                xFrmProgress.ProgressBarControl1.Properties.Maximum = 15
                xFrmProgress.Show()
                Application.DoEvents()
                'Invocar el creador de proyectos
                ProjectId = BLL_Project.CopyProject(Me.LicenseInfo,
                    SourceProjectInfo,
                    Me.ProjectInfo,
                    Me.LicenseServiceProxy,
                    Me.AllowSelectDatabaseCheckEdit.Checked)
                xFrmProgress.Close()
            End Using


        End If
        Return ProjectId
    End Function
#End Region

    ''' <summary>
    ''' Shows a wait form and asks SMO for SQL Server instances on this machine only. If one is
    ''' found, its name is returned and nothing is installed. Otherwise the install flow runs and
    ''' Nothing is returned. Errors are logged to the console and rethrown with the original
    ''' message.
    ''' </summary>
    Public Function DownLoadSqlExpress() As String
        Try
            Me.SplashScreenManager1.ShowWaitForm()
            Me.SplashScreenManager1.SetWaitFormCaption("Validando Servidores disponibles ...")
            Me.SetWaitFormDescription("Inicializando Descarga ...")
            ' The True argument limits the search to local servers. Column 0 of the returned table
            ' is the server name, and only the first row is used.
            Dim ServersTable As DataTable = SmoApplication.EnumAvailableSqlServers(True)

            If Not ServersTable Is Nothing Then
                If ServersTable.Rows.Count <> 0 Then
                    Dim SqlServerPath As String = ServersTable.Rows(0)(0).ToString()
                    MessageBox.Show(String.Format("Se ha encontrado un servidor en {0}!.", SqlServerPath), SoftApp.RazonSocialString, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Me.SplashScreenManager1.CloseWaitForm()
                    Return SqlServerPath
                End If
            End If
            Me.DownloadSqlExpressVersion()
            Me.SplashScreenManager1.CloseWaitForm()
            Return Nothing
        Catch exc As Exception
            Dim errorMessage As String = exc.Message
            Console.WriteLine(String.Format("No se ha podido descargar e instalar {0}: {1}", "Sql Server 2008 Express", errorMessage))
            Throw New Exception(errorMessage)
        End Try

    End Function

    ''' <summary>
    ''' Despite its name, it reads nothing from the registry. It returns a Hashtable whose
    ''' "MicrosoftSQL" entry holds an installer file name and whose "VersionExpress" entry holds
    ''' "x64" or "x86", both chosen by operating-system bitness.
    ''' </summary>
    Private Function GetRegistry() As Hashtable
        Try
            Dim Values As New Hashtable
            Me.SetWaitFormDescription("SQLSERVER2008")

            Dim VersionExpress As String = String.Empty
            Dim VersionArquitecture As String = String.Empty

            If Environment.Is64BitOperatingSystem Then
                VersionExpress = "SQLServer2008-SSEI-Expr-x64-ESN.exe"
                VersionArquitecture = "x64"
            Else
                VersionExpress = "SQLEXPR_x86_ENU.exe"
                VersionArquitecture = "x86"
            End If

            Values.Add("MicrosoftSQL", String.Format("{0}", VersionExpress))
            Values.Add("VersionExpress", String.Format("{0}", VersionArquitecture))
            Return Values
        Catch ex As Exception
            Throw New Exception(String.Format("Ocurrio un error al ejecutar SetRegistry: {0}", ex.Message))
        End Try

    End Function

    ''' <summary>
    ''' Runs the installer found in the application folder with the silent-install arguments.
    ''' UseShellExecute is False so the file is started directly. WaitForExit blocks the calling UI
    ''' thread until setup ends, and the exit code is not read.
    ''' </summary>
    Private Sub downloadSql2008Express(ByVal fileName As String)
        Try
            Me.SetWaitFormDescription("Instalando Sql Server 2008 Express ...")

            Dim startInfo As ProcessStartInfo
            Dim proc As System.Diagnostics.Process = New System.Diagnostics.Process

            Dim Filename1 As String = String.Format("{0}\{1}", Application.StartupPath, fileName)
            Dim Arguments1 As String = DownloadSql2008ExpressArguments(fileName)

            startInfo = New ProcessStartInfo()
            startInfo.FileName = Filename1
            startInfo.Arguments = Arguments1
            startInfo.UseShellExecute = False

            proc.StartInfo = startInfo
            proc.Start()
            proc.WaitForExit()
        Catch ex As Exception
            Throw New Exception(String.Format("Ocurrio un error al intentar descargar SQL Server express: {0}", ex.Message))
        End Try

    End Sub

    ''' <summary>
    ''' Quiet setup with a progress display, installing all features as the default instance
    ''' MSSQLSERVER in SQL authentication mode with an sa password. The file name given is also
    ''' passed as the media path.
    ''' </summary>
    Private Function DownloadSql2008ExpressArguments(ByVal fileName As String) As String
        Return String.Format(" /QS /MEDIAPATH=""{0}"" /ACTION=install /FEATURES=ALL /INSTANCENAME=MSSQLSERVER /SECURITYMODE=SQL", fileName) & " /SAPWD=<SA_PASSWORD>"
    End Function

    ''' <summary>
    ''' Shortcut so the install steps can update the wait form text without repeating the manager
    ''' reference.
    ''' </summary>
    Private Sub SetWaitFormDescription(ByVal Description As String)
        Me.SplashScreenManager1.SetWaitFormDescription(Description)
    End Sub

    ''' <summary>
    ''' Reads both Hashtable entries from GetRegistry. On a 64-bit system SqlServerPath gets
    ''' "SQLServer2008-SSEI-Expr-x64-ESN.exe" and SqlServerName gets "x64". The file test, download
    ''' target and installer launch below all use SqlServerName.
    ''' </summary>
    Private Sub downloadSqlExpressVersion()

        Me.SplashScreenManager1.SetWaitFormDescription("Obteniendo desde el servidor ...")

        Dim SqlServerPath As String = String.Empty
        Dim SqlServerName As String = String.Empty

        Dim ExpressResult As Hashtable = GetRegistry()

        SqlServerPath = CStr(ExpressResult("MicrosoftSQL"))
        SqlServerName = CStr(ExpressResult("VersionExpress"))

        If Not String.IsNullOrEmpty(SqlServerName) AndAlso Not String.IsNullOrEmpty(SqlServerPath) Then
            ' Nothing is downloaded or installed, and ActionComplited is not raised, unless the
            ' user answers Yes.
            If MessageBox.Show("Sql Express server no se encuentra no actualizado. ¿Desea actualizar la ultuma version? ", SoftApp.RazonSocialString, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                If File.Exists(String.Format("{0}\{1}", Application.StartupPath, SqlServerName)) Then
                    Me.SplashScreenManager1.SetWaitFormCaption("Instalando ...")
                    Me.downloadSql2008Express(SqlServerName)
                Else
                    ' When the file is not already in the startup folder, it is downloaded
                    ' synchronously with WebClient before the installer runs, blocking the UI for
                    ' the whole transfer.
                    Dim Client As New WebClient()
                    Me.SplashScreenManager1.SetWaitFormCaption("Descargando desde Microsoft ...")
                    Me.SetWaitFormDescription(String.Format("Descargando {0} from Microsoft Servers", SqlServerName))
                    Client.DownloadFile(SqlServerPath, String.Format("{0}\{1}", Application.StartupPath, SqlServerName))
                    Me.downloadSql2008Express(SqlServerName)
                End If
                RaiseEvent ActionComplited(Me, New EventArgs())
            End If
        End If


    End Sub

    ''' <summary>
    ''' Windows authentication needs no SQL login, so the user and password editors are disabled and
    ''' emptied. Unchecking re-enables them but does not restore the cleared values.
    ''' </summary>
    Private Sub AllowSelectDatabaseCheckEdit_CheckedChanged(sender As Object, e As EventArgs) Handles AllowSelectDatabaseCheckEdit.CheckedChanged
        If Me.AllowSelectDatabaseCheckEdit.Checked Then
            Me.UserNameTextEdit.Enabled = False
            Me.PasswordTextEdit.Enabled = False
            Me.UserNameTextEdit.Text = String.Empty
            Me.PasswordTextEdit.Text = String.Empty
        Else
            Me.UserNameTextEdit.Enabled = True
            Me.PasswordTextEdit.Enabled = True
        End If
    End Sub

End Class
End Namespace
