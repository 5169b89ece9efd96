' Edits the list of header page objects behind an external TabControl, showing the visible ones in
' a grid and the selected one in a property grid. Each handler changes the list and, where needed,
' the tab pages, then calls _LoadCatalog to rebuild the grid table and renumber Order. Grid row
' index, header Order and tab page index are treated as the same position throughout. Each handler
' sets the shared bContinua flag to False while it works, so that events raised by its own grid
' changes do nothing, and sets it back to True in Finally. The caller must supply the list and the
' TabControl through the setters before activation or any button use.
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports LORVAVEX.MINETRA.WinForms.Common.Forms

Public NotInheritable Class HeaderPageEditor
	Inherits LORVAVEX.EVRERA.Forms.Generic.FRM_EBook_Grl1

	''' <summary>
	''' Shared by all handlers. Entries set to Nothing (deleted unsaved headers) and entries with a
	''' negative Id (deleted saved headers) stay in the list but are hidden from the grid.
	''' </summary>
	Private _LstHeadersPagesBValid As List(Of CLS_TemplateHeaderPageInfo)
	Private _TabPages As TabControl

	''' <summary>
	''' Returns the live list, deletion markers included, so the caller can tell which headers were
	''' removed.
	''' </summary>
	Public Function GetHeaderPages() As List(Of CLS_TemplateHeaderPageInfo)
		Return _LstHeadersPagesBValid
	End Function

	''' <summary>
	''' Stores the reference only; the grid is filled from it on first activation, not here.
	''' </summary>
	Public Sub SetHeaderPages(ByVal value As List(Of CLS_TemplateHeaderPageInfo))
		_LstHeadersPagesBValid = value
	End Sub

	Public Function GetPageTabs() As TabControl
		Return _TabPages
	End Function

	''' <summary>
	''' Add, edit, delete and move all index into this control without a null check; a failure there
	''' is caught and shown as an error message.
	''' </summary>
	Public Sub SetPageTabs(ByVal value As TabControl)
		_TabPages = value
	End Sub

    ''' <summary>
    ''' Loads the grid only once, on the first activation, guarded by bInicio. Setting CurrentCell
    ''' while bContinua is True lets CurrentCellChanged run, which puts the header of row 0 into the
    ''' property grid.
    ''' </summary>
    Private Sub FRM_SEGPROV_ConsultaOT_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            If bInicio Then
                bInicio = False
                If bContinua Then
                    bContinua = False
                    Me.Cursor = Cursors.WaitCursor
                    Me._LoadCatalog()
                    If (grdBuscar.VisibleRowCount > 0) Then
                        bContinua = True
                        grdBuscar.CurrentCell = New DataGridCell(0, 1)
                        bContinua = False
                    End If
                End If
            End If
        Catch ex As Exception
            MessageBox.Show("Error en el método " + ex.TargetSite.Name + ":" + ex.Message, "Control de Excepción", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Me.Cursor = Cursors.Default
            bContinua = True
        End Try
    End Sub

    ''' <summary>
    ''' This handler sets CurrentCell itself, which raises this event again; bContinua is False at
    ''' that point, so the nested call does nothing. Exit Sub inside the Try still runs Finally,
    ''' which restores the flag.
    ''' </summary>
    Private Sub grdBuscar_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdBuscar.CurrentCellChanged
        If bContinua Then
            Try
                bContinua = False
                Me.Cursor = Cursors.WaitCursor
                If grdBuscar.CurrentRowIndex < 0 Then
                    Exit Sub
                End If
                Me.grdBuscar.CurrentCell = New DataGridCell(grdBuscar.CurrentRowIndex, 0)
                Me.grdBuscar.Select(grdBuscar.CurrentRowIndex)
                ' _LoadCatalog renumbers Order to the sorted row position, so the header whose
                ' Order equals the row index is the one shown in that row.
                For Each Header As CLS_TemplateHeaderPageInfo In Me._LstHeadersPagesBValid
                    Dim CurrentHeader As CLS_TemplateHeaderPageInfo
                    CurrentHeader = Header
                    If CurrentHeader Is Nothing OrElse CurrentHeader.Id < 0 Then
                        Continue For
                    End If
                    If CurrentHeader.Order = grdBuscar.CurrentRowIndex Then
                        PropertGrd.SelectedObject = CurrentHeader
                    End If
                Next
            Catch ex As Exception
                MessageBox.Show("Error en el método " + ex.TargetSite.Name + ":" + ex.Message, "Control de Excepción", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                Me.Cursor = Cursors.Default
                bContinua = True
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Passes the names already in the grid to the xSaveAs dialog as names it must refuse. The list
    ''' stays Nothing when the grid is empty.
    ''' </summary>
    Private Sub btnAgregarElem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAgregarElem.Click
        Try
            If bContinua Then
                bContinua = False
                Me.Cursor = Cursors.WaitCursor
                Dim objTabNameForm As New xSaveAs
                ' An empty filter and sort return every current row, so the length equals the
                ' number of visible headers.
                Dim _result As DataRow() = Me.tbGrdCuentas.Select(String.Empty, String.Empty, DataViewRowState.CurrentRows)
                Dim GridRow As DataRow
                Dim lstNotallowNames As List(Of String) = Nothing
                If (Not _result Is Nothing) Then
                    If (_result.Length > 0) Then
                        lstNotallowNames = New List(Of String)
                        For Each GridRow In _result
                            lstNotallowNames.Add(GridRow("Nombre").ToString.Trim)
                        Next
                    End If
                End If
                objTabNameForm.NotAllowedNames = lstNotallowNames
                objTabNameForm.ShowDialog()

                If objTabNameForm.DialogResult = Windows.Forms.DialogResult.OK Then
                    If objTabNameForm.SelectedName <> String.Empty Then
                        'Descripcion del elemento en el grid
                        Dim GridRowDescription As Integer
                        'CREAR UNA TABPAGE
                        Dim CurrentHeader As New CLS_TemplateHeaderPageInfo
                        CurrentHeader.Name = objTabNameForm.SelectedName
                        CurrentHeader.Description = String.Empty
                        ' Appends at the end: with three visible rows (Orders 0 to 2) the new
                        ' header gets Order 3, matching the index the new tab takes.
                        CurrentHeader.Order = _result.Length
                        Dim tbpNewPage As New TabPage(objTabNameForm.SelectedName)
                        tbpNewPage.ToolTipText = String.Empty
                        tbpNewPage.Tag = GridRowDescription
                        tbpNewPage.AllowDrop = True
                        Try
                            ' The tab is added first. If that throws, the header is never added to
                            ' the list, and the user is told that the name is already tied to
                            ' another tab.
                            _TabPages.TabPages.Add(tbpNewPage)
                            Me._LstHeadersPagesBValid.Add(CurrentHeader)
                            _LoadCatalog()
                        Catch
                            MessageBox.Show("El nombre " + objTabNameForm.SelectedName + " se encuentra asociado a otro TAB", "Envío de Correo", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End Try
                    End If
                End If
            End If
        Catch ex As Exception
            MessageBox.Show("Error en el método " + ex.TargetSite.Name + ":" + ex.Message, "Control de Excepción", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Me.Cursor = Cursors.Default
            bContinua = True
        End Try
    End Sub

#Region "Manejo de Controles"

    ''' <summary>
    ''' Copies an edited Name and Description onto the tab at the current row, then reloads the grid
    ''' so its columns show the edit. Only the upper bound of the index is checked.
    ''' </summary>
    Private Sub PropertGrd_PropertyValueChanged(ByVal s As Object, ByVal e As System.Windows.Forms.PropertyValueChangedEventArgs) Handles PropertGrd.PropertyValueChanged
		Dim objHeader As CLS_TemplateHeaderPageInfo
		Try
			If bContinua Then
				bContinua = False
				Me.Cursor = Cursors.WaitCursor
				If PropertGrd.SelectedObject Is Nothing Then Exit Sub
				objHeader = PropertGrd.SelectedObject
				If grdBuscar.CurrentRowIndex < _TabPages.TabPages.Count Then
					_TabPages.TabPages(grdBuscar.CurrentRowIndex).Text = objHeader.Name
					_TabPages.TabPages(grdBuscar.CurrentRowIndex).ToolTipText = objHeader.Description
				End If
				_LoadCatalog()
				objHeader = Nothing
			End If
		Catch ex As Exception
			MessageBox.Show("Error en el método " + ex.TargetSite.Name + ":" + ex.Message, "Control de Excepción", MessageBoxButtons.OK, MessageBoxIcon.Error)
		Finally
			Me.Cursor = Cursors.Default
			bContinua = True
		End Try
	End Sub

#End Region

	''' <summary>
	''' Compacts the list by dropping the Nothing entries left by deleting unsaved headers;
	''' negative-Id entries are kept. The field then points to a new list, so a list obtained
	''' earlier from GetHeaderPages does not see later changes.
	''' </summary>
	Private Sub btnRecuperar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRecuperar.Click
		Dim lstBorrarBuffer As New List(Of CLS_TemplateHeaderPageInfo)
		Try
			If bContinua Then
				bContinua = False
				Me.Cursor = Cursors.WaitCursor
				'Recorremos el maximo numero de elementos
				Dim Max As Integer = _LstHeadersPagesBValid.Count - 1
				'Los elementos vacios, son omitidos
				For i = 0 To Max
					If _LstHeadersPagesBValid(i) IsNot Nothing Then
						lstBorrarBuffer.Add(_LstHeadersPagesBValid(i))
					End If
				Next
				_LstHeadersPagesBValid = lstBorrarBuffer
			End If
		Catch ex As Exception
			MessageBox.Show("Excepcion en el método " & ex.TargetSite.Name & ":" & ex.Message, "Control de Excepción", MessageBoxButtons.OK, MessageBoxIcon.Error)
		Finally
			Me.Cursor = Cursors.Default
			bContinua = True
		End Try
	End Sub

#Region "Botones de la grilla"

	''' <summary>
	''' Rows with Orden 0 cannot be deleted. Neither can a tab that already holds controls. After
	''' confirmation, the tab is removed, the header is marked and later Orders are closed up.
	''' </summary>
	Private Sub btnBorrarElem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBorrarElem.Click
		Dim drLastRow As DataRow
		Dim Ind As Integer
		Dim objItem As CLS_TemplateHeaderPageInfo
		Try
			If bContinua Then
				bContinua = False
				Me.Cursor = Cursors.WaitCursor
				If grdBuscar.CurrentRowIndex >= 0 Then
					drLastRow = Me.dvGrdBuscar(grdBuscar.CurrentRowIndex).Row
					If Not drLastRow Is Nothing Then
						If drLastRow("Orden") = 0 Then
							MessageBox.Show("Esta Pagina no se puede mover ni eliminar")
							Exit Sub
						End If
					End If
					' Assumes the tab index equals the grid row index.
					Dim Elemento As TabPage = _TabPages.TabPages(grdBuscar.CurrentRowIndex)
					If Elemento.Controls.Count > 0 Then
						MessageBox.Show("El elemento no puede ser borrado ya que se encuentran adicionado campos para el insert", "Borrar Elemento", MessageBoxButtons.OK, MessageBoxIcon.Information)
						Exit Sub
					End If
					'Eliminando el elemento
					If MessageBox.Show("Esta seguro que desea eliminar el TAB ?", "Borrar Elemento", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
						If Not Elemento Is Nothing Then
							_TabPages.TabPages.Remove(Elemento)
						End If
						Dim Max As Integer = Me._LstHeadersPagesBValid.Count - 1
						For Ind = 0 To Max
							If Me._LstHeadersPagesBValid(Ind) Is Nothing Then
								Continue For
							End If
							' Only the visible header at the selected position is touched.
							If Me._LstHeadersPagesBValid(Ind).Order <> grdBuscar.CurrentRowIndex OrElse Me._LstHeadersPagesBValid(Ind).Id < 0 Then
								Continue For
							End If
							' A saved header is kept but hidden by negating its Id (7 becomes -7),
							' so the caller can still see that it was deleted. A header with Id 0
							' is replaced by Nothing, which btnRecuperar later removes.
							If Me._LstHeadersPagesBValid(Ind).Id > 0 Then
								objItem = Me._LstHeadersPagesBValid(Ind)
								objItem.Id = objItem.Id * -1
							Else
								_LstHeadersPagesBValid(Ind) = Nothing
							End If
						Next
						Max = Me._LstHeadersPagesBValid.Count - 1
						'actualizar el orden
						For Ind = 0 To Max
							If Me._LstHeadersPagesBValid(Ind) Is Nothing Then
								Continue For
							End If
							If Me._LstHeadersPagesBValid(Ind).Order <= grdBuscar.CurrentRowIndex Then
								Continue For
							End If
							objItem = Me._LstHeadersPagesBValid(Ind)
							objItem.Order -= 1
						Next
						Me._LoadCatalog()
						' Turns the flag on briefly so that the direct call below refreshes the
						' property grid to row 0. It is then turned off again until Finally.
						bContinua = True
						grdBuscar.CurrentCell = New DataGridCell(0, 0)
						grdBuscar_CurrentCellChanged(grdBuscar, New EventArgs)
						bContinua = False
						MessageBox.Show("El elemento se ha eliminado")
					End If
				End If
			End If
		Catch ex As Exception
			MessageBox.Show("Error en el método " & ex.TargetSite.Name & ":" & ex.Message, "Control de Excepción", MessageBoxButtons.OK, MessageBoxIcon.Error)
		Finally
			Me.Cursor = Cursors.Default
			bContinua = True
		End Try
	End Sub

	''' <summary>
	''' Rebuilds the grid table from the visible headers. It then sorts the rows by Orden and writes
	''' each row's sorted position back into the matching header's Order, closing any gaps: Orders
	''' 0, 2, 5 become 0, 1, 2. A header is matched by Id together with its trimmed,
	''' case-insensitive name, so headers that share an Id are told apart by name.
	''' </summary>
	Private Sub _LoadCatalog()
		Dim objHeader As CLS_TemplateHeaderPageInfo
		Dim CurrentHeader As CLS_TemplateHeaderPageInfo
		Dim drFila As DataRow
		Try
			If Not Me._LstHeadersPagesBValid Is Nothing AndAlso Not tbGrdCuentas Is Nothing Then
				' The table is expected to have Id, Descripcion, Nombre and Orden columns; the
				' rows are cleared and rebuilt on every call.
				tbGrdCuentas.Clear()
				For Each objHeader In Me._LstHeadersPagesBValid
					CurrentHeader = objHeader
					If CurrentHeader Is Nothing Then
						Continue For
					End If
					If CurrentHeader.Id < 0 Then
						Continue For
					End If
					drFila = tbGrdCuentas.NewRow
					drFila("Id") = CurrentHeader.Id
					drFila("Descripcion") = CurrentHeader.Description
					drFila("Nombre") = CurrentHeader.Name
					drFila("Orden") = CurrentHeader.Order
					tbGrdCuentas.Rows.Add(drFila)
				Next
				Dim resultado() As DataRow = tbGrdCuentas.Select("", "Orden", DataViewRowState.CurrentRows)
				If resultado.Length > 0 Then
					Dim Max As Integer = resultado.Length - 1
					Dim i As Integer
					For i = 0 To Max
						For Each catalog As CLS_TemplateHeaderPageInfo In Me._LstHeadersPagesBValid
							If catalog Is Nothing Then
								Continue For
							End If
							If resultado(i)("Id") = catalog.Id _
									AndAlso resultado(i)("Nombre").ToString.Trim.ToUpper = catalog.Name.Trim.ToUpper Then
								catalog.Order = i
								Exit For
							End If
						Next
					Next
				End If
			End If
			dvGrdBuscar.Sort = "Orden"
		Catch ex As Exception
			MessageBox.Show("Error en el método " & ex.TargetSite.Name & ":" & ex.Message, "Control de Excepción", MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
	End Sub

	''' <summary>
	''' Moves the selected header up by swapping its Order with the one above. Rows 0 and 1 exit
	''' early, so row 0 always stays first.
	''' </summary>
	Private Sub btnUpTabPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpTabPage.Click
		Dim CurrentRowOrder As Integer
		Dim Ind As Integer
		Dim objItem As CLS_TemplateHeaderPageInfo
		If bContinua Then
			Try
				bContinua = False
				Me.Cursor = Cursors.WaitCursor
				CurrentRowOrder = grdBuscar.CurrentRowIndex
				If CurrentRowOrder <= 1 Then
					Exit Sub
				End If
				Dim Max As Integer = _LstHeadersPagesBValid.Count - 1
				For Ind = 0 To Max
					If Me._LstHeadersPagesBValid(Ind) Is Nothing Then
						Continue For
					End If
					If Me._LstHeadersPagesBValid(Ind).Id < 0 Then
						Continue For
					End If
					If Me._LstHeadersPagesBValid(Ind).Order = CurrentRowOrder Then
						objItem = Me._LstHeadersPagesBValid(Ind)
						objItem.Order = CurrentRowOrder - 1
					ElseIf Me._LstHeadersPagesBValid(Ind).Order = CurrentRowOrder - 1 Then
						objItem = Me._LstHeadersPagesBValid(Ind)
						objItem.Order = CurrentRowOrder
					End If
				Next
				' Swaps the two tabs. For row 3, tab 2 is removed, so the old tab 3 slides to
				' index 2, and then the removed tab is inserted at index 3.
				Dim TabPageTemp As TabPage = _TabPages.TabPages(CurrentRowOrder - 1)
				_TabPages.TabPages.Remove(TabPageTemp)
				_TabPages.TabPages.Insert(CurrentRowOrder, TabPageTemp)
				Me._LoadCatalog()
				bContinua = True
				' Reselects the moved row at its new position. The flag is on here so the property
				' grid follows the selection.
				grdBuscar.CurrentCell = New DataGridCell(CurrentRowOrder - 1, 0)
				bContinua = False
			Catch ex As Exception
				MessageBox.Show("Error en el método " & ex.TargetSite.Name & ":" & ex.Message, "Control de Excepción", MessageBoxButtons.OK, MessageBoxIcon.Error)
			Finally
				Me.Cursor = Cursors.Default
				bContinua = True
			End Try
		End If
	End Sub


	''' <summary>
	''' Moves the selected header down by swapping Orders with the row below it. Row 0 is fixed, and
	''' the last tab cannot go lower.
	''' </summary>
	Private Sub btnDonwTabsPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDonwTabPage.Click
		Dim CurrentRowOrder As Integer
		Dim Ind As Integer
		Dim objItem As CLS_TemplateHeaderPageInfo
		If bContinua Then
			Try
				bContinua = False
				Me.Cursor = Cursors.WaitCursor
				CurrentRowOrder = grdBuscar.CurrentRowIndex
				If CurrentRowOrder <= 0 OrElse CurrentRowOrder >= _TabPages.TabPages.Count - 1 Then
					Exit Sub
				End If
				Dim Max As Integer = _LstHeadersPagesBValid.Count - 1
				For Ind = 0 To Max
					If Me._LstHeadersPagesBValid(Ind) Is Nothing Then
						Continue For
					End If
					If Me._LstHeadersPagesBValid(Ind).Id < 0 Then
						Continue For
					End If
					If Me._LstHeadersPagesBValid(Ind).Order = CurrentRowOrder Then
						objItem = Me._LstHeadersPagesBValid(Ind)
						objItem.Order = CurrentRowOrder + 1
					ElseIf Me._LstHeadersPagesBValid(Ind).Order = CurrentRowOrder + 1 Then
						objItem = Me._LstHeadersPagesBValid(Ind)
						objItem.Order = CurrentRowOrder
					End If
				Next
				' For row 2, the old tab 3 is removed and reinserted at index 2, which pushes the
				' old tab 2 to index 3.
				Dim TabPageTemp As TabPage = _TabPages.TabPages(CurrentRowOrder + 1)
				_TabPages.TabPages.Remove(TabPageTemp)
				_TabPages.TabPages.Insert(grdBuscar.CurrentRowIndex, TabPageTemp)
				Me._LoadCatalog()
				bContinua = True
				grdBuscar.CurrentCell = New DataGridCell(CurrentRowOrder + 1, 0)
				bContinua = False
			Catch ex As Exception
				MessageBox.Show("Error en el método " & ex.TargetSite.Name & ":" & ex.Message, "Control de Excepción", MessageBoxButtons.OK, MessageBoxIcon.Error)
			Finally
				Me.Cursor = Cursors.Default
				bContinua = True
			End Try
		End If
	End Sub


#End Region

End Class
