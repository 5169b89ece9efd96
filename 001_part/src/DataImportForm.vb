Imports System.IO
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.EVRERA.[GLOBAL]
Imports SpreadsheetGear
Imports LORVAVEX.MINETRA.CoreFoundation.eBook
Imports LORVAVEX.MINETRA.WinForms.eBook.Forms

Partial Public NotInheritable Class DataImportForm

    ''' <summary>
    ''' The constructor starts mBase as an empty string. CrearDocumento treats an empty mBase as a
    ''' server connection that has not been validated, and in server mode it refuses to import until
    ''' CargarTablas has rebuilt the value after a successful validar.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        mBase = String.Empty
    End Sub

#Region "DECLARACIONES"
    ''' <summary>
    ''' Cadena de conexión base
    ''' </summary>
    ''' <remarks></remarks>
    Private mBase As String

    ''' <summary>
    ''' Conjunto de datos externo
    ''' </summary>
    ''' <remarks></remarks>
    Private mdS As DataSet

#End Region

    ''' <summary>
    ''' All four Cancel buttons, one on each wizard page, share this handler. It disposes the form
    ''' directly rather than calling Close. ControlKeyDown does the same when Esc is pressed.
    ''' </summary>
    Private Sub Salir(ByVal sender As Object, ByVal e As System.EventArgs) Handles ConnectionCancelButton.Click, FileCancelButton.Click, GridCancelButton.Click, ColumnCancelButton.Click
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Comprueba que se hayan parametrizado todos los valores necesarios
    ''' para la conexión a la base de datos
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Procesar(ByVal sender As Object, ByVal e As System.EventArgs) Handles TestConnectionButton.Click
        ' validaConexion does more than test the connection. When the typed server has no matching
        ' row in the lookup table, it also runs three statements against
        ' CONFIG.SystemConnectionString, so this button can change the system database. The
        ' success message appears only when validaConexion returns True. On a False result,
        ' validaConexion has already shown its own message.
        Try
            Cursor = Cursors.WaitCursor


            If validaConexion() Then
                MsgBox(ResourceStrings.GetString(566397260), MsgBoxStyle.OkOnly)
            End If


        Catch ex As Exception
            MessageBox.Show(ResourceStrings.GetString(566397304) & ex.TargetSite.Name & ResourceStrings.GetString(566423479) & ex.Message, ResourceStrings.GetString(566423485), MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Maneja el panel índice
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub AlCargar(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Puts the wizard in its starting state. The connection page is on top and is the only
        ' enabled panel. Refrescar(True) enables the server fields and disables the file-path
        ' fields, so the form opens in server mode.
        Try
            ' Every page switch in this form follows the same pattern: enable the target panel,
            ' bring it to the front, and disable the other three. That keeps exactly one page
            ' interactive.
            ConnectionPagePanel.Enabled = True 'Hace visible el valor
            ConnectionPagePanel.BringToFront() 'Lleva el componente índice arriba
            FilePagePanel.Enabled = False
            GridPagePanel.Enabled = False
            ColumnPagePanel.Enabled = False
            Refrescar(True)   'Refresca los valores
            ServerTextBox.Focus()

        Catch ex As Exception
            MessageBox.Show(ResourceStrings.GetString(566485455) & ex.TargetSite.Name & ResourceStrings.GetString(566423479) & ex.Message, ResourceStrings.GetString(566423485), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Carga las tablas existentes en la base de datos
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub CargarTablas(ByVal sender As Object, ByVal e As System.EventArgs) Handles ConnectButton.Click
        ' Handles Connect. In server mode it fills SheetListBox from the source database and shows
        ' the file page. In file mode it hands off to CargarArchivos, which chooses the next page
        ' itself.
        Dim TablesDT As DataTable

        Try
            ' validar dispatches on FileModeCheckBox. It uses validaConexion in server mode and
            ' validateArchivo in file mode. Both show their own messages before returning False.
            If validar() Then
                Me.Cursor = Cursors.WaitCursor
                StatusBar.Panels(1).Text = ResourceStrings.GetString(566397352)
                ' DoEvents lets the status-bar text and the wait cursor paint before the blocking
                ' query below runs on the UI thread.
                Application.DoEvents()
                If FileModeCheckBox.Checked = False Then
                    ' The connection string is assembled from the same resource fragments and
                    ' trimmed fields that validaConexion used to open its test connection, so the
                    ' listing comes from the connection just checked. The result is kept in mBase
                    ' because aceptarCarga and CrearDocumento reuse it.
                    mBase = ResourceStrings.GetString(566413662) & ServerTextBox.Text.Trim & ResourceStrings.GetString(566413572) & UserTextBox.Text.Trim & ResourceStrings.GetString(566413602) & _
                            PasswordTextBox.Text.Trim & ResourceStrings.GetString(566413631) & DatabaseTextBox.Text.Trim
                    ' CLS_DATA is bound to mBase, so the resource-held query runs against the
                    ' user's source server rather than the system database.
                    Dim bdIt As New CLS_DATA(mBase)
                    bdIt.SetDataAdapter_(ResourceStrings.GetString(566485729))
                    TablesDT = New DataTable(ResourceStrings.GetString(566485678))
                    bdIt.DataAdapter.Fill(TablesDT)
                    ' When the query returns no rows, Next is disabled because there is nothing to
                    ' choose. The file page is still shown further down.
                    If TablesDT.Rows.Count = 0 Then
                        FileLoadButton.Enabled = False 'No tiene tablas para continuar
                    End If
                    ' DisplayMember and ValueMember name the same column. As a result,
                    ' SheetListBox.SelectedValue is exactly the text the user sees, and
                    ' aceptarCarga and CrearDocumento embed that value in their SQL.
                    SheetListBox.DataSource = TablesDT
                    SheetListBox.DisplayMember = ResourceStrings.GetString(566397142)
                    SheetListBox.ValueMember = ResourceStrings.GetString(566397142)
                    FileTitleLabel.Text = ResourceStrings.GetString(566424135)
                    FileDescriptionLabel.Text = ResourceStrings.GetString(566491468)
                Else
                    ' In file mode, CargarArchivos performs its own page switch. Exit Sub skips
                    ' the server-mode switch below, but the Finally block still clears the status
                    ' bar and cursor.
                    FileTitleLabel.Text = ResourceStrings.GetString(566491408)
                    FileDescriptionLabel.Text = ResourceStrings.GetString(566491455)
                    CargarArchivos()

                    Exit Sub
                End If

                ' Reached only in server mode after the source tables have been bound.
                FileBackButton.Enabled = True
                FilePagePanel.Enabled = True
                FilePagePanel.BringToFront()
                ConnectionPagePanel.Enabled = False
                GridPagePanel.Enabled = False
                ColumnPagePanel.Enabled = False
                SheetListBox.Focus()
            Else
                ' A failed validation clears mBase. This ensures the guard in CrearDocumento
                ' cannot use a connection string from an earlier attempt.
                mBase = String.Empty
            End If

        Catch ex As Exception
            MessageBox.Show(ResourceStrings.GetString(566397157) & ex.TargetSite.Name & ResourceStrings.GetString(566423479) & ex.Message, ResourceStrings.GetString(566423485), MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' This runs on every exit path, including the early Exit Sub in file mode and any
            ' exception, so the wait cursor never sticks.
            StatusBar.Panels(1).Text = String.Empty
            Me.Cursor = Cursors.Default
            Application.DoEvents()
        End Try
    End Sub

    ''' <summary>
    ''' Lleva el panel de conexión arriba
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Atras(ByVal sender As Object, ByVal e As System.EventArgs) Handles FileBackButton.Click

        ' Returns to the connection page without clearing mBase or the bound lists. Pressing
        ' Connect again rebuilds them.
        ConnectionPagePanel.Enabled = True
        ConnectionPagePanel.BringToFront()
        FilePagePanel.Enabled = False
        GridPagePanel.Enabled = False
        ColumnPagePanel.Enabled = False
        ServerTextBox.Focus()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Lleva el panel de tablas arriba
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub AvanzarTables(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridBackButton.Click
        ' Back from the column grid. In server mode, and in file mode when the file matches the
        ' resource-held extension, the previous page is the sheet/table list. Any other file skips
        ' that page in CargarArchivos, so Back goes straight to the connection page.
        If FileModeCheckBox.Checked = False Then
            FilePagePanel.Enabled = True
            FilePagePanel.BringToFront()
            ConnectionPagePanel.Enabled = False
            GridPagePanel.Enabled = False
            ColumnPagePanel.Enabled = False
            SheetListBox.Focus()
        Else
            ' The extension is compared in upper case. This is the same test CargarArchivos and
            ' aceptarCarga use to choose between the workbook path and the single-table path.
            If UCase(Path.GetExtension(FilePathTextBox.Text.Trim())) = ResourceStrings.GetString(566420121) Then
                FilePagePanel.Enabled = True
                FilePagePanel.BringToFront()
                ConnectionPagePanel.Enabled = False
                GridPagePanel.Enabled = False
                ColumnPagePanel.Enabled = False
                SheetListBox.Focus()
            Else
                ' Non-matching files never had a sheet page, so the user is returned to the
                ' connection page where the file path is entered.
                ConnectionPagePanel.Enabled = True
                ConnectionPagePanel.BringToFront()
                FilePagePanel.Enabled = False
                GridPagePanel.Enabled = False
                ColumnPagePanel.Enabled = False
            End If
        End If
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Acepta la tabla seleccionada y carga sus columnas
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Siguiente(ByVal sender As Object, ByVal e As System.EventArgs) Handles FileLoadButton.Click
        ' Shares aceptarCarga with the list's double-click, so both ways of accepting a table
        ' behave identically.
        aceptarCarga()
    End Sub

    ''' <summary>
    ''' Lleva el panel del nombre del documento arriba
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub CargarColumnas(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridNextButton.Click
        ' Moves to the naming page only when at least one column is checked. No database work
        ' happens here despite the wait cursor. The actual import runs in CrearDocumento.
        Try
            If ColumnCheckedList.CheckedItems.Count > 0 Then
                Cursor = Cursors.WaitCursor
                StatusBar.Panels(1).Text() = ResourceStrings.GetString(566397352)
                Application.DoEvents()
                ColumnBackButton.Enabled = True
                ColumnPagePanel.Enabled = True
                ColumnPagePanel.BringToFront()
                ConnectionPagePanel.Enabled = False
                FilePagePanel.Enabled = False
                GridPagePanel.Enabled = False
                TableNameTextBox.Focus()
                StatusBar.Panels(1).Text() = String.Empty
                Cursor = Cursors.Default
                Application.DoEvents()

            Else
                ' With nothing checked, the user stays on the grid page. CrearDocumento repeats
                ' this check because it can also be reached with an empty selection.
                MessageBox.Show(ResourceStrings.GetString(566397078), ResourceStrings.GetString(566418125), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If


        Catch ex As Exception
            MessageBox.Show(ResourceStrings.GetString(566397767) & ex.TargetSite.Name() & ResourceStrings.GetString(566423479) & ex.Message, ResourceStrings.GetString(566423485), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Lleva el panel de campos arriba
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub IrCampos(ByVal sender As Object, ByVal e As System.EventArgs) Handles ColumnBackButton.Click
        ' Back from the naming page to the column grid. Checked items and the preview are kept as
        ' they were.
        GridPagePanel.Enabled = True
        GridPagePanel.BringToFront()
        ConnectionPagePanel.Enabled = False
        FilePagePanel.Enabled = False
        ColumnPagePanel.Enabled = False
        ColumnCheckedList.Focus()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Crea el BLOQUE y el INDICE del nuevo elemento
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub CrearDocumento(ByVal sender As Object, ByVal e As System.EventArgs) Handles ColumnImportButton.Click
        ' Runs the import as a fixed sequence. It first validates inputs, then inserts a template
        ' and a block, prepares the server entry, registers the source, copies image data, creates
        ' the detail table, links block and template, registers each checked column, generates the
        ' script, and finally opens the follow-up dialog. Later steps use the ids returned by the
        ' earlier inserts, so the order cannot change.
        Dim oDS As xEBC100013
        Dim tCrear As New DataSet(ResourceStrings.GetString(566413655))
        Dim bExisteIndice As Boolean
        Dim bValidado As Boolean


        'Creando el bloque
        Try
            Dim rSql As String

            ' The cursor is reset by hand on each early exit as well as in the Finally block.
            Cursor = Cursors.WaitCursor
            StatusBar.Panels(1).Text() = ResourceStrings.GetString(566397352)
            Application.DoEvents()

            ' In server mode an empty mBase means CargarTablas never completed validation. The
            ' user is sent back to the connection page before anything is written.
            If FileModeCheckBox.Checked = False Then
                If mBase = String.Empty Then
                    MessageBox.Show(ResourceStrings.GetString(566397808), ResourceStrings.GetString(566418125), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Cursor = Cursors.Default
                    StatusBar.Panels(1).Text = String.Empty
                    ConnectionPagePanel.BringToFront()
                    ServerTextBox.Focus()
                    Application.DoEvents()
                    ServerTextBox.Focus()
                    Exit Sub
                End If
            End If

            ' The three checks run in wizard order: a selected table or sheet, at least one
            ' checked column, and a non-blank name. Each failure returns the user to the page that
            ' fixes it. Because these exits happen before bValidado is set, the form stays open
            ' for correction.
            If SheetListBox.SelectedValue Is Nothing Then
                MessageBox.Show(ResourceStrings.GetString(566397745), ResourceStrings.GetString(566418125), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Cursor = Cursors.Default
                StatusBar.Panels(1).Text() = String.Empty
                FilePagePanel.BringToFront()
                SheetListBox.Focus()
                Application.DoEvents()
                SheetListBox.Focus()
                Exit Sub
            Else
                If ColumnCheckedList.CheckedItems.Count() = 0 Then
                    MessageBox.Show(ResourceStrings.GetString(566397831), ResourceStrings.GetString(566418125), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Cursor = Cursors.Default
                    StatusBar.Panels(1).Text() = String.Empty
                    GridPagePanel.BringToFront()
                    ColumnCheckedList.Focus()
                    Application.DoEvents()
                    ColumnCheckedList.Focus()
                    Exit Sub
                Else
                    If TableNameTextBox.Text.Trim = String.Empty Then
                        MessageBox.Show(ResourceStrings.GetString(566397879), ResourceStrings.GetString(566418125), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Cursor = Cursors.Default
                        StatusBar.Panels(1).Text() = String.Empty
                        TableNameTextBox.Focus()
                        Exit Sub
                    End If
                End If
            End If

            Dim oBloque As New CLS_BLOQUE

            ' The import is refused only when the trimmed name already exists both as a block and
            ' as a template, because the two tests are joined with AndAlso. If only one of them
            ' exists, the import continues.
            If oBloque.GetBloquebyNombre(TableNameTextBox.Text.Trim) > 0 AndAlso oBloque.GetPlantillabyNombre(TableNameTextBox.Text.Trim) > 0 Then
                MessageBox.Show(ResourceStrings.GetString(566397537), ResourceStrings.GetString(566418125), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Cursor = Cursors.Default
                Exit Sub
            End If


            ' From this point, any exit, whether success, a stop after a failed step, or an
            ' exception, closes the form in the Finally block. The user cannot retry a
            ' half-finished import from the same window.
            bValidado = True
            Dim oPlantilla As New CLS_PLANTILLA With {.DESC_DOC = TableNameTextBox.Text.Trim()}

            ' insert returns the new template id. A value of zero or less is treated as failure,
            ' and the id becomes CVE_DOC of the block below and part of the link statement later.
            Dim iNPlantilla As Integer = oPlantilla.insert()

            If iNPlantilla > 0 Then

            Else
                MessageBox.Show(ResourceStrings.GetString(566397473), ResourceStrings.GetString(566420196), MessageBoxButtons.OK, MessageBoxIcon.Information)

                Exit Sub
            End If

            ' A fresh CLS_BLOQUE is used for the insert. The earlier instance served only for the
            ' name lookups.
            oBloque = New CLS_BLOQUE

            oBloque.DES_BLOQ = TableNameTextBox.Text.Trim()
            oBloque.CVE_DOC = iNPlantilla
            oBloque.BOOKVIRTUAL = 1

            ' iNBloque is the new block id. Nearly every statement after this point embeds it, so
            ' a non-positive value stops the import before any of them run.
            Dim iNBloque As Integer = oBloque.insert()

            If iNBloque > 0 Then

            Else
                MessageBox.Show(ResourceStrings.GetString(566397641), ResourceStrings.GetString(566420196), MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            'Determinar si ya existe el índice
            If Me.FileModeCheckBox.Checked = False Then
                ' Repeats the server lookup done in validaConexion. bExisteIndice stays False when
                ' the lookup table is empty and in file mode, so in server mode an empty table
                ' leads to the setup statements below.
                AppContext.SecondaryAccessor.SetDataAdapter_(ResourceStrings.GetString(566397681))
                Dim dtIndice As New DataTable

                AppContext.SecondaryAccessor.DataAdapter.Fill(dtIndice)

                If dtIndice.Rows.Count > 0 Then
                    If dtIndice.Select(ResourceStrings.GetString(566397581) & ServerTextBox.Text.Trim & ResourceStrings.GetString(566418786)).Length = 0 Then
                        bExisteIndice = False
                    Else
                        bExisteIndice = True
                    End If
                End If
            End If


            'Prepara el índice

            If Me.FileModeCheckBox.Checked = False AndAlso Not bExisteIndice Then
                ' The same three setup statements as in validaConexion, run against the system
                ' connection in the same order. A negative result from any one stops the import,
                ' and the later ones are not attempted.
                Try
                    Dim stmt As String = ResourceStrings.GetString(566485194) & ServerTextBox.Text.Trim & ResourceStrings.GetString(566485226)


                    If SqlHelper.ExecuteNonQuery(stmt, CONFIG.SystemConnectionString) < 0 Then
                        MessageBox.Show(ResourceStrings.GetString(566398327) & ServerTextBox.Text.Trim & ResourceStrings.GetString(566398263), ResourceStrings.GetString(566423485), MessageBoxButtons.OK, MessageBoxIcon.Stop)
                        Exit Sub
                    End If

                    stmt = ResourceStrings.GetString(566398434) & ServerTextBox.Text.Trim & ResourceStrings.GetString(566398461)
                    If SqlHelper.ExecuteNonQuery(stmt, CONFIG.SystemConnectionString) < 0 Then
                        MessageBox.Show(ResourceStrings.GetString(566398327) & ServerTextBox.Text.Trim & ResourceStrings.GetString(566398263), ResourceStrings.GetString(566423485), MessageBoxButtons.OK, MessageBoxIcon.Stop)
                        Exit Sub
                    End If

                    ' The third statement combines the typed server, CONFIG.Username and the
                    ' source user and password. Its failure message differs from the first two.
                    stmt = ResourceStrings.GetString(566485130) & ServerTextBox.Text.Trim & ResourceStrings.GetString(566485178) & CONFIG.Username & ResourceStrings.GetString(566485863) & UserTextBox.Text.Trim & ResourceStrings.GetString(566485882) & _
                           PasswordTextBox.Text.Trim & ResourceStrings.GetString(566419651)
                    If SqlHelper.ExecuteNonQuery(stmt, CONFIG.SystemConnectionString) < 0 Then
                        MessageBox.Show(ResourceStrings.GetString(566397987), ResourceStrings.GetString(566423485), MessageBoxButtons.OK, MessageBoxIcon.Stop)
                        Cursor = Cursors.Default
                        Exit Sub
                    End If
                Catch ex As Exception
                    MessageBox.Show(ResourceStrings.GetString(566398087) & ex.Message, ResourceStrings.GetString(566423485), MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    Cursor = Cursors.Default
                    Exit Sub
                End Try

            End If

            ' Composes a statement from the block id, server, database, the first checked item's
            ' value in the column aceptarCarga reads as Tipo, and the table or sheet name. A
            ' negative result stops the import. An exception instead asks Yes or No, and Yes
            ' continues with the remaining steps.
            rSql = ResourceStrings.GetString(566486368) & iNBloque & ResourceStrings.GetString(566402084) & ServerTextBox.Text.Trim & ResourceStrings.GetString(566417239) & DatabaseTextBox.Text.Trim & ResourceStrings.GetString(566417239) & Trim(CStr(ColumnCheckedList.CheckedItems(0)(ResourceStrings.GetString(566485905)))) & ResourceStrings.GetString(566417239) & SheetListBox.SelectedValue.ToString().Trim() & ResourceStrings.GetString(566486397)
            Try
                If SqlHelper.ExecuteNonQuery(rSql, CONFIG.SystemConnectionString) < 0 Then
                    MessageBox.Show(ResourceStrings.GetString(566486289), ResourceStrings.GetString(566423485), MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    Cursor = Cursors.Default
                    Exit Sub
                End If
            Catch ex As Exception
                ' Answering Yes ignores this failure and continues. No stops here, and the Finally
                ' block still closes the form.
                If MessageBox.Show(ResourceStrings.GetString(566398123) & ex.Message, ResourceStrings.GetString(566423485), MessageBoxButtons.YesNo, MessageBoxIcon.Error) = System.Windows.Forms.DialogResult.No Then
                    Cursor = Cursors.Default
                    Exit Sub
                End If
            End Try

            ' Looks up a value for the new block. When a row comes back, its first row's value in
            ' the column-name field is embedded into four statements. Their results are not
            ' checked, and an exception from any of them falls to the outer Catch.
            rSql = ResourceStrings.GetString(566398823) & iNBloque & ResourceStrings.GetString(566398779)
            AppContext.SecondaryAccessor.SetDataAdapter_(rSql)
            Dim dtImg As New DataTable(ResourceStrings.GetString(566398876))

            AppContext.SecondaryAccessor.DataAdapter.Fill(dtImg)

            If dtImg.Rows.Count > 0 Then

                rSql = ResourceStrings.GetString(566398896) & iNBloque & ResourceStrings.GetString(566398543) & _
                        dtImg.Rows(0).Item(ResourceStrings.GetString(566418872)).ToString().Trim & ResourceStrings.GetString(566398558)
                SqlHelper.ExecuteNonQuery(rSql, CONFIG.SystemConnectionString)
                rSql = ResourceStrings.GetString(566398581) & iNBloque & ResourceStrings.GetString(566398473) & _
                        dtImg.Rows(0).Item(ResourceStrings.GetString(566418872)).ToString().Trim & ResourceStrings.GetString(566398488) & _
                        dtImg.Rows(0).Item(ResourceStrings.GetString(566418872)).ToString().Trim & ResourceStrings.GetString(566398500)
                SqlHelper.ExecuteNonQuery(rSql, CONFIG.SystemConnectionString)
                rSql = ResourceStrings.GetString(566398896) & iNBloque & ResourceStrings.GetString(566398512) & _
                        dtImg.Rows(0).Item(ResourceStrings.GetString(566418872)).ToString().Trim & ResourceStrings.GetString(566398667)
                SqlHelper.ExecuteNonQuery(rSql, CONFIG.SystemConnectionString)
                rSql = ResourceStrings.GetString(566398672) & iNBloque & ResourceStrings.GetString(566398707) & _
                        dtImg.Rows(0).Item(ResourceStrings.GetString(566418872)).ToString().Trim & ResourceStrings.GetString(566398718) & _
                        dtImg.Rows(0).Item(ResourceStrings.GetString(566418872)).ToString().Trim & ResourceStrings.GetString(566398601)
                SqlHelper.ExecuteNonQuery(rSql, CONFIG.SystemConnectionString)
            End If

            ' creaTBLDET returns False both when its lookup table is empty and when its statement
            ' fails. In either case the import stops here, after the template, block and
            ' registration rows have already been written.
            If Not (creaTBLDET(iNBloque)) Then
                Cursor = Cursors.Default
                Exit Sub
            End If

            ' Uses the sqlCamposDET property of the inserted block object for the field list. Here
            ' an exception prompts Yes or No, but a return value is not checked.
            rSql = ResourceStrings.GetString(566398626) & iNBloque & ResourceStrings.GetString(566416583) & oBloque.sqlCamposDET & ResourceStrings.GetString(566419302)

            Try
                SqlHelper.ExecuteNonQuery(rSql, CONFIG.SystemConnectionString)
            Catch ex As Exception
                If MessageBox.Show(ResourceStrings.GetString(566398648) & ex.Message, ResourceStrings.GetString(566423485), MessageBoxButtons.YesNo, MessageBoxIcon.Stop) = System.Windows.Forms.DialogResult.No Then
                    Cursor = Cursors.Default
                    Exit Sub
                End If
            End Try

            ' Links the block to the template through iNPlantilla and embeds iNBloque three times.
            ' A negative result stops the import, and an exception asks whether to continue.
            rSql = ResourceStrings.GetString(566395259) & iNBloque & ResourceStrings.GetString(566395330) & _
                   iNPlantilla & ResourceStrings.GetString(566395337) & iNBloque & ResourceStrings.GetString(566395353) & _
                   iNBloque & ResourceStrings.GetString(566395368)

            Try
                If SqlHelper.ExecuteNonQuery(rSql, CONFIG.SystemConnectionString) < 0 Then
                    MessageBox.Show(ResourceStrings.GetString(566395383), ResourceStrings.GetString(566423485), MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Cursor = Cursors.Default
                    Exit Sub
                End If
            Catch ex As Exception
                If MessageBox.Show(ResourceStrings.GetString(566394960) & ex.Message, ResourceStrings.GetString(566423485), MessageBoxButtons.YesNo, MessageBoxIcon.Stop) = System.Windows.Forms.DialogResult.No Then
                    Cursor = Cursors.Default
                    Exit Sub
                End If
            End Try

            ' A VB array declared with upper bound Count has Count + 1 slots. With three checked
            ' columns, sCampos holds four entries and the last one stays Nothing.
            Dim sCampos() As String = New String(ColumnCheckedList.CheckedItems.Count) {}

            Dim i As Integer = 0

            ' One statement is run per checked column, in CheckedItems order. Each carries the
            ' block id, the source connection fields, the column's type and name, and the table
            ' name. A negative result stops the loop and the import. An exception asks whether to
            ' continue with the next column.
            For Each oRow As Object In ColumnCheckedList.CheckedItems

                sCampos(i) = oRow(ResourceStrings.GetString(566418872)).ToString().Trim()

                i += 1

                rSql = ResourceStrings.GetString(566491529) & iNBloque & ResourceStrings.GetString(566420302) & ServerTextBox.Text.Trim & ResourceStrings.GetString(566420309) & _
                        UserTextBox.Text.Trim & ResourceStrings.GetString(566373970) & PasswordTextBox.Text.Trim & ResourceStrings.GetString(566373970) & DatabaseTextBox.Text.Trim & _
                        ResourceStrings.GetString(566373970) & oRow(ResourceStrings.GetString(566485905)).ToString().Trim & ResourceStrings.GetString(566373970) & SheetListBox.SelectedValue.ToString().Trim & ResourceStrings.GetString(566373970) & _
                        oRow(ResourceStrings.GetString(566418872)).ToString().Trim & ResourceStrings.GetString(566486046) & iNBloque & ResourceStrings.GetString(566395368)

                Try
                    If SqlHelper.ExecuteNonQuery(rSql, CONFIG.SystemConnectionString) < 0 Then
                        MessageBox.Show(ResourceStrings.GetString(566395683), ResourceStrings.GetString(566423485), MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Cursor = Cursors.Default
                        Exit Sub
                    End If
                Catch ex As Exception
                    If MessageBox.Show(ResourceStrings.GetString(566395794) & ex.Message, ResourceStrings.GetString(566423485), MessageBoxButtons.YesNo, MessageBoxIcon.Stop) = System.Windows.Forms.DialogResult.No Then
                        Cursor = Cursors.Default
                        Exit Sub
                    End If
                End Try
            Next

            Dim oClA As New TableScriptBuilder
            ' GenerateScript runs only after every column statement above has completed. It
            ' receives the new block id with True and 0.
            oClA.GenerateScript(iNBloque, True, 0)

            'Abre el formulario de conservación
            oDS = New xEBC100013(iNPlantilla) With {.esVirtual = True}
            ' ShowDialog blocks until the user closes the dialog, which is built for the new
            ' template with esVirtual set. It is then disposed and the success message follows.
            oDS.ShowDialog()
            oDS.Dispose()

            MessageBox.Show(ResourceStrings.GetString(566395487), ResourceStrings.GetString(566481519), MessageBoxButtons.OK, MessageBoxIcon.None)

        Catch ex As Exception
            ' Any exception not caught by an inner Try ends up here. Whether the form then closes
            ' depends on whether bValidado was already set.
            MessageBox.Show(ResourceStrings.GetString(566395393) & ex.TargetSite.Name() & ResourceStrings.GetString(566423479) & ex.Message, ResourceStrings.GetString(566423485), MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            StatusBar.Panels(1).Text() = String.Empty
            Cursor = Cursors.Default
            Application.DoEvents()
            ' Closes the form only once the import has passed its input checks. Earlier validation
            ' exits leave it open.
            If bValidado Then Me.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Notifica cuando se intenta cargar más de cuatro columnas
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ControlListaChekeada(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles ColumnCheckedList.ItemCheck
        ' Caps the checked columns at four. ItemCheck fires before the check state changes, so
        ' CheckedItems.Count does not yet include the item being checked.
        Try
            If e.NewValue = CheckState.Checked Then
                ' Example: with four items already checked, checking a fifth sees a count of 4,
                ' shows the notice and reverts NewValue to Unchecked. A third or fourth check
                ' passes because the count is 2 or 3. The pre-checking loop in aceptarCarga also
                ' goes through this handler.
                If ColumnCheckedList.CheckedItems.Count >= 4 Then
                    MessageBox.Show(ResourceStrings.GetString(566397395), ResourceStrings.GetString(566411687), MessageBoxButtons.OK, MessageBoxIcon.Information)
                    e.NewValue = CheckState.Unchecked
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ResourceStrings.GetString(566397439) & ex.TargetSite.Name.Trim() & ResourceStrings.GetString(566423479) & ex.Message, ResourceStrings.GetString(566423485), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#Region "HERRAMIENTAS"

    ''' <summary>
    ''' Devuelve cierto si todos los valores de conexión han sido declarados
    ''' </summary>
    ''' <remarks></remarks>
    Private Function validar() As Boolean

        ' Server mode validates and, if needed, prepares the connection. File mode only checks the
        ' chosen file. Either way the result gates CargarTablas.
        If FileModeCheckBox.Checked = False Then
            Return validaConexion()
        Else
            Return validateArchivo()
        End If

    End Function

    ''' <summary>
    ''' Valida si es archivo y si existe
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function validateArchivo() As Boolean

        ' The checks run in order: the path is not blank, the file exists, and then
        ' SpreadsheetHelper.IsExcelFile decides the result. Only the first two failures show a
        ' message from here.
        If FilePathTextBox.Text.Trim().Length = 0 Then
            MessageBox.Show(ResourceStrings.GetString(566491162), ResourceStrings.GetString(566412730))
            Return False
        End If

        If Me.FileExists(FilePathTextBox.Text.Trim()) = False Then
            MessageBox.Show(ResourceStrings.GetString(566491192) & FilePathTextBox.Text & ResourceStrings.GetString(566418786), ResourceStrings.GetString(566412730))
            Return False
        End If

        ' The untrimmed text is passed here, while the existence check above used the trimmed
        ' path.
        Return SpreadsheetHelper.IsExcelFile(FilePathTextBox.Text)

    End Function

    ''' <summary>
    ''' Indica si un archivo existe
    ''' </summary>
    ''' <param name="pArchivo"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function FileExists(ByVal pArchivo As String) As Boolean

        ' FileInfo.Exists is False for a missing file and also when the path names a directory, so
        ' a folder path fails validation.
        Dim fArchivo As New FileInfo(pArchivo)

        Return fArchivo.Exists

    End Function

    ''' <summary>
    ''' Revisa si los textos han sido completados
    ''' </summary>
    ''' <remarks></remarks>
    Private Function validaConexion() As Boolean

        ' Returns True only when all four fields are filled, a test connection opens, and the
        ' server's entry either already exists or the three setup statements succeed. Every
        ' failure path shows a message and returns False.
        Dim oCon As New SqlClient.SqlConnection
        Dim oDT As DataTable

        ' All four fields are mandatory, including the password. Whitespace-only input counts as
        ' empty because each field is trimmed.
        If ServerTextBox.Text.Trim = String.Empty OrElse
           UserTextBox.Text.Trim = String.Empty OrElse
           PasswordTextBox.Text.Trim = String.Empty OrElse
           DatabaseTextBox.Text.Trim = String.Empty Then
            MessageBox.Show(ResourceStrings.GetString(566395442), ResourceStrings.GetString(566420196), MessageBoxButtons.OK, MessageBoxIcon.Information)
            validaConexion = False
            Exit Function
        End If

        Dim Valido As Boolean


        Try
            Try
                ' The connection string matches the one CargarTablas stores in mBase. Open
                ' followed by Close only proves the credentials and database. The connection is
                ' not used further.
                oCon.ConnectionString = ResourceStrings.GetString(566413662) & ServerTextBox.Text.Trim & ResourceStrings.GetString(566413572) & UserTextBox.Text.Trim & ResourceStrings.GetString(566413602) & _
                                        PasswordTextBox.Text.Trim & ResourceStrings.GetString(566413631) & DatabaseTextBox.Text.Trim
                oCon.Open()
                oCon.Close()

            Catch ex As Exception
                ' A failed open shows the driver's message and returns before any system-database
                ' lookup, so no setup statements run for an unreachable server.
                MessageBox.Show(ResourceStrings.GetString(566395628) & ex.Message, ResourceStrings.GetString(566420196), MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End Try

            ' Reads a lookup table through the shared secondary accessor and filters it with a
            ' Select expression built around the typed server name.
            AppContext.SecondaryAccessor.SetDataAdapter_(ResourceStrings.GetString(566397681))
            oDT = New DataTable

            AppContext.SecondaryAccessor.DataAdapter.Fill(oDT)

            If oDT.Rows.Count > 0 Then
                ' Valido becomes True only when at least one row matches. It stays False when the
                ' table has no rows at all, and that also triggers the setup below.
                If oDT.Select(ResourceStrings.GetString(566397581) & ServerTextBox.Text.Trim & ResourceStrings.GetString(566418786)).Length = 0 Then
                    Valido = False
                Else
                    Valido = True
                End If
            End If


            ' The three setup statements run in order against the system connection. A negative
            ' result from any one returns False, and the later ones are skipped.
            If Not (Valido) Then
                Try
                    If SqlHelper.ExecuteNonQuery(ResourceStrings.GetString(566485194) & ServerTextBox.Text.Trim & ResourceStrings.GetString(566485226), CONFIG.SystemConnectionString) < 0 Then
                        MessageBox.Show(ResourceStrings.GetString(566398327) & ServerTextBox.Text.Trim & ResourceStrings.GetString(566398263), ResourceStrings.GetString(566423485), MessageBoxButtons.OK, MessageBoxIcon.Stop)
                        Return False
                    End If

                    If SqlHelper.ExecuteNonQuery(ResourceStrings.GetString(566398434) & ServerTextBox.Text.Trim & ResourceStrings.GetString(566398461), CONFIG.SystemConnectionString) < 0 Then
                        MessageBox.Show(ResourceStrings.GetString(566398327) & ServerTextBox.Text.Trim & ResourceStrings.GetString(566398263), ResourceStrings.GetString(566423485), MessageBoxButtons.OK, MessageBoxIcon.Stop)
                        Return False
                    End If

                    If SqlHelper.ExecuteNonQuery(ResourceStrings.GetString(566485130) & ServerTextBox.Text.Trim & ResourceStrings.GetString(566485178) & CONFIG.Username & ResourceStrings.GetString(566485863) & UserTextBox.Text.Trim & _
                                                 ResourceStrings.GetString(566485882) & PasswordTextBox.Text.Trim & ResourceStrings.GetString(566419651), CONFIG.SystemConnectionString) < 0 Then
                        MessageBox.Show(ResourceStrings.GetString(566397987), ResourceStrings.GetString(566423485), MessageBoxButtons.OK, MessageBoxIcon.Stop)
                        Cursor = Cursors.Default
                        Return False
                    End If
                Catch ex As Exception
                    MessageBox.Show(ResourceStrings.GetString(566398087) & ex.Message, ResourceStrings.GetString(566423485), MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    Return False
                End Try
            End If

            ' Reached after a successful test and either an existing entry or three successful
            ' setup statements.
            Return True
        Catch ex As Exception
            MessageBox.Show(ResourceStrings.GetString(566395541) & ex.TargetSite.Name & ResourceStrings.GetString(566423479) & ex.Message, ResourceStrings.GetString(566423485), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Finally
            ' Return inside the Try still runs this block, so the test connection is closed on
            ' every exit path, including exceptions thrown after Open succeeded.
            If oCon.State = ConnectionState.Open Then
                oCon.Close()
            End If

        End Try

    End Function

    ''' <summary>
    '''  Crea la tabla de detalle con su respectiva vista
    ''' </summary>
    ''' <param name="sNumDoc"></param>
    ''' <remarks></remarks>
    Private Function creaTBLDET(ByVal sNumDoc As Integer) As Boolean


        ' Adds to the detail table of document sNumDoc only the fields it does not have yet. It
        ' returns True when the statement runs, and False when the lookup table is empty, the
        ' statement fails, or any other exception occurs.
        Dim rTabla As DataTable
        Dim cSqlCampos As String = String.Empty

        Try
            ' Fills rTabla with a resource-held query through the secondary accessor. The checks
            ' below filter this table in memory rather than querying once per field.
            AppContext.SecondaryAccessor.SetDataAdapter_(ResourceStrings.GetString(566396927))
            rTabla = New DataTable(ResourceStrings.GetString(566396840))

            AppContext.SecondaryAccessor.DataAdapter.Fill(rTabla)

            ' An empty lookup table makes the method return False, and CrearDocumento then stops
            ' the import.
            If rTabla.Rows.Count > 0 Then
                'Verificando qué campos de detalle aún no existen para el documento

                If rTabla.Select(ResourceStrings.GetString(566396495) & sNumDoc & ResourceStrings.GetString(566396516)).Length <= 0 Then
                    ' Twelve checks follow the same pattern. Each one filters rTabla for sNumDoc
                    ' with a field-specific suffix and, when no row matches, appends that field's
                    ' resource-held fragment. Fields already present contribute nothing.
                    cSqlCampos &= ResourceStrings.GetString(566396424)

                End If

                If rTabla.Select(ResourceStrings.GetString(566396495) & sNumDoc & ResourceStrings.GetString(566396472)).Length <= 0 Then
                    cSqlCampos &= ResourceStrings.GetString(566396643)

                End If

                If rTabla.Select(ResourceStrings.GetString(566396495) & sNumDoc & ResourceStrings.GetString(566396555)).Length <= 0 Then
                    cSqlCampos &= ResourceStrings.GetString(566396591)

                End If

                'Buscando los campos de substitución
                If rTabla.Select(ResourceStrings.GetString(566396495) & sNumDoc & ResourceStrings.GetString(566401348)).Length <= 0 Then
                    cSqlCampos &= ResourceStrings.GetString(566401391)

                End If

                If rTabla.Select(ResourceStrings.GetString(566396495) & sNumDoc & ResourceStrings.GetString(566401305)).Length <= 0 Then
                    cSqlCampos &= ResourceStrings.GetString(566401474)

                End If

                If rTabla.Select(ResourceStrings.GetString(566396495) & sNumDoc & ResourceStrings.GetString(566401502)).Length <= 0 Then
                    cSqlCampos &= ResourceStrings.GetString(566401410)

                End If

                If rTabla.Select(ResourceStrings.GetString(566396495) & sNumDoc & ResourceStrings.GetString(566401433)).Length <= 0 Then
                    cSqlCampos &= ResourceStrings.GetString(566401091)

                End If

                If rTabla.Select(ResourceStrings.GetString(566396495) & sNumDoc & ResourceStrings.GetString(566401112)).Length <= 0 Then
                    cSqlCampos &= ResourceStrings.GetString(566401024)

                End If

                If rTabla.Select(ResourceStrings.GetString(566396495) & sNumDoc & ResourceStrings.GetString(566401048)).Length <= 0 Then
                    cSqlCampos &= ResourceStrings.GetString(566401216)

                End If

                If rTabla.Select(ResourceStrings.GetString(566396495) & sNumDoc & ResourceStrings.GetString(566401261)).Length <= 0 Then
                    cSqlCampos &= ResourceStrings.GetString(566401168)

                End If

                If rTabla.Select(ResourceStrings.GetString(566396495) & sNumDoc & ResourceStrings.GetString(566401208)).Length <= 0 Then
                    cSqlCampos &= ResourceStrings.GetString(566401888)

                End If

                If rTabla.Select(ResourceStrings.GetString(566396495) & sNumDoc & ResourceStrings.GetString(566401796)).Length <= 0 Then
                    cSqlCampos &= ResourceStrings.GetString(566401839)

                End If

                ' Drops the last two characters of the accumulated fragments when the text is
                ' longer than two. When every field already exists, cSqlCamposV stays empty and
                ' the statement below still runs with no field text.
                If cSqlCampos.Length > 2 Then cSqlCampos = Mid(cSqlCampos, 1, cSqlCampos.Length - 2)

                Dim rSql As String

                ' The statement embeds sNumDoc. Its failure shows a message that includes the
                ' document number and returns False.
                rSql = ResourceStrings.GetString(566398896) & sNumDoc & ResourceStrings.GetString(566401998) & cSqlCampos
                Try
                    SqlHelper.ExecuteNonQuery(rSql, CONFIG.SystemConnectionString)
                Catch ex As Exception
                    MessageBox.Show(ResourceStrings.GetString(566402010) & sNumDoc & ResourceStrings.GetString(566401943) & ex.Message, ResourceStrings.GetString(566423485), MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    Cursor = Cursors.Default
                    Return False
                End Try
            Else
                Return False
            End If

            Return True

        Catch ex As Exception
            ' The Catch has no Return, so the function falls through and yields False, the default
            ' Boolean result in VB.
            MessageBox.Show(ResourceStrings.GetString(566401950) & ex.TargetSite.Name & ResourceStrings.GetString(566423479) & ex.Message, ResourceStrings.GetString(566423485), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor = Cursors.Default

        End Try

    End Function

    ''' <summary>
    ''' crea la tabla de texto libre
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub creaTBLLIBRE(ByVal nTabla As String, ByVal nIndice As String, ByVal Usuario As String, ByVal sFecha As String, ByVal sHora As String, ByVal Campos() As String, ByVal nBloque As Integer)

        ' Builds and runs three statements for table nTabla and block nBloque. Field names in
        ' Campos shape a column list, an order list and a per-field fragment, while the table's
        ' own column metadata shapes the declarations and value lists embedded in one large
        ' script.
        Dim sSqlValores, nCampo As String
        Dim sSqlIndice, rSqlCampos As String
        Dim cSqlCamposT, cSqlCamposV, rSqlValores As String
        Dim cSqlPreguntas, OrderCampos As String
        sSqlIndice = String.Empty
        rSqlCampos = String.Empty
        cSqlCamposT = String.Empty
        cSqlCamposV = String.Empty
        cSqlPreguntas = String.Empty
        rSqlValores = String.Empty
        OrderCampos = String.Empty


        Try
            Dim rTabla As String

            ' rTabla starts as a resource prefix plus the table name. The loop appends each found
            ' field to it, and the result is later embedded in sSqlBloque.
            rTabla = ResourceStrings.GetString(566418805) & nTabla

            ' Nothing entries and blank entries are skipped. Each remaining name is looked up in
            ' the column metadata of nTabla before it is used.
            For Each nCampo In Campos
                If nCampo IsNot Nothing Then
                    If nCampo.Trim <> String.Empty Then
                        'Buscando el campo
                        AppContext.SecondaryAccessor.SetDataAdapter_(ResourceStrings.GetString(566418157) & nTabla & ResourceStrings.GetString(566401604) & nCampo & ResourceStrings.GetString(566418786))
                        Dim rTabla2 As New DataTable(ResourceStrings.GetString(566401632))
                        ' Runs one metadata query per field. With four fields, four round trips
                        ' are made before the whole-table query below.
                        AppContext.SecondaryAccessor.DataAdapter.Fill(rTabla2)
                        ' If any field has no metadata row, the method exits without a message and
                        ' without running any statement.
                        If rTabla2.Rows.Count > 0 Then
                            ' The type is compared in upper case against resource values
                            ' throughout this method.
                            Dim sLenTipo = UCase(rTabla2.Rows(0).Item(ResourceStrings.GetString(566418726)).ToString().Trim())
                            ' Each found field is added both to the column list and to the
                            ' ordering list, so both follow the order of Campos.
                            rTabla = rTabla & ResourceStrings.GetString(566418742) & nCampo.Trim 'Lista de campos
                            OrderCampos = OrderCampos & ResourceStrings.GetString(566418750) & nCampo.Trim & ResourceStrings.GetString(566418886) 'Lista de campos para ordenar

                            ' Three types get one fragment form that wraps the field name. All
                            ' other types use a second form.
                            If sLenTipo = ResourceStrings.GetString(566418892) Or sLenTipo = ResourceStrings.GetString(566418905) Or sLenTipo = ResourceStrings.GetString(566418922) Then
                                sSqlIndice &= ResourceStrings.GetString(566401655) & nCampo & ResourceStrings.GetString(566401538) & nCampo & ResourceStrings.GetString(566418837)
                            Else
                                sSqlIndice &= nCampo & ResourceStrings.GetString(566401552) & nCampo & ResourceStrings.GetString(566418860)
                            End If
                        Else
                            'Si un campo no existe se aborta la operación.
                            Exit Sub
                        End If
                    End If
                End If
            Next
            ' Trims the last four characters of sSqlIndice and the last two of OrderCampos. With
            ' no usable field names both are empty, Mid receives a negative length and raises an
            ' exception, and the Catch reports it.
            sSqlIndice = Mid(sSqlIndice, 1, sSqlIndice.Length - 4)
            OrderCampos = Mid(OrderCampos, 1, OrderCampos.Length - 2)

            ' This second lookup returns every column of nTabla, not only the requested fields.
            AppContext.SecondaryAccessor.SetDataAdapter_(ResourceStrings.GetString(566418157) & nTabla & ResourceStrings.GetString(566418786))
            Dim rTabla3 As New DataTable(ResourceStrings.GetString(566418794))

            AppContext.SecondaryAccessor.DataAdapter.Fill(rTabla3)

            If rTabla3.Rows.Count > 0 Then
                Dim cColuC As String = String.Empty
                cSqlCamposT = String.Empty

                ' nLlave is the name in the first metadata row. It is embedded once in the script.
                Dim nLlave As String = rTabla3.Rows(0).Item(ResourceStrings.GetString(566418872)).ToString().Trim()
                Dim nLongitud As Integer
                Dim dContenidc As String
                ' A column contributes to every list only when its type is one of twenty listed
                ' values, with one repeated, and its name is not one of twelve excluded names.
                ' Three of the type values are the same ones aceptarCarga checks for
                ' PermitirDuplicado.
                For Each rRow As DataRow In rTabla3.Rows
                    Dim sLenTipo = rRow.Item(ResourceStrings.GetString(566418726)).ToString().Trim()
                    dContenidc = rRow.Item(ResourceStrings.GetString(566418872)).ToString().Trim()
                    If UCase(sLenTipo) = ResourceStrings.GetString(566418892) Or UCase(sLenTipo) = ResourceStrings.GetString(566418905) Or UCase(sLenTipo) = ResourceStrings.GetString(566418922) Or
                         UCase(sLenTipo) = ResourceStrings.GetString(566418510) Or UCase(sLenTipo) = ResourceStrings.GetString(566418516) Or UCase(sLenTipo) = ResourceStrings.GetString(566418528) Or
                         UCase(sLenTipo) = ResourceStrings.GetString(566418547) Or UCase(sLenTipo) = ResourceStrings.GetString(566418556) Or UCase(sLenTipo) = ResourceStrings.GetString(566418445) Or
                         UCase(sLenTipo) = ResourceStrings.GetString(566418465) Or UCase(sLenTipo) = ResourceStrings.GetString(566418483) Or UCase(sLenTipo) = ResourceStrings.GetString(566418493) Or
                         UCase(sLenTipo) = ResourceStrings.GetString(566418632) Or UCase(sLenTipo) = ResourceStrings.GetString(566396218) Or UCase(sLenTipo) = ResourceStrings.GetString(566418646) Or
                         UCase(sLenTipo) = ResourceStrings.GetString(566396206) Or UCase(sLenTipo) = ResourceStrings.GetString(566418658) OrElse UCase(sLenTipo) = ResourceStrings.GetString(566418445) OrElse
                         UCase(sLenTipo) = ResourceStrings.GetString(566418671) OrElse UCase(sLenTipo) = ResourceStrings.GetString(566396193) Then
                        If UCase(dContenidc) <> ResourceStrings.GetString(566401565) And UCase(dContenidc) <> ResourceStrings.GetString(566420379) And UCase(dContenidc) <> ResourceStrings.GetString(566426538) And
                            UCase(dContenidc) <> ResourceStrings.GetString(566401583) And UCase(dContenidc) <> ResourceStrings.GetString(566401592) And UCase(dContenidc) <> ResourceStrings.GetString(566413584) And
                            UCase(dContenidc) <> ResourceStrings.GetString(566401743) And UCase(dContenidc) <> ResourceStrings.GetString(566401759) And UCase(dContenidc) <> ResourceStrings.GetString(566401773) And
                            UCase(dContenidc) <> ResourceStrings.GetString(566401667) And UCase(dContenidc) <> ResourceStrings.GetString(566401676) And UCase(dContenidc) <> ResourceStrings.GetString(566401698) Then
                            cColuC = cColuC & ResourceStrings.GetString(566418601) & rRow.Item(ResourceStrings.GetString(566418872)).ToString().Trim() & ResourceStrings.GetString(566418609)
                            rSqlCampos = rSqlCampos & rRow.Item(ResourceStrings.GetString(566418872)).ToString().Trim() & ResourceStrings.GetString(566418609)
                            ' A column gets a length in its declaration only when the length field
                            ' is not DBNull and its type is one of four listed values. Otherwise
                            ' nLongitud is reset to 0 and the declaration omits it, which keeps a
                            ' previous column's length from carrying over.
                            If Not IsDBNull(rRow.Item(ResourceStrings.GetString(566418568))) AndAlso (UCase(sLenTipo) = ResourceStrings.GetString(566418892) Or UCase(sLenTipo) = ResourceStrings.GetString(566418922) Or UCase(sLenTipo) = ResourceStrings.GetString(566418905) Or UCase(sLenTipo) = ResourceStrings.GetString(566418686)) Then
                                nLongitud = CInt(rRow.Item(ResourceStrings.GetString(566418568)))
                                ' Each qualifying column appends to the four lists in parallel, so
                                ' declarations, value expressions and comparison expressions stay
                                ' in column order.
                                cSqlCamposT = cSqlCamposT & ResourceStrings.GetString(566419264) & rRow.Item(ResourceStrings.GetString(566418872)).ToString().Trim() & ResourceStrings.GetString(566411726) & sLenTipo & ResourceStrings.GetString(566419280) & nLongitud & ResourceStrings.GetString(566422445)
                                cSqlCamposV = cSqlCamposV & ResourceStrings.GetString(566401655) & rRow.Item(ResourceStrings.GetString(566418872)).ToString().Trim() & ResourceStrings.GetString(566419217)
                                cSqlPreguntas = cSqlPreguntas & rRow.Item(ResourceStrings.GetString(566418872)).ToString().Trim() & ResourceStrings.GetString(566401715) & rRow.Item(ResourceStrings.GetString(566418872)).ToString().Trim() & ResourceStrings.GetString(566419217)
                                rSqlValores = rSqlValores & ResourceStrings.GetString(566419224) & rRow.Item(ResourceStrings.GetString(566418872)).ToString().Trim() & ResourceStrings.GetString(566419217)
                            Else
                                nLongitud = 0
                                cSqlCamposT = cSqlCamposT & ResourceStrings.GetString(566419264) & rRow.Item(ResourceStrings.GetString(566418872)).ToString().Trim() & ResourceStrings.GetString(566411726) & sLenTipo & ResourceStrings.GetString(566419310)
                                cSqlCamposV = cSqlCamposV & rRow.Item(ResourceStrings.GetString(566418872)).ToString().Trim() & ResourceStrings.GetString(566418609)
                                cSqlPreguntas = cSqlPreguntas & rRow.Item(ResourceStrings.GetString(566418872)).ToString().Trim() & ResourceStrings.GetString(566401552) & rRow.Item(ResourceStrings.GetString(566418872)).ToString().Trim() & ResourceStrings.GetString(566418609)
                                rSqlValores = rSqlValores & ResourceStrings.GetString(566418601) & rRow.Item(ResourceStrings.GetString(566418872)).ToString().Trim() & ResourceStrings.GetString(566418609)
                            End If
                        End If
                    End If
                Next

                ' Drops the trailing character from cColuC and cSqlCamposV. When no column passed
                ' the filters, Mid gets a length of -1, and the resulting exception is reported by
                ' the Catch.
                cColuC = Mid(cColuC, 1, cColuC.Length - 1)
                rSqlCampos = rSqlCampos & ResourceStrings.GetString(566402370)


                cSqlCamposV = Mid(cSqlCamposV, 1, cSqlCamposV.Length - 1)
                ' The value list ends with nBloque, so each row this script writes carries the
                ' block number.
                rSqlValores = rSqlValores & nBloque & ResourceStrings.GetString(566402306)
                cSqlPreguntas = cSqlPreguntas & ResourceStrings.GetString(566419040)

                ' The script is built from resource fragments in a fixed sequence. Between them it
                ' places Now, nTabla, nLlave, the column declarations, the value and comparison
                ' lists, nIndice, Usuario, sFecha, sHora, cColuC and sSqlIndice. The order of the
                ' appends is the order of the statement text.
                sSqlValores = ResourceStrings.GetString(566415636)
                ' Now is turned into text with the current culture's default date format.
                sSqlValores = sSqlValores & ResourceStrings.GetString(566415811) & Now & ResourceStrings.GetString(566419310)
                sSqlValores = sSqlValores & ResourceStrings.GetString(566415828)
                sSqlValores = sSqlValores & ResourceStrings.GetString(566402351)
                sSqlValores = sSqlValores & ResourceStrings.GetString(566415778)
                sSqlValores = sSqlValores & ResourceStrings.GetString(566415440)
                sSqlValores = sSqlValores & ResourceStrings.GetString(566419111) & nTabla & ResourceStrings.GetString(566416662)
                sSqlValores = sSqlValores & ResourceStrings.GetString(566415375)
                sSqlValores = sSqlValores & ResourceStrings.GetString(566415410)
                sSqlValores = sSqlValores & ResourceStrings.GetString(566415423)
                sSqlValores = sSqlValores & ResourceStrings.GetString(566415561)
                sSqlValores = sSqlValores & ResourceStrings.GetString(566415503)
                sSqlValores = sSqlValores & ResourceStrings.GetString(566415544)
                sSqlValores = sSqlValores & ResourceStrings.GetString(566419310)
                sSqlValores = sSqlValores & ResourceStrings.GetString(566416208)
                sSqlValores = sSqlValores & ResourceStrings.GetString(566416253)
                sSqlValores = sSqlValores & ResourceStrings.GetString(566416147)
                sSqlValores = sSqlValores & cSqlCamposT
                sSqlValores = sSqlValores & ResourceStrings.GetString(566419310)
                sSqlValores = sSqlValores & ResourceStrings.GetString(566416191)
                sSqlValores = sSqlValores & ResourceStrings.GetString(566416350)
                sSqlValores = sSqlValores & ResourceStrings.GetString(566416382)
                sSqlValores = sSqlValores & ResourceStrings.GetString(566416319)
                sSqlValores = sSqlValores & ResourceStrings.GetString(566415967)
                sSqlValores = sSqlValores & ResourceStrings.GetString(566415997)
                sSqlValores = sSqlValores & ResourceStrings.GetString(566419310)
                sSqlValores = sSqlValores & ResourceStrings.GetString(566415901)
                sSqlValores = sSqlValores & ResourceStrings.GetString(566416078)
                sSqlValores = sSqlValores & ResourceStrings.GetString(566416003)
                sSqlValores = sSqlValores & ResourceStrings.GetString(566419310)
                sSqlValores = sSqlValores & ResourceStrings.GetString(566402502)
                sSqlValores = sSqlValores & ResourceStrings.GetString(566419310)
                sSqlValores = sSqlValores & ResourceStrings.GetString(566416743) & nLlave & ResourceStrings.GetString(566402538) & nTabla & ResourceStrings.GetString(566419310)
                sSqlValores = sSqlValores & ResourceStrings.GetString(566402548)
                sSqlValores = sSqlValores & ResourceStrings.GetString(566419310)
                sSqlValores = sSqlValores & ResourceStrings.GetString(566402479) & nTabla & ResourceStrings.GetString(566402489)
                sSqlValores = sSqlValores & ResourceStrings.GetString(566419310)
                sSqlValores = sSqlValores & ResourceStrings.GetString(566402134)
                sSqlValores = sSqlValores & ResourceStrings.GetString(566402052)
                sSqlValores = sSqlValores & ResourceStrings.GetString(566402071) & cSqlCamposV & ResourceStrings.GetString(566402084) & nIndice & ResourceStrings.GetString(566396690) & Usuario & ResourceStrings.GetString(566416489) & sFecha & ResourceStrings.GetString(566416489) & sHora & ResourceStrings.GetString(566419310)
                sSqlValores = sSqlValores & ResourceStrings.GetString(566419310)
                sSqlValores = sSqlValores & ResourceStrings.GetString(566402102)
                sSqlValores = sSqlValores & ResourceStrings.GetString(566402260)
                sSqlValores = sSqlValores & ResourceStrings.GetString(566402297) & cColuC & ResourceStrings.GetString(566419310)
                sSqlValores = sSqlValores & ResourceStrings.GetString(566419310)
                sSqlValores = sSqlValores & ResourceStrings.GetString(566402181)
                sSqlValores = sSqlValores & ResourceStrings.GetString(566415423)
                sSqlValores = sSqlValores & ResourceStrings.GetString(566419310)
                sSqlValores = sSqlValores & ResourceStrings.GetString(566416510)
                sSqlValores = sSqlValores & ResourceStrings.GetString(566416415)
                sSqlValores = sSqlValores & ResourceStrings.GetString(566402212) & nTabla & ResourceStrings.GetString(566416583) & rSqlCampos & ResourceStrings.GetString(566402881) & rSqlValores & ResourceStrings.GetString(566422445)
                sSqlValores = sSqlValores & ResourceStrings.GetString(566402897)
                sSqlValores = sSqlValores & ResourceStrings.GetString(566402821)
                sSqlValores = sSqlValores & ResourceStrings.GetString(566417315)
                sSqlValores = sSqlValores & ResourceStrings.GetString(566417331)
                sSqlValores = sSqlValores & ResourceStrings.GetString(566416415)
                sSqlValores = sSqlValores & ResourceStrings.GetString(566417170) & nTabla & ResourceStrings.GetString(566402875) & cSqlPreguntas & ResourceStrings.GetString(566421707) & sSqlIndice & ResourceStrings.GetString(566419310)
                sSqlValores = sSqlValores & ResourceStrings.GetString(566403015)
                sSqlValores = sSqlValores & ResourceStrings.GetString(566403056)
                sSqlValores = sSqlValores & ResourceStrings.GetString(566421513)
                sSqlValores = sSqlValores & ResourceStrings.GetString(566402971)
                sSqlValores = sSqlValores & ResourceStrings.GetString(566402636)
                sSqlValores = sSqlValores & ResourceStrings.GetString(566422822)
                sSqlValores = sSqlValores & ResourceStrings.GetString(566402565)
                sSqlValores = sSqlValores & ResourceStrings.GetString(566421513)
                sSqlValores = sSqlValores & ResourceStrings.GetString(566402584) & nTabla & ResourceStrings.GetString(566416583) & rSqlCampos & ResourceStrings.GetString(566402881) & rSqlValores & ResourceStrings.GetString(566422445)
                sSqlValores = sSqlValores & ResourceStrings.GetString(566402617)
                sSqlValores = sSqlValores & ResourceStrings.GetString(566422822)
                sSqlValores = sSqlValores & ResourceStrings.GetString(566417315)
                sSqlValores = sSqlValores & ResourceStrings.GetString(566419310)
                sSqlValores = sSqlValores & ResourceStrings.GetString(566402801)
                sSqlValores = sSqlValores & ResourceStrings.GetString(566402719)
                sSqlValores = sSqlValores & ResourceStrings.GetString(566399354)
                sSqlValores = sSqlValores & ResourceStrings.GetString(566399267) & cColuC & ResourceStrings.GetString(566419310)
                sSqlValores = sSqlValores & ResourceStrings.GetString(566419310)
                sSqlValores = sSqlValores & ResourceStrings.GetString(566399283)
                sSqlValores = sSqlValores & ResourceStrings.GetString(566419310)
                sSqlValores = sSqlValores & ResourceStrings.GetString(566399295)
                sSqlValores = sSqlValores & ResourceStrings.GetString(566399452)
                sSqlValores = sSqlValores & ResourceStrings.GetString(566419310)
                sSqlValores = sSqlValores & ResourceStrings.GetString(566399364)
                sSqlValores = sSqlValores & ResourceStrings.GetString(566399423) & nTabla & ResourceStrings.GetString(566399052)
                sSqlValores = sSqlValores & ResourceStrings.GetString(566399087)
                sSqlValores = sSqlValores & ResourceStrings.GetString(566419310)
                sSqlValores = sSqlValores & ResourceStrings.GetString(566399283)
                ' The whole script is sent as a single call and its result is not checked. An
                ' exception skips the two statements below.
                SqlHelper.ExecuteNonQuery(sSqlValores, CONFIG.SystemConnectionString)

                Dim sSqlBloque As String = ResourceStrings.GetString(566423382)
                ' Embeds the column list built in the first loop, the table name and the ordering
                ' list.
                sSqlBloque = sSqlBloque & ResourceStrings.GetString(566423399) & rTabla & ResourceStrings.GetString(566423409) & nTabla & ResourceStrings.GetString(566422488) & OrderCampos & ResourceStrings.GetString(566422445)
                sSqlBloque &= ResourceStrings.GetString(566423302)
                SqlHelper.ExecuteNonQuery(sSqlBloque, CONFIG.SystemConnectionString)

                ' The last statement pairs nTabla with nBloque. All three run only when the
                ' whole-table metadata lookup returned rows.
                SqlHelper.ExecuteNonQuery(ResourceStrings.GetString(566423321) & nTabla & ResourceStrings.GetString(566423524) & nBloque, CONFIG.SystemConnectionString)

            End If

        Catch ex As Exception
            MessageBox.Show(ResourceStrings.GetString(566423425) & ex.TargetSite.Name.Trim() & ResourceStrings.GetString(566423479) & ex.Message, ResourceStrings.GetString(566423485), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Controla el teclado de función
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ControlKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Esc anywhere the form receives key events disposes it, the same as the Cancel buttons.
        If e.KeyCode = Keys.Escape Then
            Me.Dispose()
        End If
    End Sub

#End Region

#Region "Cargar Tablas con Columnas"

    ''' <summary>
    ''' Recarga la lista de columnas cuando se elige una tabla
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub MontarColumnas(ByVal sender As Object, ByVal e As System.EventArgs) Handles SheetListBox.DoubleClick
        ' Double-clicking a table or sheet accepts it, exactly like pressing Next.
        aceptarCarga()
    End Sub

    ''' <summary>
    ''' Loads the columns of the selected source into ColumnCheckedList and the preview grid, then
    ''' shows the grid page. In server mode it queries the source through mBase. In file mode it
    ''' reads either the cached workbook table or the single file.
    ''' </summary>
    Private Sub aceptarCarga()
        Dim rTablas As DataRow
        Dim oTablas As DataTable
        Dim clsDT As CLS_DATA
        Dim crow2 As System.Data.DataRow

        Dim Tipo As String = String.Empty

        Try
            If FileModeCheckBox.Checked = False Then
                ' Besides a non-Nothing selection, the property named by the resource string, read
                ' by late binding on SelectedValue, must not be empty.
                If SheetListBox.SelectedValue IsNot Nothing AndAlso CallByName(SheetListBox.SelectedValue, ResourceStrings.GetString(566395579), CallType.Get) <> String.Empty Then
                    Cursor = Cursors.WaitCursor
                    StatusBar.Panels(1).Text() = ResourceStrings.GetString(566397352)
                    Application.DoEvents()

                    Dim PermitirDuplicado As Boolean = False
                    ' The column queries go to the user's source database through mBase, not to
                    ' the system connection.
                    clsDT = New CLS_DATA(mBase)

                    ' The table name is trimmed and wrapped in resource fragments, producing one
                    ' metadata row per column.
                    clsDT.SetDataAdapter_(ResourceStrings.GetString(566485778) & Trim(CStr(SheetListBox.SelectedValue)) & ResourceStrings.GetString(566418786))
                    oTablas = New DataTable(ResourceStrings.GetString(566399108))
                    clsDT.DataAdapter.Fill(oTablas)
                    If oTablas.Rows.Count > 0 Then

                        ' Tipo comes from the first column row only. It is later embedded in the
                        ' preview query.
                        Tipo = oTablas.Rows(0).Item(ResourceStrings.GetString(566485905)).ToString().Trim()


                        ' A single reserved column name aborts the whole load with a message. The
                        ' Finally block still resets the cursor and the user stays on the file
                        ' page.
                        For Each rTablas In oTablas.Rows
                            If ModFunciones.isReservedName(rTablas.Item(ResourceStrings.GetString(566418872)).ToString().Trim()) Then
                                MessageBox.Show(ResourceStrings.GetString(566396224), ResourceStrings.GetString(566420196), MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Exit Sub
                            End If

                            ' If any column's type is one of three listed values, the flag is set.
                            ' The same three values appear among the types creaTBLLIBRE accepts.
                            If rTablas.Item(ResourceStrings.GetString(566418726)).ToString().ToUpper().Trim() = ResourceStrings.GetString(566396193) OrElse rTablas.Item(ResourceStrings.GetString(566418726)).ToString().ToUpper().Trim() = ResourceStrings.GetString(566396206) OrElse rTablas.Item(ResourceStrings.GetString(566418726)).ToString().ToUpper().Trim = ResourceStrings.GetString(566396218) Then
                                PermitirDuplicado = True
                            End If

                        Next
                    End If

                    ' The notice is informational only. Loading continues either way.
                    If PermitirDuplicado Then
                        MessageBox.Show(ResourceStrings.GetString(566491354), ResourceStrings.GetString(566411687), MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If


                    ' Binding replaces any items added by cLoadTXT or cLoadFoxPro during an
                    ' earlier file-mode pass.
                    ColumnCheckedList.DataSource = oTablas
                    ColumnCheckedList.DisplayMember = ResourceStrings.GetString(566418872)
                    ColumnCheckedList.ValueMember = ResourceStrings.GetString(566418872)

                    ' A second metadata query names the columns to pre-check.
                    clsDT.SetDataAdapter_(ResourceStrings.GetString(566485926) & Trim(CStr(SheetListBox.SelectedValue)) & ResourceStrings.GetString(566418786))

                    Dim oTablasJ As New DataTable(ResourceStrings.GetString(566396128))

                    clsDT.DataAdapter.Fill(oTablasJ)

                    For Each crow2 In oTablasJ.Rows
                        ' FindStringExact returns -1 for a name not in the list, and
                        ' SetItemChecked with -1 throws, which lands in the outer Catch. Each call
                        ' also goes through the four-column limit in ControlListaChekeada.
                        ColumnCheckedList.SetItemChecked(ColumnCheckedList.FindStringExact(Trim(CStr(crow2.Item(ResourceStrings.GetString(566418872))))), True)

                    Next
                    Try
                        ' The preview query combines the typed server, the database, Tipo and the
                        ' table name, and runs through the secondary accessor rather than through
                        ' mBase.
                        AppContext.SecondaryAccessor.SetDataAdapter_(ResourceStrings.GetString(566485513) & ServerTextBox.Text.Trim() & ResourceStrings.GetString(566417239) & DatabaseTextBox.Text.Trim() & ResourceStrings.GetString(566417239) & Tipo & ResourceStrings.GetString(566417239) & SheetListBox.SelectedValue.ToString().Trim() & ResourceStrings.GetString(566416470))

                        Dim oDT As New DataTable(ResourceStrings.GetString(566485547))

                        AppContext.SecondaryAccessor.DataAdapter.Fill(oDT)

                        PreviewGrid.DataSource = oDT

                    Catch
                        ' A failed preview shows a warning naming both CONFIG.Server and the typed
                        ' server. It then exits without switching pages, although the column list
                        ' has already been bound.
                        MessageBox.Show(ResourceStrings.GetString(566396063) & CONFIG.Server & ResourceStrings.GetString(566396773) & ServerTextBox.Text.Trim() & ResourceStrings.GetString(566396690), ResourceStrings.GetString(566408775), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Sub
                    End Try

                    ' The grid page is reached only after the columns, the pre-checks and the
                    ' preview have all loaded.
                    GridPagePanel.Enabled = True 'Hace visible el valor
                    GridPagePanel.BringToFront() 'Lleva el componente arriba
                    ConnectionPagePanel.Enabled = False
                    FilePagePanel.Enabled = False
                    ColumnPagePanel.Enabled = False
                    ColumnCheckedList.Focus()
                    GridBackButton.Enabled = True
                Else
                    MessageBox.Show(ResourceStrings.GetString(566485558), ResourceStrings.GetString(566418125), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            Else
                If UCase(Path.GetExtension(FilePathTextBox.Text.Trim())) = ResourceStrings.GetString(566420121) Then
                    ' This path requires mdS to have been filled by cDatosXLS through
                    ' CargarArchivos. cLoadTXT picks the table at SheetListBox.SelectedIndex.
                    cLoadTXT()
                    GridPagePanel.Enabled = True 'Hace visible el valor
                    GridPagePanel.BringToFront() 'Lleva el componente arriba
                    ConnectionPagePanel.Enabled = False
                    FilePagePanel.Enabled = False
                    ColumnPagePanel.Enabled = False
                    ColumnCheckedList.Focus()
                    GridBackButton.Enabled = True
                Else
                    ' Any other file is reread from disk on each call.
                    cLoadFoxPro()
                    GridPagePanel.Enabled = True 'Hace visible el valor
                    GridPagePanel.BringToFront() 'Lleva el componente arriba
                    ConnectionPagePanel.Enabled = False
                    FilePagePanel.Enabled = False
                    ColumnPagePanel.Enabled = False
                    ColumnCheckedList.Focus()
                    GridBackButton.Enabled = True
                End If

            End If

        Catch ex As Exception
            MessageBox.Show(ResourceStrings.GetString(566396878) & ex.TargetSite.Name & ResourceStrings.GetString(566423479) & ex.Message, ResourceStrings.GetString(566423485), MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            StatusBar.Panels(1).Text = String.Empty
            Cursor = Cursors.Default
            Application.DoEvents()
        End Try

    End Sub

    ''' <summary>
    ''' Check para cargar desde archivos
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cambio_Archivo(ByVal sender As Object, ByVal e As System.EventArgs) Handles FileModeCheckBox.CheckedChanged
        ' The cast assumes the sender is a CheckBox, which holds because only FileModeCheckBox
        ' raises this event.
        Dim my_chk As System.Windows.Forms.CheckBox = CType(sender, System.Windows.Forms.CheckBox)

        ' A checked box means file mode, so the server fields are disabled and the file fields
        ' enabled.
        Refrescar(Not my_chk.Checked) 'No desea que se parametricen las tablas
    End Sub

    ''' <summary>
    ''' Hace visibles los componentes de conexión para SQL Server
    ''' </summary>
    ''' <param name="bV"></param>
    ''' <remarks></remarks>
    Private Sub Refrescar(ByVal bV As Boolean)
        ' True enables the four server inputs, their labels and the Test button. The file path,
        ' its label and Browse always take the opposite state, so only one source mode is editable
        ' at a time.
        ServerTextBox.Enabled = bV
        UserTextBox.Enabled = bV
        PasswordTextBox.Enabled = bV
        DatabaseTextBox.Enabled = bV

        ServerLabel.Enabled = bV
        UserLabel.Enabled = bV
        PasswordLabel.Enabled = bV
        DatabaseLabel.Enabled = bV
        TestConnectionButton.Enabled = bV

        FilePathTextBox.Enabled = Not (bV)
        FilePathLabel.Enabled = Not (bV)
        BrowseButton.Enabled = Not (bV)
    End Sub


#End Region

#Region "ACCESO A ARCHIVOS"

    ''' <summary>
    ''' Also called from ControlKeyDownPath with a Nothing EventArgs, which is harmless because
    ''' neither argument is read.
    ''' </summary>
    Private Sub getArchivo(ByVal sender As Object, ByVal e As System.EventArgs) Handles BrowseButton.Click
        Dim FSOPAth As String

        ' The current path is passed as the starting point for the dialog.
        FSOPAth = SpreadsheetHelper.BrowseForFile(String.Empty, FilePathTextBox.Text)


        ' A zero-length result leaves the existing path untouched.
        If FSOPAth.Length > 0 Then FilePathTextBox.Text = FSOPAth

    End Sub

    ''' <summary>
    ''' Fills cDS, which is mdS when called from CargarArchivos, and binds SheetListBox to the sheet
    ''' names. cLoadTXT later uses SheetListBox.SelectedIndex to index cDS.Tables, so the list order
    ''' must match the DataSet's table order.
    ''' </summary>
    Private Sub cDatosXLS(ByRef cDS As DataSet, ByVal cFile As String)
        Dim rTabla As DataTable
        Dim cCol As DataColumn
        Dim Tbls As Integer


        Try
            Cursor = Cursors.WaitCursor

            Dim rRow As DataRow
            Dim i As Integer

            ' Files matching the resource-held extension are read as a workbook. Anything else is
            ' read as a single table through SpreadsheetHelper.
            If UCase(Path.GetExtension(cFile)) = ResourceStrings.GetString(566420121) Then
                Dim iB As IWorkbook
                Dim [iS] As ISheets

                iB = Factory.GetWorkbook(cFile)
                [iS] = iB.Sheets
                ' The DataSet is requested as formatted text, without a header row and without
                ' column typing, so every sheet's cells arrive as text and the first row is
                ' treated as data.
                cDS = iB.GetDataSet(SpreadsheetGear.Data.GetDataFlags.FormattedText Or SpreadsheetGear.Data.GetDataFlags.NoColumnHeaders Or SpreadsheetGear.Data.GetDataFlags.NoColumnTypes)

                Tbls = [iS].Count

                rTabla = New DataTable
                cCol = New DataColumn(ResourceStrings.GetString(566397142), Type.GetType(ResourceStrings.GetString(566410615)))
                rTabla.Columns.Add(cCol)

                ' Sheets are indexed from zero, so a workbook with three sheets adds the names of
                ' sheets 0, 1 and 2 in that order.
                For i = 1 To Tbls
                    Dim nTabla As String = [iS](i - 1).Name.Trim
                    rRow = rTabla.NewRow()
                    rRow(ResourceStrings.GetString(566397142)) = nTabla
                    rTabla.Rows.Add(rRow)
                Next

                SheetListBox.DataSource = rTabla
                SheetListBox.DisplayMember = ResourceStrings.GetString(566397142)
                SheetListBox.ValueMember = ResourceStrings.GetString(566397142)
            Else
                ' Non-workbook files count as one table. The list gets a single resource-held
                ' placeholder name so that a selection exists.
                Tbls = 1
                rTabla = New DataTable
                cCol = New DataColumn(ResourceStrings.GetString(566397142), Type.GetType(ResourceStrings.GetString(566410615)))
                rTabla.Columns.Add(cCol)
                rRow = rTabla.NewRow()
                rRow(ResourceStrings.GetString(566397142)) = ResourceStrings.GetString(566388480)
                rTabla.Rows.Add(rRow)

                SheetListBox.DataSource = rTabla
                SheetListBox.DisplayMember = ResourceStrings.GetString(566397142)
                SheetListBox.ValueMember = ResourceStrings.GetString(566397142)

                cDS = New DataSet

                Dim nTabla As String = System.IO.Path.GetFileNameWithoutExtension(cFile)
                Dim cPathArch As String = System.IO.Path.GetDirectoryName(cFile)

                Dim rTable As DataTable
                ' The table is read by file name without extension and by directory, matching
                ' cLoadFoxPro.
                rTable = SpreadsheetHelper.ReadSheetTable(nTabla, cPathArch)
                cDS.Tables.Add(rTable)

            End If

            ' Selects the first entry so SelectedIndex and SelectedValue are set before the user
            ' acts. A workbook with no sheets leaves the list unselected.
            If Tbls > 0 Then
                SheetListBox.SelectedIndex = 0
            End If

            Cursor = Cursors.Default

        Catch ex As Exception
            ' Only the message is kept, prefixed with a resource string. CargarArchivos catches
            ' the new exception and shows it.
            Throw New Exception(ResourceStrings.GetString(566388498) & ex.Message)
        Finally
            Cursor = Cursors.Default
        End Try

    End Sub

    Private Sub ValidaExtensionArchivo(ByVal sender As Object, ByVal e As System.EventArgs) Handles FilePathTextBox.TextChanged

    End Sub

    Private Sub ControlKeyDownPath(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FilePathTextBox.KeyDown
        ' F4 in the path box opens the same browse dialog as the Browse button.
        If e.KeyCode = Keys.F4 Then
            getArchivo(sender, Nothing)
        End If
    End Sub

#End Region


    ''' <summary>
    ''' Reads the file named in FilePathTextBox as one table, lists its columns unchecked and
    ''' previews it. Unlike the workbook path, nothing is cached in mdS.
    ''' </summary>
    Private Sub cLoadFoxPro()
        Dim rTable As DataTable

        Dim cFile As String = FilePathTextBox.Text.Trim()
        Dim nTabla As String = System.IO.Path.GetFileNameWithoutExtension(cFile)
        Dim cPathArch As String = System.IO.Path.GetDirectoryName(cFile)

        rTable = SpreadsheetHelper.ReadSheetTable(nTabla, cPathArch)


        ' DataSource is cleared before Items.Clear because the Items collection of a data-bound
        ' list cannot be modified.
        ColumnCheckedList.DataSource = Nothing
        ColumnCheckedList.Items.Clear()
        ' Columns are added by name in table order, all unchecked. The user then picks up to four
        ' through ControlListaChekeada.
        For i = 1 To rTable.Columns.Count
            ColumnCheckedList.Items.Add(rTable.Columns(i - 1).ColumnName, False)
        Next

        PreviewGrid.DataSource = rTable

        Dim oDT As New DataTable()

        Dim cCol = New DataColumn(ResourceStrings.GetString(566397142), Type.GetType(ResourceStrings.GetString(566410615)))
        oDT.Columns.Add(cCol)

        ' A single placeholder row gives SheetListBox a selected value. CrearDocumento requires
        ' that value and embeds it in its SQL.
        Dim rRow = oDT.NewRow()
        rRow(ResourceStrings.GetString(566397142)) = ResourceStrings.GetString(566388480)
        oDT.Rows.Add(rRow)

        SheetListBox.DataSource = oDT
        SheetListBox.DisplayMember = ResourceStrings.GetString(566397142)
        SheetListBox.ValueMember = ResourceStrings.GetString(566397142)


    End Sub

    Private Sub cLoadTXT()
        ' Assumes mdS was filled by cDatosXLS and that SheetListBox.SelectedIndex is a valid table
        ' index. With nothing selected, the index is -1 and this lookup throws.
        Dim bTable As DataTable = mdS.Tables(SheetListBox.SelectedIndex)

        With bTable
            ' As in cLoadFoxPro, unbinding must come before Items.Clear.
            ColumnCheckedList.DataSource = Nothing
            ColumnCheckedList.Items.Clear()
            For i = 1 To .Columns.Count
                ColumnCheckedList.Items.Add(.Columns(i - 1).ColumnName, False)
            Next
        End With

        ' The preview shows the same table the column names came from, using the text values
        ' produced by cDatosXLS.
        PreviewGrid.DataSource = bTable
    End Sub

    ''' <summary>
    ''' The file-mode counterpart of the server branch in CargarTablas. A workbook goes to the sheet
    ''' page, and any other file goes straight to the column grid.
    ''' </summary>
    Private Sub CargarArchivos()
        Dim cFile As String = FilePathTextBox.Text.Trim()

        Try
            If UCase(Path.GetExtension(cFile)) = ResourceStrings.GetString(566420121) Then
                ' mdS is passed ByRef, so the DataSet built inside cDatosXLS becomes the form's
                ' cache for cLoadTXT.
                cDatosXLS(mdS, cFile)
                FileBackButton.Enabled = True
                FilePagePanel.Enabled = True
                FilePagePanel.BringToFront()
                ConnectionPagePanel.Enabled = False
                GridPagePanel.Enabled = False
                ColumnPagePanel.Enabled = False
                SheetListBox.Focus()
            Else
                ' Without a sheet choice to make, this path loads columns immediately and shows
                ' the grid page.
                cLoadFoxPro()
                GridPagePanel.Enabled = True 'Hace visible el valor
                GridPagePanel.BringToFront() 'Lleva el componente arriba
                ConnectionPagePanel.Enabled = False
                FilePagePanel.Enabled = False
                ColumnPagePanel.Enabled = False
                ColumnCheckedList.Focus()
                GridBackButton.Enabled = True
            End If


        Catch ex As Exception
            ' Also shows the wrapped message rethrown by cDatosXLS. The user stays on the current
            ' page.
            MessageBox.Show(ResourceStrings.GetString(566491316) & ex.Message, ResourceStrings.GetString(566412730))
        End Try

    End Sub

End Class
