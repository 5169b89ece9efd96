' Builds a read-only history of versions for one satellite inside a vertical grid. Callers set
' SatelliteName, OldVersion and NewVersion before the form loads, because Form_Load calls
' LoadData, which passes them to GetVersiones. Each returned version becomes a category row with
' three child rows: date, bulletin text and bulletin URL. Each helper wraps its failure in an
' exception with a Spanish prefix, so a message shown to the user can nest, as "Error al cargar
' las versiones: Error al crear la fila del boletín: ...".
Imports DevExpress.XtraBars.Ribbon
Imports DevExpress.XtraVerticalGrid
Imports DevExpress.XtraEditors
Imports System.Text.RegularExpressions
Namespace Forms
Public Class xCNC290010

#Region "PROPIEDADES"

    Public Property SatelliteName As String
    Public Property OldVersion As String
    Public Property NewVersion As String

#End Region

#Region "FUNCIONES PRIVADAS DEL FORMULARIO"

    ''' <summary>
    ''' Makes a detached row with no editor of its own; the caller adds it to a category. The first
    ''' argument is assigned to AllowEdit unchanged.
    ''' </summary>
    Private Function FillRowWithText(ByVal ReadOnly_ As Boolean, ByVal sCaption As String, ByVal sValue As Object) As DevExpress.XtraVerticalGrid.Rows.EditorRow
        Try
            Dim row As New DevExpress.XtraVerticalGrid.Rows.EditorRow

            row.Properties.Caption = sCaption
            row.Properties.Value = sValue
            row.Properties.AllowEdit = ReadOnly_

            Return row
        Catch ex As Exception
            Throw New Exception(String.Format("Error al crear la fila: {0}", ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Turns a bulletin's HTML into plain text for a read-only, word-wrapping memo row captioned
    ''' "Boletin".
    ''' </summary>
    Private Function FillRowWithMemoEdit(ByVal oValue As Object) As DevExpress.XtraVerticalGrid.Rows.EditorRow
        Try


            ' Removes every span from "<" to the next ">"; entities such as "&nbsp;" and "&gt;"
            ' are not tags, so they are still there for the replacements below.
            oValue = Regex.Replace(oValue, "<[^>]*>", String.Empty)
            ' A Nothing bulletin reaches Regex.Replace as a null string and throws; the Catch
            ' below rethrows it with the bulletin prefix.
            Dim Comment As String
            Comment = oValue.ToString.Replace("<p align=""justify"">", "").Replace("</p>", vbCrLf).Replace("&nbsp;", " ")
            Comment = Comment.Replace("<b>", "").Replace("</b>", "")
            Comment = Comment.Replace("<ul>", "").Replace("</ul>", vbCrLf)
            Comment = Comment.Replace("<li>", "").Replace("</li>", vbCrLf)
            Comment = Comment.Replace("<br>", vbCrLf).Replace("<i>", "")
            Comment = Comment.Replace("</i>", "").Replace("<font color=""#990000"">", "")
            Comment = Comment.Replace("</font>", "").Replace("&gt;", ">")
            Dim PrimeraFila As DevExpress.XtraVerticalGrid.Rows.EditorRow = FillRowWithText(False, "Boletin", Comment)
            ' Every call registers a new repository item with the grid, so each version row gets
            ' its own memo editor.
            Dim repositoryItemMemoEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemMemoEdit = CType(Me.VGridControl1.RepositoryItems.Add("MemoEdit"), DevExpress.XtraEditors.Repository.RepositoryItemMemoEdit)

            With repositoryItemMemoEdit1
                .AllowHtmlDraw = DevExpress.Utils.DefaultBoolean.True
                .WordWrap = True
                .ReadOnly = True
                .AutoHeight = True
                .Appearance.TextOptions.WordWrap = CType(-1, DevExpress.Utils.WordWrap)
            End With

            PrimeraFila.Properties.RowEdit = repositoryItemMemoEdit1

            Return PrimeraFila
        Catch ex As Exception
            Throw New Exception(String.Format("Error al crear la fila del boletín: {0}", ex.Message))

        End Try
    End Function

    ''' <summary>
    ''' Shows the bulletin URL through a hyperlink editor; like the memo row, each call adds its own
    ''' repository item to the grid.
    ''' </summary>
    Private Function FillRowWithHyperLink(oValue As Object) As DevExpress.XtraVerticalGrid.Rows.EditorRow
        Try
            Dim row = Me.FillRowWithText(True, "URL del Boletin", oValue)
            Dim URLHyperlinkEdit As DevExpress.XtraEditors.Repository.RepositoryItemHyperLinkEdit = CType(Me.VGridControl1.RepositoryItems.Add("HyperLinkEdit"), DevExpress.XtraEditors.Repository.RepositoryItemHyperLinkEdit)
            URLHyperlinkEdit.AutoHeight = True
            row.Properties.RowEdit = URLHyperlinkEdit
            Return row

        Catch ex As Exception
            Throw New Exception(String.Format("Error al crear la fila de la URL: {0}", ex.Message))
        End Try

    End Function
#End Region

#Region "FUNCIONES PUBLICAS DEL FORMULARIO"

    ''' <summary>
    ''' Fills the grid from the current property values; rows are only ever added, so calling it
    ''' twice lists every version twice.
    ''' </summary>
    Public Sub LoadData()

        Try
            Dim Versiones = Classes.CLS_ProductsProcess.GetVersiones(SatelliteName, OldVersion, NewVersion)
            ' Shows the versions in the reverse of the order GetVersiones returns: a result of A,
            ' B, C becomes rows C, B, A.
            Dim OrderedVersiones = Versiones.Reverse.ToArray()
            ' With no versions, no rows are added and the docking and width lines below are
            ' skipped.
            If OrderedVersiones.Length > 0 Then

                For Each version In OrderedVersiones
                    Dim Categoria As New DevExpress.XtraVerticalGrid.Rows.CategoryRow("Version " & version.Version)

                    With Categoria

                        ' The format gives day/month/year and a 24-hour time, so a quarter past
                        ' two in the afternoon shows as 14:15.
                        .ChildRows.Add(FillRowWithText(False, "Fecha de Creación", version.Fecha.ToString("dd/MM/yyyy HH:mm")))
                        .ChildRows.Add(FillRowWithMemoEdit(version.Boletin))
                        .ChildRows.Add(FillRowWithHyperLink(version.URLBoletin))
                    End With

                    Me.VGridControl1.Rows.Add(Categoria)
                Next
                Me.VGridControl1.Dock = System.Windows.Forms.DockStyle.Fill
                Me.VGridControl1.BestFit()
                ' Set after BestFit, so this fixed width of 620 replaces the width BestFit chose.
                Me.VGridControl1.RecordWidth = 620
            End If

        Catch ex As Exception
            Throw New Exception(String.Format("Error al cargar las versiones: {0}", ex.Message))
        End Try

    End Sub

#End Region

#Region "EVENTOS "

    Private Sub Form_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        ' The flag keeps the load body from running again while it is already running; Finally
        ' sets it back even when loading fails.
        If Me.bEnableEvents Then

            Me.bEnableEvents = False

            Cursor = System.Windows.Forms.Cursors.WaitCursor

            Try
                FormNameBarStaticItem.Caption = Me.Name
                Me.LoadData()
            Catch ex As Exception
                ' Errors are shown in an information box instead of being thrown, so the form
                ' still opens, with whatever rows were added before the failure.
                System.Windows.Forms.MessageBox.Show(String.Format("Ocurrió un error al cargar el formulario: {0}", ex.Message), _
                           "Aviso", _
                           System.Windows.Forms.MessageBoxButtons.OK, _
                           System.Windows.Forms.MessageBoxIcon.Information)
            Finally
                Me.bEnableEvents = True
                Cursor = System.Windows.Forms.Cursors.Default

            End Try

        End If

    End Sub

#End Region

End Class
End Namespace
