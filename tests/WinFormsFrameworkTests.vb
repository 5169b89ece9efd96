Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Welravia.EntityObjects
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.WinForms.Common.Forms
Imports LORVAVEX.MINETRA.WinForms.DORVOVIK.Classes
Imports LORVAVEX.MINETRA.WinForms.DORVOVIK.Forms
Imports LORVAVEX.MINETRA.WinForms.Welravia
Imports Xunit

''' <summary>
''' The WinForms framework's jobs that use a project database: signing in and running menu options.
''' </summary>
<Collection("SQL Server")>
Public Class WinFormsFrameworkDatabaseTests

    ''' <summary>
    ''' xUnit supplies this through the "SQL Server" collection, so these tests share one server
    ''' fixture.
    ''' </summary>
    Private ReadOnly _sql As SqlServerFixture

    Public Sub New(ByVal sql As SqlServerFixture)
        _sql = sql
    End Sub

    ''' <summary>A project database of the kind Script names (Pass, Welravia...), made by its schema script, and then Sql.</summary>
    Private Function Database(ByVal Name As String, ByVal Script As String, ByVal Sql As String, ByVal ParamArray Parameters As SqlParameter()) As String
        ' The fixture makes the database from the schema script that Script names, and Sql then
        ' runs once against it, so "SELECT 1" serves where nothing needs adding.
        Dim connectionString As String = _sql.CreateProjectDatabase(Name, Script)
        Using connection As New SqlConnection(connectionString)
            connection.Open()
            Using command As New SqlCommand(Sql, connection)
                ' When no Parameters are given, the array is empty and nothing is added.
                command.Parameters.AddRange(Parameters)
                command.ExecuteNonQuery()
            End Using
        End Using
        Return connectionString
    End Function

    <Fact>
    Public Sub TheRightPasswordSignsTheUserIn()
        ' [GLOBAL] holds the configuration and the signed-in user that every test shares; both are
        ' saved here and put back in Finally so later tests see them unchanged.
        Dim previousConfig = [GLOBAL].CONFIG, previousUser = [GLOBAL].gUsuario
        Try
            [GLOBAL].CONFIG = New CLS_Config99 With {.PassConnectionString = _sql.PasswordDatabase("SignIn"), .ProjectName = "Laboratorio"}
            [GLOBAL].gUsuario = Nothing
            Dim shownProject As String = Nothing
            ' The answer is arranged before Login is called, since the test thread stays inside
            ' Login while the sign-in window is shown; the callback records the project name the
            ' window shows.
            Dialogs.SignInAsAna(Sub(project) shownProject = project)
            Dim user As LORVAVEX.EVRERA.Classes.CLS_USUARIO = Nothing

            ' Login is expected to hand back through user the same object it stores in
            ' [GLOBAL].gUsuario.
            Assert.True(New CLS_User().Login(user, Nothing, False, Nothing, String.Empty))
            Assert.Equal("Laboratorio", shownProject)
            Assert.Same(user, [GLOBAL].gUsuario)
            Assert.Equal("ana", [GLOBAL].gUsuario.Login)
            Assert.Equal("Ana Ruiz", [GLOBAL].gUsuario.Nombre)
            Assert.Equal(1, [GLOBAL].gUsuario.Nivel)
        Finally
            [GLOBAL].CONFIG = previousConfig
            [GLOBAL].gUsuario = previousUser
        End Try
    End Sub

    <Fact>
    Public Sub AWrongPasswordIsRefusedAndTheUserStaysAsHeWas()
        Dim previousConfig = [GLOBAL].CONFIG, previousUser = [GLOBAL].gUsuario
        Try
            [GLOBAL].CONFIG = New CLS_Config99 With {.PassConnectionString = _sql.PasswordDatabase("WrongPassword")}
            Dim signedIn As New LORVAVEX.EVRERA.Classes.CLS_USUARIO With {.Login = "ana", .Nombre = "Sesión anterior"}
            ' A user is already signed in, so the test can show that a refused attempt leaves him
            ' in place.
            [GLOBAL].gUsuario = signedIn
            Dim reason As String = Nothing
            Dim login As String = Nothing
            ' First attempt with a wrong password; the dialog comes back with the reason, and is cancelled.
            Dialogs.WhenShown(Of xLogin)(Function(d) True,
                Sub(first)
                    ' The window is expected to open with the login of the user already signed in,
                    ' which is checked at the end.
                    login = first.UserLogin
                    Dialogs.Type(first, "PasswordTextBox", "S3CRETO")
                    ' Accepting with this password is expected to fail and show the window again
                    ' with ErrorMessage set.
                    Dialogs.Click(first, "AcceptButtonControl")
                    ' The second wait is set up from inside the first action and matches only a
                    ' window that carries a message, so it does not fire on the first showing;
                    ' Cancel then ends the sign-in.
                    Dialogs.WhenShown(Of xLogin)(Function(d) d.ErrorMessage.Length > 0,
                        Sub(second)
                            reason = second.ErrorMessage
                            Dialogs.Click(second, "CancelButtonControl")
                        End Sub)
                End Sub)
            ' user starts as the signed-in object, so the test can see whether Login replaces it.
            Dim user As LORVAVEX.EVRERA.Classes.CLS_USUARIO = signedIn

            ' After the cancel, Login gives False and changes neither user nor [GLOBAL].gUsuario.
            Assert.False(New CLS_User().Login(user, Nothing, False, Nothing, String.Empty))
            Assert.Equal("ana", login)
            Assert.Contains("incorrectos", reason)
            Assert.Same(signedIn, user)
            Assert.Same(signedIn, [GLOBAL].gUsuario)
        Finally
            [GLOBAL].CONFIG = previousConfig
            [GLOBAL].gUsuario = previousUser
        End Try
    End Sub

    <Fact>
    Public Sub TheFirstUserIsCreatedAsAdministratorAndCanSignIn()
        Dim previousConfig = [GLOBAL].CONFIG
        Try
            ' The Pass database gets no extra rows, so no user exists before the control creates
            ' the first one.
            [GLOBAL].CONFIG = New CLS_Config99 With {.PassConnectionString = Database("SuperUser", "Pass", "SELECT 1")}
            Using host As New Form
                ' The control needs no dialog of its own; a plain Form hosts it, and Using
                ' disposes both after the checks.
                Dim superUser As New DORVOVIK.Controls.BasicCreateSuperUserUserControl With {.License = "SERIE-1"}
                host.Controls.Add(superUser)
                Dialogs.Type(superUser, "InitialsTextEdit", "LR")
                Dialogs.Type(superUser, "NameTextEdit", "Luis Ramos")
                Dialogs.Type(superUser, "UserNameTextEdit", "luis")
                Dialogs.Type(superUser, "EmailTextEdit", "luis@")
                ' With the address cut off after the @ and no password typed yet, the form is
                ' invalid.
                Assert.False(superUser.ControlConfigurationIsValid())

                Dialogs.Type(superUser, "EmailTextEdit", "luis@example.org")
                Dialogs.Type(superUser, "PasswordTextEdit", "clave")
                Assert.True(superUser.ControlConfigurationIsValid())
                ' CreateUser is expected to give a positive number for the new user.
                Assert.True(superUser.CreateUser() > 0)
            End Using

            ' The new user can be found by login and password in the configured Pass database, and
            ' is read back at level 1, the same level the signed-in user has in the first test.
            Assert.True(LORVAVEX.EVRERA.Classes.CLS_USUARIO.ExistUsuario_("luis", "clave", [GLOBAL].CONFIG.PassConnectionString))
            Dim created = LORVAVEX.EVRERA.Classes.CLS_USUARIO.GetUsuaurioByLogin_("luis")
            Assert.Equal(1, created.Nivel)
            Assert.Equal("LR", created.Iniciales)
        Finally
            [GLOBAL].CONFIG = previousConfig
        End Try
    End Sub

    <Fact>
    Public Sub AFormOptionOpensItsFormInsideTheMainWindow()
        Dim previousConfig = [GLOBAL].CONFIG
        Try
            ' The test expects ItemType 1 to resolve to this one EXEC02 row of type ASSEMBLY, so
            ' the option opens a form from an assembly; the same row with REPORTE further down is
            ' refused.
            [GLOBAL].CONFIG = New CLS_Config99 With {.WelraviaConnectionString = Database("FormOption", "Welravia", "INSERT INTO EXEC02 (tipo02, ruta02, icon02) VALUES ('ASSEMBLY', '', '')")}
            Using main As New MinetraMainMenuRibbonMDIForm
                ' The main window is shown first so that the option's form can open inside it.
                main.Show()
                ' FileFullPath names the assembly that holds xSaveAs, and Parameters names the
                ' form type after "Form=".
                Dim saveAs As New CLS_MenuOptionInfo With {.ItemType = 1, .ShortDescription = "Guardar como",
                                                           .FileFullPath = GetType(xSaveAs).Assembly.Location,
                                                           .Parameters = "Form=LORVAVEX.MINETRA.WinForms.Common.Forms.xSaveAs"}

                ' Call is needed to use a method of a new object as a statement; ParentForm makes
                ' the opened form a child of main.
                Call New CLS_EXEC_MENU_OPTIONS With {.ParentForm = main}.ExecuteOptionMenu(saveAs, 1, 0)

                ' Assert.Single fails on zero or several children and returns the one found; its
                ' title is expected to come from ShortDescription.
                Dim child As Form = Assert.Single(main.MdiChildren)
                Assert.IsType(Of xSaveAs)(child)
                Assert.Equal("Guardar como", child.Text)
                Assert.True(child.Visible)
            End Using
        Finally
            [GLOBAL].CONFIG = previousConfig
        End Try
    End Sub

    <Fact>
    Public Sub AnOptionOfATypeThatCannotRunIsRefused()
        Dim previousConfig = [GLOBAL].CONFIG
        Try
            [GLOBAL].CONFIG = New CLS_Config99 With {.WelraviaConnectionString = Database("ReportOption", "Welravia", "INSERT INTO EXEC02 (tipo02, ruta02, icon02) VALUES ('REPORTE', '', '')")}
            Dim report As New CLS_MenuOptionInfo With {.ItemType = 1, .ShortDescription = "Ventas del mes"}

            ' The option type REPORTE cannot run, and its name is expected in the exception's
            ' message; no ParentForm is needed for the refusal.
            Dim refused = Assert.Throws(Of NotSupportedException)(Sub() Call New CLS_EXEC_MENU_OPTIONS().ExecuteOptionMenu(report, 1, 0))
            Assert.Contains("REPORTE", refused.Message)
        Finally
            [GLOBAL].CONFIG = previousConfig
        End Try
    End Sub

End Class

''' <summary>
''' The WinForms framework's windows that need no database.
''' </summary>
Public Class WinFormsFrameworkTests

    <Fact>
    Public Sub TheProgressWindowFollowsItsTableWithinItsRange()
        ' The progress window is built over a table and follows the rows added to it.
        Dim table As New LORVAVEX.EVRERA.Data.GeneralTables.ProgressTableDataTable
        Using progress As New xFrmProgress(table)
            progress.ProgressBarControl1.Properties.Maximum = 50
            progress.Show()
            Dim row = table.NewRow()
            ' The row is added before its values change, so the window sees changes to a row
            ' already in the table.
            table.Rows.Add(row)

            row.Value = 20
            Assert.Equal(20, progress.ProgressBarControl1.Position)
            row.Message = "Copiando archivos"
            row.Value = 80
            ' 80 is past the Maximum of 50, so the position stops at 50; the message set just
            ' before shows in MessageLabel.
            Assert.Equal(50, progress.ProgressBarControl1.Position)
            Assert.Equal("Copiando archivos", progress.Controls.Find("MessageLabel", True).Single().Text)
        End Using
    End Sub

    <Fact>
    Public Sub SaveAsRefusesANameInUseAndTakesANewOne()
        ' The name in use is stored with spaces around it and in another case, to show that both
        ' are ignored when comparing.
        Using dialog As New xSaveAs With {.NotAllowedNames = New List(Of String) From {" Clientes "}}
            dialog.Show()
            Dialogs.Type(dialog, "NameTextBox", "clientes")
            Dialogs.Click(dialog, "AcceptButtonControl")
            ' DialogResult stays None, so the dialog stays open and no name is taken.
            Assert.Equal(DialogResult.None, dialog.DialogResult)
            Assert.Equal(String.Empty, dialog.SelectedName)
            Assert.Contains("en uso", dialog.Controls.Find("ErrorLabel", True).Single().Text)

            ' The spaces around the new name are trimmed from SelectedName.
            Dialogs.Type(dialog, "NameTextBox", "  Proveedores ")
            Dialogs.Click(dialog, "AcceptButtonControl")
            Assert.Equal(DialogResult.OK, dialog.DialogResult)
            Assert.Equal("Proveedores", dialog.SelectedName)
        End Using
    End Sub

    <Fact>
    Public Sub TheConductimeterBringsTheReadingTo25Degrees()
        Using meter As New xEBC550010
            meter.Show()
            ' No button is pressed: the result label is expected to update as the two values
            ' change.
            CType(meter.Controls.Find("MeasuredNumericUpDown", True).Single(), NumericUpDown).Value = 100D
            CType(meter.Controls.Find("TemperatureNumericUpDown", True).Single(), NumericUpDown).Value = 30D

            ' 2 %/°C over 5 °C: 100 / 1.10
            Assert.Equal((100D / 1.1D).ToString("N2"), meter.Controls.Find("ResultLabel", True).Single().Text)
        End Using
    End Sub

End Class

''' <summary>
''' Answers the framework's modal dialogs from a test: the action runs on the dialog once it shows.
''' </summary>
Friend Module Dialogs

    ''' <summary>
    ''' WhenShown checks every 50 ms for an open, visible form of type T for which Ready holds, and
    ''' runs Action once on the first one found. It returns at once, so it is called before the code
    ''' that shows the form.
    ''' </summary>
    Public Sub WhenShown(Of T As Form)(ByVal Ready As Func(Of T, Boolean), ByVal Action As Action(Of T))
        ' A WinForms timer ticks on the thread that made it while that thread's message loop runs,
        ' so Action runs on the UI thread, where it can touch the dialog's controls.
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   Dim shown = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(f) f.Visible AndAlso Ready(f))
                                   If shown Is Nothing Then Return
                                   ' The timer is stopped and disposed before Action, so Action
                                   ' runs only once even if it shows another window. It can also
                                   ' start its own WhenShown, as the wrong-password test does.
                                   timer.Stop()
                                   timer.Dispose()
                                   Action(shown)
                               End Sub
        timer.Start()
    End Sub

    ''' <summary>Answers the sign-in window (xLogin) as "ana" with "s3creto"; Shown gets the project it names.</summary>
    Public Sub SignInAsAna(ByVal Shown As Action(Of String))
        ' Ready is always True, so the first visible xLogin is answered.
        WhenShown(Of xLogin)(Function(d) True, Sub(d)
                                                   Shown(d.ProjectName)
                                                   Type(d, "UserTextBox", "ana")
                                                   Type(d, "PasswordTextBox", "s3creto")
                                                   Click(d, "AcceptButtonControl")
                                               End Sub)
    End Sub

    ''' <summary>
    ''' Find searches all nested controls, and Single fails unless exactly one control has the name.
    ''' </summary>
    Public Sub Type(ByVal Owner As Control, ByVal ControlName As String, ByVal Text As String)
        Owner.Controls.Find(ControlName, True).Single().Text = Text
    End Sub

    Public Sub Click(ByVal Owner As Form, ByVal ControlName As String)
        ' The control found must be a Button; PerformClick raises its Click as a user's click
        ' would.
        CType(Owner.Controls.Find(ControlName, True).Single(), Button).PerformClick()
    End Sub

End Module
