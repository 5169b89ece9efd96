Imports DevExpress.XtraBars

Partial Public NotInheritable Class BookSelectionForm
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm


#Region "Declaraciones"

    ''' <summary>
    ''' The constructor sets tlLoad so that the Load handler builds the tree and grid only on the
    ''' first Load of this instance.
    ''' </summary>
    Public Sub New()

        ' Llamada necesaria para el Diseñador de Windows Forms.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        tlLoad = True

    End Sub

    ' DECLARA LA VARIABLE DE CONTROL DE LA PRIMERA CARGA DEL FORMULARIO
    Dim tlLoad As Boolean

    ''' <summary>
    ''' The double-click handler clears this flag while it loads or expands a node and sets it back
    ''' in its Finally block. A second double-click, processed by Application.DoEvents during the
    ''' query, is then ignored instead of starting a nested load.
    ''' </summary>
    Dim tlPuedeCambiarSeleccion As Boolean = True      ' DETERMINA SI SE PUEDE EXPANDIR EL NODO SELECCIONADO EN EL ARBOL

    ''' <summary>
    ''' Holds a flat copy of the tree that LoadChapters and AddChildNodes fill: one row per node,
    ''' with an indented display text and a key path. The preview grid is bound to its DefaultView,
    ''' and the search box filters that view.
    ''' </summary>
    Dim mtdtDatosArbol As System.Data.DataTable
    Dim tbcCampos As System.Windows.Forms.DataGridTableStyle
    ''' <summary>
    ''' Running count of nodes added, shown in ProgressLabel. Nothing here resets it; it is only
    ''' incremented.
    ''' </summary>
    Dim gintAcciones As Integer

    ''' <summary>
    ''' The caller reads these after the form closes. CheckedCount is the number of valid entries,
    ''' because both arrays start with one empty slot even when nothing is checked.
    ''' </summary>
    Public CheckedCount As Integer = 0
    Public CheckedTags() As String        ' ARREGLO CON LOS VALORES SELECCIONADOS
    Public CheckedTexts() As String       ' ARREGLO CON LOS TEXTOS SELECCIONADOS

    ''' <summary>
    ''' Set through SetSourceTable. It is the in-memory data that LoadChapters and AddChildNodes
    ''' group into tree levels, and whose column types decide how filter criteria are written.
    ''' </summary>
    Dim mdtDatasetColumnasReporte As System.Data.DataTable
    Dim mdtDatasetTablas As System.Data.DataTable

    ''' <summary>
    ''' Set by Confirm when a node is selected, or by a function key. The caller reads them through
    ''' GetSelectedValue and GetSelectedText.
    ''' </summary>
    Dim mstrValorSeleccionado As String  ' VALOR SELECCIONADO
    Dim mstrTextoSeleccionado As String ' TEXTO VISIBLE SELECCIONADO
    ''' <summary>
    ''' Join text inserted into the SQL built by LoadRootNodes and LoadNodeChildren. SetRootKey must
    ''' store it before the form loads.
    ''' </summary>
    Dim mstrJoinsArbol As String

#End Region

    ' Funciones Get y Set Objeto DataTable Columnas del Reporte
    Public Function GetSourceTable() As System.Data.DataTable
        ' Returns the form's own table, not a copy, so changes made through this reference affect
        ' what the tree loaders read later.
        Return mdtDatasetColumnasReporte
    End Function
    Public Sub SetSourceTable(ByVal dtt_lp As System.Data.DataTable)
        ' DataTable.Copy duplicates both structure and rows, so later edits to the caller's table
        ' do not reach the form.
        mdtDatasetColumnasReporte = dtt_lp.Copy
    End Sub

    ' Funciones Get y Set Objeto DataTable Tablas del reporte
    Public Function GetRelationTable() As System.Data.DataTable
        Return mdtDatasetTablas
    End Function
    Public Sub SetRelationTable(ByVal dtt_lp As System.Data.DataTable)
        ' Each row of this table describes one tree level. The loaders read the first row for the
        ' root level and later rows for deeper levels.
        mdtDatasetTablas = dtt_lp.Copy
    End Sub

    ' Funciones Get y Set Valor Seleccionado
    Public Function GetSelectedValue() As String
        Return mstrValorSeleccionado
    End Function
    Public Sub SetSelectedValue(ByVal str_lp As String)
        mstrValorSeleccionado = str_lp
    End Sub

    ' Funciones Get y Set Texto Seleccionado
    Public Function GetSelectedText() As String
        Return mstrTextoSeleccionado
    End Function
    Public Sub SetSelectedText(ByVal str_lp As String)
        mstrTextoSeleccionado = str_lp
    End Sub

    ' Función Set Join del reporte
    Public Sub SetRootKey(ByVal str_lp As String)
        mstrJoinsArbol = str_lp
    End Sub

#Region " Evento Click del boton Marcar Todo "

    ''' <summary>
    ''' Marks root nodes and only the descendants of expanded nodes; see CheckAllNodes.
    ''' </summary>
    Private Sub SelectAllItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles SelectAllItem.ItemClick

        'LLAMA AL PROCEDIMIENTO QUE MARCA EL ARBOL 
        CheckAllNodes(True)

    End Sub

#End Region

#Region " Evento Click del boton Desmarcar Todo "

    ''' <summary>
    ''' Clears every node at every depth, expanded or not, and resets the checked-result arrays.
    ''' </summary>
    Private Sub ClearAllItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ClearAllItem.ItemClick

        ' llama al procedimiento que desmarca el arbol.. 
        CheckAllNodes(False)

    End Sub

#End Region

#Region " Evento Click del boton Ejecutar "

    ''' <summary>
    ''' Collects the checked nodes first, so CheckedCount, CheckedTags and CheckedTexts are current
    ''' even when the form closes because a node is selected.
    ''' </summary>
    Private Sub ConfirmItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ConfirmItem.ItemClick

        ' VALIDA QUE TENGA ELEMENTOS SELECCIONADOS
        CollectCheckedNodes()

        ' A selected node wins. Value and text come from SelectedNodeTextBox, which tree selection
        ' or the grid fills, and the form closes whether or not anything is checked.
        If ChapterTree.SelectedNode IsNot Nothing Then
            ' LLENA LAS VARIABLES GLOBALES EN DONDE SE DEFINEN LOS VALORES SELECCIONADOS
            mstrValorSeleccionado = SelectedNodeTextBox.Tag.ToString.Trim
            mstrTextoSeleccionado = SelectedNodeTextBox.Text.Trim

            Me.Close()
        Else
            ' SE CIERRA EL FORMULARIO SOLO SI HAY ELEMENTOS SELECCIONADOS
            If CheckedCount > 0 Then
                Me.Close()
            Else
                ' Reached only when no node is selected and nothing is checked; the form stays
                ' open.
                MessageBox.Show("Debe marcar un reporte para ejecutar, y realizar la consulta")
            End If
        End If

    End Sub

#End Region

#Region " Evento Cuando Carga El Formulario "

    ''' <summary>
    ''' Builds the tree and grid once, showing a status label while the work blocks the UI thread.
    ''' </summary>
    Private Sub BookSelectionForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Try

            If tlLoad Then

                ' ASIGNA EL NOMBRE DEL FORMULARIO AL NOMBRE DEL ELEMENTO DEL TOOLBAR
                FormNameBarStaticItem.Caption = Me.Name

                ' MUESTRA MENSAJE DE EJECUCION
                StatusLabel.Visible = True
                ' DoEvents lets the status label paint before the blocking database query starts.
                Application.DoEvents()

                ' Confirm stays disabled while loading. Because re-enabling is inside the Try
                ' block, an exception during loading leaves it disabled.
                ConfirmItem.Enabled = False

                ' LoadRootNodes queries the root level from the database. BuildPreviewGrid does
                ' work only when mtdtDatosArbol already exists, which happens only after the owner
                ' has called LoadChapters.
                LoadRootNodes()
                BuildPreviewGrid()

                ConfirmItem.Enabled = True
                ' Unchecks every node and resets the checked-result arrays, so a new form starts
                ' with nothing checked.
                CheckAllNodes(False)

            End If

        Catch exc As Exception

            ' TargetSite.Name adds the name of the method that threw to the message.
            MessageBox.Show("Error al iniciar reports: " + exc.TargetSite.Name.Trim + " " + exc.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally

            ' Placed in Finally so that a failed load is not repeated on a later Load either.
            tlLoad = False

            ' OCULTA MENSAJE DE EJECUCION
            StatusLabel.Visible = False
            Application.DoEvents()

        End Try

    End Sub

#End Region

#Region " Evento Cuando Selecciona Un Nodo En El TreeView "

    ''' <summary>
    ''' Copies the selected node into SelectedNodeTextBox, which Confirm reads. Setting SelectedNode
    ''' in LoadChapters also fires this.
    ''' </summary>
    Private Sub ChapterTree_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles ChapterTree.AfterSelect

        'SI EL NODO EXISTE RECUPERA EL VALOR DEL TAG 
        'Y LO LLEVA EN EL TEXTBOX

        Try

            If ChapterTree.SelectedNode IsNot Nothing Then
                ' The Tag holds the key for a root, or the key path built by AddChildNodes for a
                ' child; the Text holds the visible label.
                SelectedNodeTextBox.Tag = ChapterTree.SelectedNode.Tag
                SelectedNodeTextBox.Text = ChapterTree.SelectedNode.Text
            End If

        Catch exc As Exception

            MessageBox.Show("Error al seleccionar reporte " + exc.TargetSite.Name.Trim + " " + exc.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub

#End Region

#Region " Evento Cuando Cambia El Texto De Busqueda "

    Private Sub SearchTextBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SearchTextBox.TextChanged

        ' Builds the row filter from values read through late-bound property calls on the sender.
        ' The grid bound to DefaultView then shows only matching rows, while the tree is left
        ' unchanged. mtdtDatosArbol must already have been built by LoadChapters.
        mtdtDatosArbol.DefaultView.RowFilter = CStr("" & CallByName(CallByName(sender, "", CallType.Get), "", CallType.Get) & "")

    End Sub

#End Region

#Region " Evento Cuando Selecciona Una Fila En El DataGrid "

    ''' <summary>
    ''' Expects mtdtDatosArbol to have been built by LoadChapters, since the handler reads its row
    ''' count before anything else.
    ''' </summary>
    Private Sub PreviewGrid_CurrentCellChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PreviewGrid.CurrentCellChanged

        If mtdtDatosArbol.Rows.Count > 0 Then

            'Si el valor en el grid es númerico
            If IsNumeric(PreviewGrid.CurrentRowIndex) Then

                'Si el valor es mayor o igual a cero
                If PreviewGrid.CurrentRowIndex >= 0 Then

                    'Selecciona la fila para mostrarla seleccionada en el grid
                    PreviewGrid.Select(PreviewGrid.CurrentRowIndex)

                    'SI EXISTEN COLUMNAS 	
                    If mtdtDatosArbol.Columns.Count > 0 Then

                        'Asigna el valor de la segunda columna de la fila en el textbox
                        SelectedNodeTextBox.Text = CStr(PreviewGrid(PreviewGrid.CurrentRowIndex, 1))
                        ' Text and Tag both take column index 1, the hidden key column, so
                        ' choosing a row in the grid shows the key path rather than the label the
                        ' tree would show.
                        SelectedNodeTextBox.Tag = CStr(PreviewGrid(PreviewGrid.CurrentRowIndex, 1))

                    End If    ' DE COLUMNAS EXISTENTES

                End If    ' DE INDICE DE FILA MAYOR O IGUAL A CERO

            End If    ' DE SI EL INDICE ES NUMERICO

        End If    ' SI LA TABLA TIENE ELEMENTOS

    End Sub

#End Region

#Region " Evento Doble Click En Un Nodo Del TreeView "

    ''' <summary>
    ''' Loads a node's children on demand the first time it is double-clicked; after that,
    ''' double-clicking only expands the node.
    ''' </summary>
    Private Sub ChapterTree_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChapterTree.DoubleClick

        'CUANDO HACE DOBLE CLICK EN EL NODO DEL ARBOL DEBE PERMITIR ABRIR EL HIJO DE ESE NODO
        If tlPuedeCambiarSeleccion Then

            Try

                If ChapterTree.SelectedNode IsNot Nothing Then

                    ' Cleared before the query, whose DoEvents calls can deliver another
                    ' double-click.
                    tlPuedeCambiarSeleccion = False

                    ' Children come from the database only while the node has none, so a node is
                    ' filled once and later double-clicks just expand it.
                    If ChapterTree.SelectedNode.GetNodeCount(False) = 0 Then
                        LoadNodeChildren(CStr(ChapterTree.SelectedNode.Tag), ChapterTree.SelectedNode)
                    Else
                        ChapterTree.SelectedNode.Expand()
                    End If

                End If

            Catch exc As Exception

                MessageBox.Show("" + exc.TargetSite.Name + " " + exc.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

            Finally

                ' Set in Finally so that a failed load does not leave double-click disabled for
                ' good.
                tlPuedeCambiarSeleccion = True

            End Try

        End If

    End Sub

#End Region

#Region " Arbol "

    ''' <summary>
    ''' Reads the child count once, then removes index 0 that many times, because the remaining
    ''' children shift down after each removal. With 3 children, item 0 is removed three times.
    ''' </summary>
    Private Sub RemoveChildNodes(ByVal tnd_lp As System.Windows.Forms.TreeNode)

        Dim inti As Integer
        Dim intNodos As Integer

        Try

            intNodos = tnd_lp.GetNodeCount(False)

            ' BORRA TODOS LOS NODOS HIJOS
            For inti = 1 To intNodos Step 1

                tnd_lp.Nodes.Item(0).Remove()

            Next

        Catch exc As Exception
            MessageBox.Show("Error al borrar arbol " + exc.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Builds the whole tree and its grid mirror from mdtDatasetColumnasReporte in memory, level by
    ''' level, as the rows of mdtDatasetTablas describe. Only the first call does work, because of
    ''' the guard on mtdtDatosArbol. SetRelationTable and SetSourceTable must run before it.
    ''' </summary>
    Public Sub LoadChapters()

        Dim rowDatos As System.Data.DataRow
        Dim strLlavePrivada As String
        Dim strLlaveVisible As String
        Dim rowsTemporal() As System.Data.DataRow
        Dim rowsDatos() As System.Data.DataRow
        Dim tnd As System.Windows.Forms.TreeNode
        Dim tdr As System.Data.DataRow
        Dim rowsTemp() As System.Data.DataRow
        Dim objUltimaLlave As Object = Nothing

        Try

            ' Creating mtdtDatosArbol below makes every later call skip the build.
            If mtdtDatosArbol Is Nothing Then

                ' MUESTRA MENSAJE DE EJECUCION
                Me.Cursor = Cursors.WaitCursor
                StatusLabel.Text = ""
                StatusLabel.Visible = True
                WaitPictureBox.Visible = True
                ProgressLabel.Visible = True
                Application.DoEvents()

                ' CONSTRUYE UNA TABLA CON LAS COLUMNAS PARA EL ARBOL
                mtdtDatosArbol = New System.Data.DataTable("")
                ' The first column holds the display text and the second the key path;
                ' BuildPreviewGrid maps the visible and hidden grid columns to them.
                mtdtDatosArbol.Columns.Add("", GetType(String))
                mtdtDatosArbol.Columns.Add("", GetType(String))

                ' The first relation row in the chosen order names the level-1 key column and an
                ' optional visible column.
                rowsTemporal = mdtDatasetTablas.Select("", "")

                If rowsTemporal.Length > 0 Then

                    strLlavePrivada = rowsTemporal(0)("").ToString.Trim
                    strLlaveVisible = rowsTemporal(0)("").ToString.Trim

                    If mdtDatasetColumnasReporte IsNot Nothing Then

                        ' Sorting by the key puts equal keys next to each other, which the
                        ' last-key check below relies on.
                        rowsDatos = mdtDatasetColumnasReporte.Select(String.Empty, strLlavePrivada)

                        For Each rowDatos In rowsDatos

                            ' SI LA COLUMNA CON LA QUE SE COMPARA NO ES NULA
                            If Not IsDBNull(rowDatos(strLlavePrivada)) Then

                                ' DEFINE EL NODO
                                If objUltimaLlave Is Nothing OrElse objUltimaLlave <> rowDatos(strLlavePrivada) Then

                                    ' With sorted keys A, A, B, the first A creates a node, the
                                    ' second A equals objUltimaLlave and is skipped, and B creates
                                    ' a node: two roots. The comparison is late-bound on Object.
                                    objUltimaLlave = rowDatos(strLlavePrivada)

                                    ' ADICIONA EL ELEMENTO AL ARBOL
                                    tnd = New System.Windows.Forms.TreeNode

                                    If strLlaveVisible.Trim <> String.Empty Then
                                        tnd.Text = rowDatos(strLlavePrivada).ToString.Trim + " - " + rowDatos(strLlaveVisible).ToString.Trim
                                    Else
                                        tnd.Text = rowDatos(strLlavePrivada).ToString.Trim
                                    End If

                                    ' A root's Tag holds only its own key; AddChildNodes extends
                                    ' this value into a path for deeper levels.
                                    tnd.Tag = rowDatos(strLlavePrivada).ToString.Trim
                                    ChapterTree.Nodes.Add(tnd)

                                    ' ADICIONA EL ELEMENTO A LA TABLA
                                    tdr = mtdtDatosArbol.NewRow

                                    If strLlaveVisible.Trim <> String.Empty Then
                                        ' The first assignment writes the display text and the
                                        ' second writes the key; each targets its own column.
                                        tdr("") = rowDatos(strLlavePrivada).ToString.Trim + " - " + rowDatos(strLlaveVisible).ToString.Trim
                                    Else
                                        tdr("") = rowDatos(strLlavePrivada).ToString.Trim
                                    End If

                                    tdr("") = rowDatos(strLlavePrivada).ToString.Trim
                                    mtdtDatosArbol.Rows.Add(tdr)

                                    ' DESPLIEGA LAS ACCIONES REALIZADAS
                                    gintAcciones += 1
                                    ProgressLabel.Text = CStr(gintAcciones) + " elementos encontrados"
                                    ' DoEvents keeps the progress label updating, but it also lets
                                    ' other queued input run in the middle of the build.
                                    Application.DoEvents()

                                    ' BUSCA TODOS LOS NODOS DE NIVEL 2
                                    rowsTemp = mdtDatasetTablas.Select("")

                                    ' If no relation row exists for level 2, the tree stops at the
                                    ' roots.
                                    If rowsTemp.Length > 0 Then
                                        AddChildNodes(rowsTemp(0), 2, strLlavePrivada, rowDatos(strLlavePrivada).ToString.Trim, tnd)
                                    End If

                                End If  ' DE NODO NO CARGADO ANTES

                            End If

                        Next

                    End If

                End If

                If ChapterTree.GetNodeCount(False) > 0 Then
                    ' Selecting the top node raises AfterSelect, which fills SelectedNodeTextBox.
                    ChapterTree.SelectedNode = ChapterTree.TopNode
                End If

            End If

        Catch exc As Exception
            MessageBox.Show("Error al ejecutar consulta Datagrid. " + exc.TargetSite.Name.Trim + " " + exc.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally

            ' OCULTA MENSAJE DE EJECUCION
            StatusLabel.Visible = False
            Application.DoEvents()
            ' Runs even after an error, so the wait picture and cursor are always restored.
            ' ProgressLabel is left visible.
            WaitPictureBox.Visible = False
            Me.Cursor = Cursors.Default

        End Try

    End Sub

    ''' <summary>
    ''' Fetches the root level from the database through AppContext.SecondaryAccessor, not from the
    ''' in-memory table. These rows are not added to mtdtDatosArbol, so the grid and search never
    ''' show them, and no duplicate keys are removed here, unlike in LoadChapters.
    ''' </summary>
    Private Sub LoadRootNodes()

        Dim strLlavePrivada As String
        Dim strLlaveVisible As String
        Dim rowDatos As System.Data.DataRow
        Dim rowsTemporal() As System.Data.DataRow
        Dim dtt_lp As System.Data.DataTable
        Dim strSql As String

        Try

            If mdtDatasetTablas IsNot Nothing AndAlso mdtDatasetTablas.Rows.Count > 0 Then

                rowsTemporal = mdtDatasetTablas.Select("", "")

                If rowsTemporal.Length > 0 Then

                    strLlavePrivada = rowsTemporal(0)("").ToString.Trim
                    strLlaveVisible = rowsTemporal(0)("").ToString.Trim

                    ' IIf evaluates both strings and then picks the query that includes the
                    ' visible column when one is configured.
                    strSql = CStr(IIf(strLlaveVisible <> String.Empty, _
                        "" + strLlavePrivada + "" + strLlaveVisible + "" + mstrJoinsArbol + "" + strLlavePrivada + "" + strLlaveVisible + "" + strLlavePrivada, _
                        "" + strLlavePrivada + "" + mstrJoinsArbol + "" + strLlavePrivada + "" + strLlavePrivada))

                    ' SetDataAdapter_ sets the query on the shared accessor, and Fill runs it into
                    ' a new table.
                    AppContext.SecondaryAccessor.SetDataAdapter_(strSql)
                    dtt_lp = New System.Data.DataTable("")
                    AppContext.SecondaryAccessor.DataAdapter.Fill(dtt_lp)

                    If dtt_lp.Rows.Count > 0 Then

                        For Each rowDatos In dtt_lp.Rows

                            ' ADICIONA EL ELEMENTO AL ARBOL
                            Dim tnd As New System.Windows.Forms.TreeNode

                            If strLlaveVisible <> String.Empty Then
                                tnd.Text = rowDatos(strLlavePrivada).ToString.Trim + " - " + rowDatos(strLlaveVisible).ToString.Trim
                            Else
                                tnd.Text = rowDatos(strLlavePrivada).ToString.Trim
                            End If

                            tnd.Tag = rowDatos(strLlavePrivada).ToString.Trim
                            ChapterTree.Nodes.Add(tnd)

                        Next

                    End If

                End If

            End If

        Catch exc As Exception
            MessageBox.Show("" + exc.TargetSite.Name + " " + exc.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' rowNivel is the relation row for this level and intNivel its depth (2 for the first child
    ''' level). strColumnasPadre and strLlavesPadre hold the ancestor column names and key values,
    ''' joined by the same separator and kept in the same order.
    ''' </summary>
    Private Sub AddChildNodes(ByVal rowNivel As System.Data.DataRow, ByVal intNivel As Integer, ByVal strColumnasPadre As String, ByVal strLlavesPadre As String, ByVal tndPadre As System.Windows.Forms.TreeNode)

        Dim strLlavePrivada As String
        Dim strLlaveVisible As String
        Dim inti As Integer
        Dim strArlColumnaRelacionPrivada() As String
        Dim strArlColumnaRelacionVisible() As String
        Dim strTipoColumna As String
        Dim rowDatos As System.Data.DataRow
        Dim tdr As System.Data.DataRow
        Dim strCriterioWhere As String = String.Empty
        Dim rowsTemp() As System.Data.DataRow
        Dim objUltimaLlave As Object = Nothing
        Dim tnd As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode

        Try

            strLlavePrivada = rowNivel("").ToString.Trim
            strLlaveVisible = rowNivel("").ToString.Trim

            ' The i-th key belongs to the i-th column. If the counts differ, no children are
            ' added.
            strArlColumnaRelacionPrivada = Split(strColumnasPadre, "")
            strArlColumnaRelacionVisible = Split(strLlavesPadre, "")

            If strArlColumnaRelacionPrivada.Length = strArlColumnaRelacionVisible.Length Then

                For inti = 0 To strArlColumnaRelacionPrivada.Length - 1

                    ' The column's data type in the source table decides which form of criterion
                    ' is used. A column missing from the source table throws here, and the Catch
                    ' below handles it.
                    strTipoColumna = mdtDatasetColumnasReporte.Columns(strArlColumnaRelacionPrivada(inti).Trim).DataType.ToString.Trim

                    If strTipoColumna = "" Or strTipoColumna = "" Then
                        strCriterioWhere = strCriterioWhere + strArlColumnaRelacionPrivada(inti) + "" + strArlColumnaRelacionVisible(inti) + ""
                    Else
                        strCriterioWhere = strCriterioWhere + strArlColumnaRelacionPrivada(inti) + "" + strArlColumnaRelacionVisible(inti) + ""
                    End If

                Next

                ' Drops the last five characters, removing the joiner appended after the final
                ' column/key pair.
                strCriterioWhere = Mid(strCriterioWhere, 1, strCriterioWhere.Length - 5)

                ' Sorted by ancestor columns and then the own key, so duplicate keys are adjacent
                ' for the last-key check.
                Dim rowsTemporal() As System.Data.DataRow = mdtDatasetColumnasReporte.Select(strCriterioWhere, strColumnasPadre + "" + strLlavePrivada)

                For Each rowDatos In rowsTemporal

                    ' SI LA COLUMNA CON LA QUE SE COMPARA NO ES NULA
                    If Not IsDBNull(rowDatos(strLlavePrivada)) Then

                        ' DEFINE EL NODO
                        If objUltimaLlave Is Nothing OrElse objUltimaLlave <> rowDatos(strLlavePrivada) Then

                            objUltimaLlave = rowDatos(strLlavePrivada)

                            ' ADICIONA EL ELEMENTO AL ARBOL
                            tnd = New System.Windows.Forms.TreeNode

                            If strLlaveVisible.Trim <> String.Empty Then
                                tnd.Text = rowDatos(strLlavePrivada).ToString.Trim + " - " + rowDatos(strLlaveVisible).ToString.Trim
                            Else
                                tnd.Text = rowDatos(strLlavePrivada).ToString.Trim
                            End If

                            ' The Tag is the parent path, a separator and this key, so a level-3
                            ' node carries all three keys in order. LoadNodeChildren splits tags
                            ' like this one.
                            tnd.Tag = strLlavesPadre + "" + rowDatos(strLlavePrivada).ToString.Trim
                            tndPadre.Nodes.Add(tnd)

                            ' ADICIONA EL ELEMENTO A LA TABLA
                            tdr = mtdtDatosArbol.NewRow

                            If strLlaveVisible.Trim <> String.Empty Then
                                ' Indents by level: 40 spaces at level 2 and 60 at level 3. Root
                                ' rows from LoadChapters get none.
                                tdr("") = Space(intNivel * 20) + rowDatos(strLlavePrivada).ToString.Trim + " - " + rowDatos(strLlaveVisible).ToString.Trim
                            Else
                                tdr("") = Space(intNivel * 20) + rowDatos(strLlavePrivada).ToString.Trim
                            End If

                            tdr("") = strLlavesPadre + "" + rowDatos(strLlavePrivada).ToString.Trim
                            mtdtDatosArbol.Rows.Add(tdr)

                            ' DESPLIEGA LAS ACCIONES REALIZADAS
                            gintAcciones += 1
                            ProgressLabel.Text = CStr(gintAcciones) + " elementos encontrados"
                            Application.DoEvents()

                            ' BUSCA LOS NODOS DEL NIVEL SIGUIENTE
                            rowsTemp = mdtDatasetTablas.Select("" + CStr(intNivel + 1))

                            If rowsTemp.Length > 0 Then
                                ' The new node becomes the parent, and the column list and key
                                ' path each grow by one entry for the next level.
                                AddChildNodes(rowsTemp(0), intNivel + 1, strColumnasPadre + "" + strLlavePrivada, strLlavesPadre + "" + rowDatos(strLlavePrivada).ToString.Trim, tnd)
                            End If

                        End If  ' DE NODO NO CARGADO ANTES

                    End If

                Next

            End If

        Catch exc As Exception
            MessageBox.Show("Error al ejecutar arbol " + exc.TargetSite.Name.Trim + " " + exc.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' strLlaves is the node's key path. Each key is matched to the relation row with the same
    ''' index, and a database query fetches the level after the last key.
    ''' </summary>
    Private Sub LoadNodeChildren(ByVal strLlaves As String, ByVal tndPadre As System.Windows.Forms.TreeNode)

        Dim rowsTemporal() As System.Data.DataRow
        Dim inti As Integer
        Dim strArlLlaves() As String
        Dim strCriterioWhere As String
        Dim strOrden As String = String.Empty
        strCriterioWhere = String.Empty
        Dim strColumnas As String = String.Empty
        Dim strSelect As String = String.Empty
        Dim intj As Integer
        Dim strLlave As String
        Dim strDescripcion As String
        Dim dtt_lp As System.Data.DataTable
        Dim tnd As System.Windows.Forms.TreeNode
        Dim strTipoColumna As String

        Try

            If strLlaves.Trim <> String.Empty Then

                StatusLabel.Text = ""
                Application.DoEvents()

                rowsTemporal = mdtDatasetTablas.Select("", "")
                strArlLlaves = Split(strLlaves, "")

                If strArlLlaves.Length > 0 Then

                    ' Needs fewer keys than levels. A tag with 2 keys and 3 relation rows uses
                    ' rows 0 and 1 for the filter and loads row 2. With only 2 relation rows the
                    ' method returns.
                    If rowsTemporal.Length > 0 AndAlso strArlLlaves.Length < rowsTemporal.Length Then

                        For inti = 0 To strArlLlaves.Length - 1

                            strOrden = strOrden + rowsTemporal(inti)("").ToString.Trim + ""
                            strColumnas = strColumnas + "" + rowsTemporal(inti)("").ToString.Trim + ""

                            strTipoColumna = mdtDatasetColumnasReporte.Columns(rowsTemporal(inti)("").ToString.Trim).DataType.ToString.Trim

                            If strTipoColumna = "" Or strTipoColumna = "" Then
                                strCriterioWhere = strCriterioWhere + rowsTemporal(inti)("").ToString.Trim + "" + strArlLlaves(inti) + ""
                            Else
                                strCriterioWhere = strCriterioWhere + rowsTemporal(inti)("").ToString.Trim + "" + strArlLlaves(inti) + ""
                            End If

                        Next

                        ' Removes the five-character joiner after the last column/key pair, as in
                        ' AddChildNodes.
                        strCriterioWhere = Mid(strCriterioWhere, 1, strCriterioWhere.Length - 5)

                    Else
                        Return
                    End If

                Else
                    Return
                End If

                ' After the loop, inti equals the key count, which is the index of the next
                ' level's relation row. Given the earlier length check, it is always within range.
                If inti <= rowsTemporal.Length - 1 Then

                    strColumnas = strColumnas + "" + rowsTemporal(inti)("").ToString.Trim + ""
                    strOrden += rowsTemporal(inti)("").ToString.Trim

                    strLlave = rowsTemporal(inti)("").ToString.Trim
                    strDescripcion = rowsTemporal(inti)("").ToString.Trim

                    ' The description column is optional. When present it is selected and also
                    ' used for ordering.
                    If strDescripcion <> String.Empty Then
                        strSelect = strSelect + "" + strLlave + "" + strDescripcion + ""
                        strOrden = strOrden + "" + strDescripcion
                    Else
                        strSelect = strSelect + "" + strLlave + ""
                    End If

                Else
                    Return
                End If

                StatusLabel.Text = ""
                Application.DoEvents()

                ' Combines the selected columns, the joins set through SetRootKey, the key filter
                ' and the ordering into one query.
                Dim strSql As String = "" + strSelect + strColumnas + "" + mstrJoinsArbol + "" + strCriterioWhere + "" + strOrden + "" + strLlave

                AppContext.SecondaryAccessor.SetDataAdapter_(strSql)
                dtt_lp = New System.Data.DataTable("")
                AppContext.SecondaryAccessor.DataAdapter.Fill(dtt_lp)

                StatusLabel.Text = ""
                Application.DoEvents()

                If dtt_lp.Rows.Count > 0 Then

                    rowsTemporal = dtt_lp.Select(String.Empty, "")

                    For intj = 0 To rowsTemporal.Length - 1
                        tnd = New System.Windows.Forms.TreeNode
                        ' Each returned row becomes one child, with its label and its tag read
                        ' from the result columns.
                        tnd.Text = rowsTemporal(intj)("").ToString.Trim
                        tnd.Tag = rowsTemporal(intj)("").ToString.Trim
                        tndPadre.Nodes.Add(tnd)
                    Next

                End If

                ' Expands the parent even when the query returned no rows.
                tndPadre.Expand()

            End If

        Catch exc As Exception
            MessageBox.Show("" + exc.TargetSite.Name + " " + exc.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

#End Region

#Region " Construye Data Grid principal "

    ''' <summary>
    ''' Does nothing until LoadChapters has created mtdtDatosArbol. The table style applies only
    ''' because its MappingName matches the table's name.
    ''' </summary>
    Private Sub BuildPreviewGrid()

        Dim dgcColumna As System.Windows.Forms.DataGridTextBoxColumn

        Try

            If mtdtDatosArbol IsNot Nothing Then

                StatusLabel.Text = ""
                Application.DoEvents()

                ' ESTRUCTURA PARA EL DATAGRID 
                tbcCampos = New System.Windows.Forms.DataGridTableStyle

                tbcCampos.MappingName = mtdtDatosArbol.TableName.Trim
                tbcCampos.HeaderBackColor = Color.Navy
                tbcCampos.HeaderForeColor = Color.White
                tbcCampos.ReadOnly = True

                PreviewGrid.TableStyles.Clear()
                PreviewGrid.TableStyles.Add(tbcCampos)

                ' CREA LA COLUMNA VISIBLE DEL GRID
                dgcColumna = New System.Windows.Forms.DataGridTextBoxColumn
                dgcColumna.HeaderText = ""
                dgcColumna.MappingName = ""
                dgcColumna.NullText = String.Empty
                ' Uses the grid's width minus the row header and a 5-pixel margin, at 100 percent,
                ' with the 60-pixel minimum from CalculateColumnWidth.
                dgcColumna.Width = CalculateColumnWidth(100, PreviewGrid.Width - PreviewGrid.RowHeaderWidth - 5)
                dgcColumna.TextBox.MaxLength = 300
                tbcCampos.GridColumnStyles.Add(dgcColumna)

                ' CREA LA COLUMNA OCULTA DEL GRID
                dgcColumna = New System.Windows.Forms.DataGridTextBoxColumn
                dgcColumna.HeaderText = ""
                dgcColumna.MappingName = ""
                dgcColumna.NullText = String.Empty
                ' A width of 0 hides the key column, but the grid indexer can still read it, as
                ' PreviewGrid_CurrentCellChanged does.
                dgcColumna.Width = 0
                dgcColumna.ReadOnly = True
                dgcColumna.TextBox.MaxLength = 0
                tbcCampos.GridColumnStyles.Add(dgcColumna)

                ' ASIGNA LA TABLA AL DATAGRID
                PreviewGrid.DataSource = mtdtDatosArbol.DefaultView

            End If

        Catch exc As Exception
            MessageBox.Show("" + exc.TargetSite.Name.Trim + " " + exc.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Returns the given percentage of the total width, but never less than 60. For example, 100
    ''' percent of 400 gives 400, while 100 percent of 50 gives 60. CInt rounds to the nearest
    ''' integer.
    ''' </summary>
    Private Function CalculateColumnWidth(ByVal intPorcentaje As Integer, ByVal intAnchoTotal As Integer) As Integer

        Dim intResultado As Integer
        Dim dblAncho As Double

        Try

            dblAncho = intAnchoTotal * intPorcentaje / 100

            If dblAncho > 60 Then
                intResultado = CInt(dblAncho)
            Else
                intResultado = 60
            End If

        Catch exc As Exception
            MessageBox.Show("" + exc.TargetSite.Name.Trim + " " + exc.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return intResultado

    End Function

#End Region

#Region " Marcado Del Arbol "

    ''' <summary>
    ''' Walks every root and, through CollectCheckedChildren, every descendant, whether expanded or
    ''' not. A checked root A with a checked child A1 gives CheckedCount 2 and tags in the order A,
    ''' then A1.
    ''' </summary>
    Private Sub CollectCheckedNodes()

        Dim inti As Integer

        CheckedCount = 0
        ' Starts both arrays with one empty slot. If nothing is checked, they keep that slot and
        ' CheckedCount stays 0.
        CheckedTags = New String(0) {}
        CheckedTexts = New String(0) {}

        For inti = 1 To ChapterTree.GetNodeCount(False)

            If ChapterTree.Nodes(inti - 1).Checked Then
                CheckedCount += 1
                ' ReDim Preserve grows each array by one entry while keeping the earlier ones.
                ReDim Preserve CheckedTags(CheckedCount - 1)
                CheckedTags(CheckedCount - 1) = CStr(ChapterTree.Nodes(inti - 1).Tag)
                ReDim Preserve CheckedTexts(CheckedCount - 1)
                CheckedTexts(CheckedCount - 1) = ChapterTree.Nodes(inti - 1).Text
            End If

            CollectCheckedChildren(ChapterTree.Nodes(inti - 1))

        Next

    End Sub

    ''' <summary>
    ''' Depth-first and pre-order: each child is recorded before its own children, and the walk
    ''' descends regardless of the child's checked state.
    ''' </summary>
    Private Sub CollectCheckedChildren(ByVal tnd As System.Windows.Forms.TreeNode)
        For Each child As System.Windows.Forms.TreeNode In tnd.Nodes
            If child.Checked Then
                CheckedCount += 1
                ReDim Preserve CheckedTags(CheckedCount - 1)
                CheckedTags(CheckedCount - 1) = CStr(child.Tag)
                ReDim Preserve CheckedTexts(CheckedCount - 1)
                CheckedTexts(CheckedCount - 1) = child.Text
            End If
            CollectCheckedChildren(child)
        Next
    End Sub

    ''' <summary>
    ''' Marking descends only into expanded nodes, so children of a collapsed node stay as they
    ''' were. Clearing descends everywhere. Both paths reset the checked-result arrays.
    ''' </summary>
    Private Sub CheckAllNodes(ByVal blnMarcar As Boolean)

        Dim inti As Integer

        CheckedCount = 0
        CheckedTags = New String(0) {}
        CheckedTexts = New String(0) {}

        For inti = 1 To ChapterTree.GetNodeCount(False)

            ChapterTree.Nodes(inti - 1).Checked = blnMarcar

            If blnMarcar Then
                If ChapterTree.Nodes(inti - 1).IsExpanded Then
                    CheckChildNodes(ChapterTree.Nodes(inti - 1), blnMarcar)
                End If
            Else
                CheckChildNodes(ChapterTree.Nodes(inti - 1), blnMarcar)
            End If

        Next

    End Sub

    ''' <summary>
    ''' Applies the same rule one level down, recursing into a child only if it is expanded when
    ''' marking, and always when clearing.
    ''' </summary>
    Private Sub CheckChildNodes(ByVal tnd As System.Windows.Forms.TreeNode, ByVal blnMarcar As Boolean)

        Dim inti As Integer

        If tnd.GetNodeCount(False) <> 0 Then

            For inti = 1 To tnd.GetNodeCount(False)

                tnd.Nodes(inti - 1).Checked = blnMarcar

                If blnMarcar Then
                    If tnd.Nodes(inti - 1).IsExpanded Then
                        CheckChildNodes(tnd.Nodes(inti - 1), blnMarcar)
                    End If
                Else
                    CheckChildNodes(tnd.Nodes(inti - 1), blnMarcar)
                End If

            Next

        End If

    End Sub

#End Region

#Region " Teclas De Funcion "

    ''' <summary>
    ''' Closes the form with the key number as the value and a prefixed number as the text.
    ''' CheckedCount becomes 0 while the arrays keep their old contents, so the count tells the
    ''' caller to ignore them.
    ''' </summary>
    Private Sub SelectFunctionKey(ByVal intNumero As Integer)

        CheckedCount = 0
        mstrValorSeleccionado = CStr(intNumero)
        mstrTextoSeleccionado = "" + CStr(intNumero)
        Me.Close()

    End Sub

    ''' <summary>
    ''' Each of the nine handlers passes its own number to SelectFunctionKey.
    ''' </summary>
    Private Sub FunctionKey1_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        SelectFunctionKey(1)
    End Sub

    Private Sub FunctionKey2_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        SelectFunctionKey(2)
    End Sub

    Private Sub FunctionKey3_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        SelectFunctionKey(3)
    End Sub

    Private Sub FunctionKey4_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        SelectFunctionKey(4)
    End Sub

    Private Sub FunctionKey5_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        SelectFunctionKey(5)
    End Sub

    Private Sub FunctionKey6_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        SelectFunctionKey(6)
    End Sub

    Private Sub FunctionKey7_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        SelectFunctionKey(7)
    End Sub

    Private Sub FunctionKey8_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        SelectFunctionKey(8)
    End Sub

    Private Sub FunctionKey9_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        SelectFunctionKey(9)
    End Sub

#End Region

End Class
