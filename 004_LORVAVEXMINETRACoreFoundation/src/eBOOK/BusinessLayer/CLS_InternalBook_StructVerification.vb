' Finds every public class in the running assembly that implements IInternalBook, creates an
' instance of each and passes its name, description, field template, version and fixed-table flag
' to VerifyBookStruct. VerifyBookStruct either saves a newer template version for a book that
' already exists, or creates the template, the book record and its tables. After each book, a
' dispatch on the book name seeds default rows or runs extra setup for particular books. Progress
' is written to the first row of ProgressTable, which a caller can replace to watch the run.
Imports System.Reflection
Imports System.Collections.Generic
Imports System.Linq
Imports System.Windows.Forms
Imports Procnasa = LORVAVEX.EVRERA
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks

Namespace eBOOK.BusinessLayer
Public Class CLS_InternalBook_StructVerification
    ''' <summary>
    ''' Backing field for ProgressTable; its first row is the only one the verification loop
    ''' updates.
    ''' </summary>
    Protected m_ProgressTable As PROCNASA.Data.GeneralTables.ProgressTableDataTable

    Public Sub New()
        ' Guarantees a table exists even if the caller never assigns one.
        If ProgressTable Is Nothing Then ProgressTable = New PROCNASA.Data.GeneralTables.ProgressTableDataTable
    End Sub

    Public Property ProgressTable As PROCNASA.Data.GeneralTables.ProgressTableDataTable
        Get
            Return m_ProgressTable
        End Get
        Set(value As PROCNASA.Data.GeneralTables.ProgressTableDataTable)
            m_ProgressTable = value
        End Set
    End Property

    Public Function ExecuteBookVerification() As Integer
        Try
            ' GetExportedTypes returns only public types, so non-public book classes are never
            ' verified.
            Dim Types() As System.Type = System.Reflection.Assembly.GetExecutingAssembly().GetExportedTypes()
            If Types IsNot Nothing AndAlso Types.Length > 0 Then
                Dim BookIClass As New List(Of IInternalBook)
                Dim tp As System.Type
                For Each t As System.Type In Types
                    tp = t
                    If tp.IsClass Then
                        If GetType(InternalBooks.IInternalBook).IsAssignableFrom(tp) Then
                            ' CreateInstance by full name uses the public parameterless
                            ' constructor, and books are processed in the order reflection returns
                            ' them.
                            BookIClass.Add(DirectCast(System.Reflection.Assembly.GetExecutingAssembly.CreateInstance(tp.FullName), IInternalBook))
                        End If
                    End If
                Next

                ' Checked again because a caller may set the property to Nothing after
                ' construction; a blank row is added so Rows(0) below exists.
                If ProgressTable Is Nothing Then ProgressTable = New PROCNASA.Data.GeneralTables.ProgressTableDataTable
                If ProgressTable IsNot Nothing AndAlso ProgressTable.Rows.Count <= 0 Then ProgressTable.Rows.Add(ProgressTable.NewRow)

                Dim cProgress As PROCNASA.Data.GeneralTables.ProgressTableRow = DirectCast(ProgressTable.Rows(0), PROCNASA.Data.GeneralTables.ProgressTableRow)
                ' Each book adds the same rounded share. For 7 books, 100/7 = 14.28 rounds to 14
                ' and the bar ends at 98. For 8 books, 12.5 rounds to even, giving 12, and the bar
                ' ends at 96.
                Dim UnitValue As Integer = CInt(100.0 / BookIClass.Count)
                cProgress.Value = 0
                cProgress.Maximum = 100
                ' DoEvents lets the UI message loop repaint controls bound to the progress row
                ' during this long synchronous run.
                Application.DoEvents()
                For Each Book As IInternalBook In BookIClass
                    cProgress.Message = String.Format("Verificando libro : {0}", Book.BookName)
                    Dim actualizacionHecha As Boolean
                    ' The last argument receives VerifyBookStruct's BookCreated flag.
                    VerifyBookStruct(Book.BookName, Book.BookDescription, Book.GetTemplateFieldStruct(), Book.Version, Book.FixedHeaderTable, actualizacionHecha)

                    ' Each Case builds a throwaway instance only to read its BookName, trimmed and
                    ' upper-cased like the tested name. The first matching Case wins.
                    Select Case Book.BookName.ToString.Trim.ToUpper

                        Case New InternalBooks.CLS_ScheduleActivityTypes().BookName.Trim().ToUpper
                            ' Late-bound call through Object, resolved at run time, so a book
                            ' without this method fails only when reached.
                            CObj(Book).InsertaRegistrosDefault()

                        Case New InternalBooks.CLS_ScheduleUserBookConfigurationBAL().BookName.Trim().ToUpper
                            CObj(Book).InsertaRegistrosDefault()

                        Case New CLS_PasswordsTable().BookName.Trim().ToUpper
                            ' Setup runs on a new instance, not on the reflected Book object.
                            Dim oPass As New CLS_PasswordsTable
                            oPass.UpdateFromTabPass()

                        Case New InternalBooks.CLS_ScheduleConfigBAL().BookName.Trim().ToUpper
                            Dim oScheduleConfig As New InternalBooks.CLS_ScheduleConfigBAL
                            oScheduleConfig.GetOrInstallDefaultSchedule()

                        Case New InternalBooks.CLS_ContactDirectoryConfigBAL().BookName.Trim().ToUpper
                            Dim i As New InternalBooks.CLS_ContactDirectoryConfigBAL
                            i.GetOrInstallDefaultDirectory()

                        Case New InternalBooks.CLS_ForumTopic().BookName.Trim().ToUpper
                            Dim i As New InternalBooks.CLS_ForumTopic
                            i.InstallDefaultTopics()

                        Case New InternalBooks.CLS_TiposDeCuentaBAL().BookName.Trim().ToUpper
                            Dim bTpsCtas As New InternalBooks.CLS_TiposDeCuentaBAL
                            bTpsCtas.InsertaRegistrosDefault()

                        Case New CLS_MesesBAL().BookName.Trim().ToUpper
                            Dim oMonths = New CLS_MesesBAL
                            oMonths.InsertaRegistrosDefault()
                            oMonths.CreateOrUpdateHelperMonths()
                            oMonths.CreateOrUpdateHelperMonths2()

                        Case New InternalBooks.CLS_AniosBAL().BookName.Trim().ToUpper
                            Dim bTpsCtas As New InternalBooks.CLS_AniosBAL
                            bTpsCtas.InsertaRegistrosDefault()

                        ' Matched against a literal name rather than an instance's BookName.
                        Case "CLS_ClaveBusquedaBAL".Trim.ToUpper
                            Dim Bo As New LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks.CLS_ClaveBusquedaBAL
                            Bo.InsertaRegistrosDefault()

                        Case (New Internalbooks.CLS_TipoMovimientosBAL).BookName.Trim().ToUpper
                            Dim i As New Internalbooks.CLS_TipoMovimientosBAL
                            i.InsertaRegistrosDefault()

                        Case New InternalBooks.CLS_AyudaTablerosCrystalBAL().BookName.Trim().ToUpper
                            Dim BookHelpDescrCRY As New Internalbooks.CLS_AyudaTablerosCrystalBAL
                            BookHelpDescrCRY.InsertaRegistrosDefault()

                        Case (New Internalbooks.CLS_iDigitalizador_DoctosBAL).BookName.ToString.Trim().ToUpper
                            Dim oIDigitalizadorDoctosBAL As New Internalbooks.CLS_iDigitalizador_DoctosBAL()
                            oIDigitalizadorDoctosBAL.AlterTable_iDigitalizador()

                        Case (New Internalbooks.CLS_Sender_BAL).BookName.ToString.Trim().ToUpper
                            Dim oSenderDocumentsBAL As New Internalbooks.CLS_Sender_BAL()
                            oSenderDocumentsBAL.InsertaRegistrosDefault()

                    End Select

                    cProgress.Value += UnitValue
                    Application.DoEvents()
                Next
            End If
        Catch ex As Exception
            ' The error is logged and rethrown, so books after the failing one are neither
            ' verified nor seeded.
            Console.WriteLine(String.Format("Error durante la verificación y actualización de los libros de sistema. {0}", ex.Message))
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns 0 for invalid input or an existing book. For a new book it returns the result of
    ''' CreateNormalBookTables. BookCreated is True only when the book record was created here.
    ''' </summary>
    Public Shared Function VerifyBookStruct(ByVal BookName As String, ByVal BookDescription As String, ByVal Fields As CLS_Template_Field_Collection, ByVal BookVersion As String, ByVal FixedTableName As Boolean, ByRef BookCreated As Boolean) As Integer
        BookCreated = False

        ' A missing or blank name, or an empty field collection, skips all database work and
        ' leaves BookCreated False.
        If Not BookName Is Nothing AndAlso BookName.Trim <> String.Empty AndAlso Not Fields Is Nothing AndAlso Fields.Count > 0 Then
            Dim oBook As New CLS_Book
            ' An id above zero means the book already exists, so only its template may change.
            Dim BookId As Integer = oBook.GetId(BookName)
            If BookId > 0 Then
                BookCreated = False
                Dim bn As CLS_BookInfo = oBook.GetBook(BookId)
                ' An existing book with no template id is left untouched.
                If bn.TemplateId > 0 Then
                    Dim BookPlantilla As New CLS_Template(bn.TemplateId)
                    BookPlantilla.TemplateType = CLS_TemplateInfo.eType.Book
                    ' The new fields are assigned before the version test but reach storage only
                    ' if Save runs.
                    BookPlantilla.Fields = Fields

                    ' Versions that both parse as numeric versions compare part by part, so "1.10"
                    ' sorts above "1.9"; others compare as case-insensitive text. An empty version always saves.
                    If String.IsNullOrEmpty(BookVersion) OrElse (NOT String.IsNullOrEmpty(BookVersion) AndAlso CompareBookVersion(BookVersion, BookPlantilla.Version) > 0) Then
                        BookPlantilla.Version = BookVersion
                        BookPlantilla.Save()
                    End If
                End If
            Else
                ' New book path: the template is saved first because the book record needs its id.
                BookCreated = True

                Dim BookPlantilla As New CLS_Template
                Dim result As Integer
                With BookPlantilla
                    .Description = BookName
                    .LastPassword = PROCNASA.GLOBAL.gUsuario.Login
                    .Fields = Fields
                    .Version = BookVersion
                    .TemplateType = CLS_TemplateInfo.eType.Book
                    result = .Save()
                    ' A non-positive save result stops creation before any book record or tables
                    ' exist.
                    If result <= 0 Then Throw New Exception(String.Format("Hubo un problema al crear la plantilla del libro {0}", .Description.Trim))
                End With

                Dim InternalBook As New CLS_BookInfo

                With InternalBook
                    .ActualFolio = 1
                    .Description = BookDescription
                    .InitialFolio = 1
                    .IsInternalBook = True
                    .LastUser = PROCNASA.GLOBAL.gUsuario.Login
                    .Name = BookName
                    ' Links the book to the template just saved.
                    .TemplateId = result
                    ' With fixed names the header and detail tables take the book name; otherwise
                    ' they are left as the new CLS_BookInfo holds them.
                    If FixedTableName Then
                        .HeaderTableName = BookName
                        .DetailTableName = BookName & ""
                    End If
                    oBook.Save(InternalBook)
                    .ModuleName = ""
                End With

                ' Creates the physical tables for the saved book record.
                Return oBook.CreateNormalBookTables(InternalBook)
            End If
        End If
        Return 0
    End Function

    Private Shared Function CompareBookVersion(ByVal a As String, ByVal b As String) As Integer
        Dim va As System.Version = Nothing
        Dim vb As System.Version = Nothing
        ' "1.10" against "1.9" both parse, giving a positive result. "abc" against "1.0" falls
        ' back to text comparison. An empty or Nothing template version fails to parse, so any
        ' non-empty supplied version compares greater as text.
        If System.Version.TryParse(a, va) AndAlso System.Version.TryParse(b, vb) Then Return va.CompareTo(vb)
        Return String.Compare(a, b, True)
    End Function
End Class
End Namespace
