Imports System.IO
Imports DevExpress.XtraWizard
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports Xunit

''' <summary>
''' Rules of 001's windows that need no server: the header page editor's moves, the import's
''' chosen workbook and its check of the mapped columns.
''' </summary>
Public Class EBookLabFormTests

    <Fact>
    Public Sub HeaderPagesMoveWithTheirTabsAndTheFirstPageStays()
        Dim pages As New List(Of CLS_TemplateHeaderPageInfo) From {
            New CLS_TemplateHeaderPageInfo With {.Id = 1, .Name = "General", .Order = 0},
            New CLS_TemplateHeaderPageInfo With {.Id = 2, .Name = "Datos", .Order = 1},
            New CLS_TemplateHeaderPageInfo With {.Id = 3, .Name = "Notas", .Order = 2}}
        Dim tabs As New TabControl()
        For Each page In pages
            tabs.TabPages.Add(New TabPage(page.Name))
        Next
        Using editor As New HeaderPageEditor()
            editor.SetHeaderPages(pages)
            editor.SetPageTabs(tabs)
            editor.Show()
            Dim grid = CType(editor.Controls.Find("grdBuscar", True)(0), DataGrid)
            ' Xvfb without a window manager never activates a window, so the activation that loads
            ' the pages is raised here.
            GetType(Form).GetMethod("OnActivated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(editor, {EventArgs.Empty})
            Application.DoEvents()
            Dim up = CType(editor.Controls.Find("btnUpTabPage", True)(0), Button)
            Dim down = CType(editor.Controls.Find("btnDonwTabPage", True)(0), Button)

            ' The last page goes up one place, and its tab with it.
            SelectRow(grid, 2)
            up.PerformClick()
            Assert.Equal({0, 2, 1}, pages.Select(Function(p) p.Order).ToArray())
            Assert.Equal({"General", "Notas", "Datos"}, tabs.TabPages.Cast(Of TabPage)().Select(Function(t) t.Text).ToArray())

            ' From the second row it cannot go up past the first page, nor can the first page go down.
            SelectRow(grid, 1)
            up.PerformClick()
            SelectRow(grid, 0)
            down.PerformClick()
            Assert.Equal({0, 2, 1}, pages.Select(Function(p) p.Order).ToArray())

            ' Down swaps the page with the next one.
            SelectRow(grid, 1)
            down.PerformClick()
            Assert.Equal({0, 1, 2}, pages.Select(Function(p) p.Order).ToArray())
            Assert.Equal({"General", "Datos", "Notas"}, tabs.TabPages.Cast(Of TabPage)().Select(Function(t) t.Text).ToArray())
        End Using
    End Sub

    ''' <summary>
    ''' Mono's DataGrid fails inside its CurrentCell setter when rows reach an emptied grid that is
    ''' shown (IndexOutOfRange in Edit) and leaves its re-entry flag set, after which it takes no
    ''' current cell; the flag is cleared before the row is chosen.
    ''' </summary>
    Private Shared Sub SelectRow(ByVal grid As DataGrid, ByVal row As Integer)
        Dim monoFlag = GetType(DataGrid).GetField("setting_current_cell", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        If monoFlag IsNot Nothing Then monoFlag.SetValue(grid, False)
        grid.CurrentCell = New DataGridCell(row, 0)
    End Sub

    <Fact>
    Public Sub TheChosenWorkbookIsMeasuredAndTheImportGoesOnToItsSheets()
        Dim book As String = Path.Combine(Path.GetTempPath(), "libro-" & Guid.NewGuid().ToString("N") & ".xls")
        SpreadsheetHelperTests.WriteWorkbook(book)
        Try
            Using boxes As New MessageBoxes(), importer As New ExcelImportForm()
                importer.Show()
                Application.DoEvents()
                Dim wizard = CType(importer.Controls.Find("ImportWizard", True)(0), WizardControl)
                Dim nextButton = wizard.Controls.OfType(Of FlowLayoutPanel)().Single().Controls.OfType(Of Button)().Single(Function(b) b.Text = "&Próximo")
                nextButton.PerformClick()
                importer.Controls.Find("FileNameTextBox", True)(0).Text = book
                nextButton.PerformClick()

                Assert.Equal("SheetPage", wizard.SelectedPage.Name)
                Assert.Equal({"Hoja1"}, CType(importer.Controls.Find("SheetList", True)(0), ListBox).Items.Cast(Of String)())
                Assert.True(importer.Controls.Find("HeaderCheckBox", True)(0).Enabled)
                Assert.Empty(boxes.Texts)

                ' ExcelImportForm2 holds the name in a TextEdit.
                Dim size As Long
                Assert.True(SpreadsheetHelper.TryGetFileLength(New DevExpress.XtraEditors.TextEdit With {.Text = book}, size))
                Assert.Equal(New FileInfo(book).Length, size)
                Assert.False(SpreadsheetHelper.TryGetFileLength(New DevExpress.XtraEditors.TextEdit With {.Text = book & ".no"}, size))
                Assert.Equal({"No existe el archivo a Importar"}, boxes.Texts)
            End Using
        Finally
            File.Delete(book)
        End Try
    End Sub

    <Fact>
    Public Sub MappedNumberColumnsAreSummedAndAWrongCellIsReportedByRow()
        Dim source As New DataTable("Hoja")
        source.Columns.Add("A")
        source.Columns.Add("B")
        source.Columns.Add("C")
        source.Columns.Add("D")
        source.Rows.Add("1234", "7", "x", "25,12,2020")
        source.Rows.Add("0.5", "", "y", "")
        source.Rows.Add("", "ocho", "z", "")
        Dim mapping As New DataTable("Tabla Columnas")
        For Each name In {"#", "Modificado", "Nombre columna", "Tipo de dato", "Datos Columna Excel"}
            mapping.Columns.Add(name)
        Next
        mapping.Rows.Add("A", "Modificado", "Saldo", "Numérico", "")
        mapping.Rows.Add("B", "Modificado", "Cantidad", "Numérico", "")
        mapping.Rows.Add("C", "Modificado", "Nota", "Texto", "anterior")
        mapping.Rows.Add("D", "Modificado", "Entrega", LORVAVEX.EVRERA.GLOBAL.DB_DATE_VAL, "")
        Using window As New Form()
            Dim preview As New DataGrid With {.DataSource = source.DefaultView}
            Dim columns As New DataGrid With {.DataSource = mapping.DefaultView}
            window.Controls.Add(preview)
            window.Controls.Add(columns)
            window.Show()
            Dim culture = Threading.Thread.CurrentThread.CurrentCulture
            Threading.Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.InvariantCulture
            Try
                ' A "FILA : n" result is shown but does not fail the check; only "Error" would.
                Assert.True(SpreadsheetHelper.ValidateGridRows(preview, columns))
            Finally
                Threading.Thread.CurrentThread.CurrentCulture = culture
            End Try
            Assert.Equal("1,234.5", CStr(mapping.Rows(0)(4)))
            Assert.Equal("FILA : 3", CStr(mapping.Rows(1)(4)))
            Assert.Equal("", CStr(mapping.Rows(2)(4)))
            ' Dates are day, month, year.
            Assert.Equal("0", CStr(mapping.Rows(3)(4)))
        End Using
    End Sub

End Class
