Imports LORVAVEX.MINETRA.CoreFoundation.eBook.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects

''' <summary>
''' One option of the main window's menu, named by its code (ePREFIX_LNK): PerformOption opens the
''' window of this program or the eBook book that the code names, as a child of ParentForm when that
''' is an MDI window and as a dialog over it otherwise.
''' </summary>
Public Class clsOption

    Private ReadOnly _Code As String

    Public Sub New(ByVal OptionCode As String)
        _Code = If(OptionCode, String.Empty).Trim()
    End Sub

    ''' <summary>
    ''' The main window the option's window belongs to.
    ''' </summary>
    Public Property ParentForm As Form

    ''' <summary>
    ''' Opens what the code names. A code without a name is refused; so is a name that is neither a
    ''' window of this program nor an active book of the registry.
    ''' </summary>
    Public Sub PerformOption()
        Dim Name As String = _Code
        For Each Prefix As String In {ePREFIX_LNK.PREFIX_BOOK, ePREFIX_LNK.PREFIX_LINK}
            If Name.StartsWith(Prefix, StringComparison.OrdinalIgnoreCase) Then
                Name = Name.Substring(Prefix.Length)
                Exit For
            End If
        Next
        If Name.Length = 0 Then Throw New Exception("La opción no tiene asignado un libro ni una pantalla.")

        Dim WindowType As Type = GetType(clsOption).Assembly.GetTypes().FirstOrDefault(
            Function(t) GetType(Form).IsAssignableFrom(t) AndAlso Not t.IsAbstract AndAlso String.Equals(t.Name, Name, StringComparison.OrdinalIgnoreCase) AndAlso
                        t.GetConstructor(Type.EmptyTypes) IsNot Nothing)
        If WindowType IsNot Nothing Then
            Show(CType(Activator.CreateInstance(WindowType), Form))
            Return
        End If

        Dim Book As CLS_BookInfo = New CLS_Conf_Bloq().GetBook(Name)
        If Book Is Nothing OrElse Book.Id <= 0 Then Throw New Exception(String.Format("No existe el libro {0}.", Name))
        Show(New LORVAVEX.MINETRA.WinForms.eBook.Forms.xEBC100013(Book.TemplateId) With {.esVirtual = Book.IsVirtualBook, .Text = Book.Name})
    End Sub

    Private Sub Show(ByVal Window As Form)
        If ParentForm IsNot Nothing AndAlso ParentForm.IsMdiContainer Then
            Window.MdiParent = ParentForm
            Window.Show()
        Else
            Using Window
                Window.ShowDialog(ParentForm)
            End Using
        End If
    End Sub

End Class
