Imports LORVAVEX.MINETRA.CoreFoundation.Welravia.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Welravia.EntityObjects

Namespace Global.LORVAVEX.MINETRA.WinForms.Welravia
''' <summary>
''' Runs a menu option of the Welravia menu according to its type (EXEC02):
''' <list type="bullet">
''' <item>a form (types PROCNASA.DLL and ASSEMBLY, or a .dll file): the public form of the assembly
''' FileFullPath (or, without one, [type's path]\[option's ProgramCode].dll under the program's
''' folder) named by the parameter Form=..., or else by the option's Clave;</item>
''' <item>a web application (PROCNASA.WEBAPP, or an http/https address): opened in the browser;</item>
''' <item>a program (an .exe file): started with the option's parameters;</item>
''' <item>a book (the parameter OptionId=n): the eBook book n (xEBC100013).</item>
''' </list>
''' Any other option is refused with NotSupportedException.
''' </summary>
Public Class CLS_EXEC_MENU_OPTIONS

    ''' <summary>
    ''' ShowMode that opens the option's window inside ParentForm (an MDI window) rather than as a dialog.
    ''' </summary>
    Private Const ShowInParent As Integer = 1

    ''' <summary>
    ''' The main window the options' windows belong to.
    ''' </summary>
    Public Property ParentForm As Form

    ''' <summary>
    ''' Runs MenuOption. ShowMode ShowInParent opens its window as a child of ParentForm when that
    ''' is an MDI window, any other value as a dialog over it. WaitForExit other than 0 makes a
    ''' program option wait until the program ends.
    ''' </summary>
    Public Sub ExecuteOptionMenu(ByVal MenuOption As CLS_MenuOptionInfo, ByVal ShowMode As Integer, ByVal WaitForExit As Integer)
        If MenuOption Is Nothing Then Throw New ArgumentNullException("MenuOption")
        Dim optionType As CLS_OptionTypeInfo = If(MenuOption.ItemType > 0, New CLS_OptionType().GetEntityObject(MenuOption.ItemType), Nothing)
        Dim typeName As String = If(optionType Is Nothing, String.Empty, optionType.OptionType.Trim().ToUpperInvariant())
        Dim parameters As Dictionary(Of String, String) = ReadParameters(MenuOption.Parameters)
        Dim target As String = If(MenuOption.FileFullPath, String.Empty).Trim()

        If typeName = "PROCNASA.WEBAPP" OrElse target.StartsWith("http://", StringComparison.OrdinalIgnoreCase) OrElse target.StartsWith("https://", StringComparison.OrdinalIgnoreCase) Then
            If target.Length = 0 AndAlso optionType IsNot Nothing Then target = optionType.Path.Trim()
            Process.Start(target)
            Return
        End If

        If typeName = "PROCNASA.DLL" OrElse typeName = "ASSEMBLY" OrElse target.EndsWith(".dll", StringComparison.OrdinalIgnoreCase) Then
            If target.Length = 0 Then target = IO.Path.Combine(If(optionType Is Nothing, String.Empty, optionType.Path.Trim()), If(MenuOption.ProgramCode, String.Empty).Trim() & ".dll")
            Dim formName As String = If(parameters.ContainsKey("FORM"), parameters("FORM"), MenuOption.Clave)
            Me.ShowForm(CreateForm(InProgramFolder(target), formName), MenuOption, ShowMode)
            Return
        End If

        If target.EndsWith(".exe", StringComparison.OrdinalIgnoreCase) Then
            Dim program As New ProcessStartInfo(InProgramFolder(target), If(MenuOption.Parameters, String.Empty)) With {.UseShellExecute = False}
            program.WorkingDirectory = IO.Path.GetDirectoryName(program.FileName)
            Using started As Process = Process.Start(program)
                If WaitForExit <> 0 AndAlso started IsNot Nothing Then started.WaitForExit()
            End Using
            Return
        End If

        Dim bookId As Integer
        If parameters.ContainsKey("OPTIONID") AndAlso Integer.TryParse(parameters("OPTIONID"), bookId) AndAlso bookId > 0 Then
            Dim book = New LORVAVEX.MINETRA.CoreFoundation.eBook.DataLayer.CLS_Conf_Bloq().GetBook(bookId)
            If book Is Nothing Then Throw New Exception(String.Format("No existe el libro {0} de la opción {1}.", bookId, MenuOption.ShortDescription))
            Me.ShowForm(New LORVAVEX.MINETRA.WinForms.eBook.Forms.xEBC100013(book.TemplateId) With {.esVirtual = book.IsVirtualBook}, MenuOption, ShowMode)
            Return
        End If

        Throw New NotSupportedException(String.Format("La opción {0} es de un tipo que no se puede ejecutar ({1}).", MenuOption.ShortDescription, If(typeName.Length > 0, typeName, MenuOption.ItemType.ToString())))
    End Sub

    ''' <summary>
    ''' The option's parameters, "name=value" pairs separated by ';' or '&amp;', by upper-case name.
    ''' </summary>
    Private Shared Function ReadParameters(ByVal Parameters As String) As Dictionary(Of String, String)
        Dim result As New Dictionary(Of String, String)
        For Each pair As String In If(Parameters, String.Empty).Split({";"c, "&"c}, StringSplitOptions.RemoveEmptyEntries)
            Dim equals As Integer = pair.IndexOf("="c)
            If equals > 0 Then result(pair.Substring(0, equals).Trim().ToUpperInvariant()) = pair.Substring(equals + 1).Trim()
        Next
        Return result
    End Function

    Private Shared Function InProgramFolder(ByVal Path As String) As String
        Path = Path.Replace("\"c, IO.Path.DirectorySeparatorChar)
        Return If(IO.Path.IsPathRooted(Path), Path, IO.Path.Combine(Application.StartupPath, Path))
    End Function

    ''' <summary>
    ''' A new instance of the public form FormName (full or short name) of the assembly AssemblyPath.
    ''' </summary>
    Private Shared Function CreateForm(ByVal AssemblyPath As String, ByVal FormName As String) As Form
        If Not IO.File.Exists(AssemblyPath) Then Throw New IO.FileNotFoundException(String.Format("No se encontró el archivo {0}.", AssemblyPath), AssemblyPath)
        Dim library As Reflection.Assembly = Reflection.Assembly.LoadFrom(AssemblyPath)
        Dim formType As Type = library.GetExportedTypes().FirstOrDefault(Function(t) GetType(Form).IsAssignableFrom(t) AndAlso Not t.IsAbstract AndAlso
                                                                             (String.Equals(t.FullName, FormName, StringComparison.OrdinalIgnoreCase) OrElse String.Equals(t.Name, FormName, StringComparison.OrdinalIgnoreCase)))
        If formType Is Nothing Then Throw New Exception(String.Format("El archivo {0} no tiene la pantalla {1}.", IO.Path.GetFileName(AssemblyPath), FormName))
        Return CType(Activator.CreateInstance(formType), Form)
    End Function

    Private Sub ShowForm(ByVal Window As Form, ByVal MenuOption As CLS_MenuOptionInfo, ByVal ShowMode As Integer)
        If Not String.IsNullOrEmpty(MenuOption.ShortDescription) Then Window.Text = MenuOption.ShortDescription
        If ShowMode = ShowInParent AndAlso Me.ParentForm IsNot Nothing AndAlso Me.ParentForm.IsMdiContainer Then
            Window.MdiParent = Me.ParentForm
            Window.Show()
        Else
            Using Window
                Window.ShowDialog(Me.ParentForm)
            End Using
        End If
    End Sub

End Class
End Namespace
