Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.[GLOBAL]
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.eBook
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects

Partial Public NotInheritable Class BookComparisonForm

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

        'Agregue cualquier inicialización después de la llamada a InitializeComponent()

    End Sub

#Region "Declaraciones"

    ''' <summary>
    ''' Header table of the source book, read from the book record in cmdRefrescar_click and used as
    ''' the FROM table when IniciliazarDatos loads the source rows.
    ''' </summary>
    Private msTableNameOrigen As String = String.Empty
    ''' <summary>
    ''' Header table of the destination book, filled in the same step; the existence check, the
    ''' CODOP lookup in TraerResp and every INSERT and UPDATE in MigrarTodo all target this table.
    ''' </summary>
    Private msTableNameDestino As String = String.Empty
    ''' <summary>
    ''' Source book id taken from FirstBookTextBox.Tag in cmdRefrescar_click; it must be set before
    ''' IniciliazarDatos runs because that query reads it.
    ''' </summary>
    Private miOpOrigen As Integer = 0

    'Client Params
    Public FirstBookIdText As String = String.Empty 'variables que se reciben de sesiones anteriores 
    Public SecondBookIdText As String = String.Empty
    ''' <summary>
    ''' FirstBookCode and ComparisonTitle only matter when the destination already has rows: if both
    ''' are non-blank, InicializarDatosTodos deletes rows of the book found by FirstBookCode where
    ''' OP_CODIGO equals ComparisonTitle.
    ''' </summary>
    Public FirstBookCode As String = String.Empty 'variables que se reciben de sesiones anteriores 
    Public ComparisonTitle As String = String.Empty
    ''' <summary>
    ''' Source id parsed in OPMIG_Load from FirstBookIdText; this is separate from miOpOrigen, which
    ''' is refreshed from the textbox Tag on every run.
    ''' </summary>
    Private _miOpOrigen As Integer 'variables que se reciben de sesiones anteriores
    Private miOpDestino As Integer 'variables que se reciben de sesiones anteriores
#End Region

#Region "Variables Generales"
    ''' <summary>
    ''' When True, the informational messages ("nothing to migrate", "migration succeeded") are not
    ''' shown; error messages still appear. It is set to True only by the unattended run in
    ''' OPMIG_Load.
    ''' </summary>
    Private mbChkNoConfirmar As Boolean = False
#End Region

#Region "Procedimientos y Funciones del Formulario"

    ''' <summary>
    ''' The search button runs the whole validate-check-migrate sequence; the status code it returns
    ''' is discarded here.
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SearchButton.Click
        Call cmdRefrescar_click()
    End Sub

    ''' <summary>
    ''' Returns 0 once the migration branch has been entered, even when loading fails or there is
    ''' nothing to migrate. Returns -1 when validation fails, when the destination book already has
    ''' rows, or when an exception occurs. Steps run in this order: validate both boxes, resolve
    ''' both header tables, confirm the destination is empty, load the source rows, then migrate and
    ''' display the result.
    ''' </summary>
    Private Function cmdRefrescar_click() As Int32
        Try
            Me.Cursor = Cursors.WaitCursor
            ResultsGrid.Visible = False


            If FirstBookTextBox.Text = String.Empty Then
                MessageBox.Show("Debe seleccionar el libro de actividades a Migrar")
                FirstBookTextBox.Focus()
                Return -1
            End If

            If SecondBookTextBox.Text = String.Empty Then
                MessageBox.Show("Debe seleccionar el libro de actividades Destino")
                SecondBookTextBox.Focus()
                Return -1
            End If

            ' The comparison uses the displayed text, not the Tag ids; after a lookup pick both
            ' Text and Tag hold the code, and after OPMIG_Load they hold the book name and id
            ' respectively.
            If FirstBookTextBox.Text = SecondBookTextBox.Text Then
                MessageBox.Show("El libro Origen es igual al libro Destino")
                FirstBookTextBox.Focus()
                Return -1
            End If

            Dim CLS_ = New CLS_Book
            ' Each Tag is converted with CInt. A Tag that cannot be converted to an integer raises
            ' an exception, which the Catch below reports.
            Dim objBookOrigen As CLS_BookInfo = CLS_.GetBook(CInt(FirstBookTextBox.Tag))
            Dim objBookDestino As CLS_BookInfo = CLS_.GetBook(CInt(SecondBookTextBox.Tag))

            msTableNameOrigen = objBookOrigen.HeaderTableName
            msTableNameDestino = objBookDestino.HeaderTableName

            miOpOrigen = CInt(Me.FirstBookTextBox.Tag)

            Dim dtTablas As DataTable = Nothing
            ' True here means the destination query returned no rows. When it returns False,
            ' dtTablas comes back through ByRef holding the existing destination rows so they can
            ' be displayed.
            Dim ErrorOpOrigen As Boolean = Me.InicializarDatosTodos(dtTablas)
            If ErrorOpOrigen Then
                Dim dtDatos As DataTable = Me.IniciliazarDatos()
                ' Nothing means IniciliazarDatos, or TraerResp beneath it, already reported an
                ' error to the user.
                If dtDatos Is Nothing Then
                    Return 0
                End If
                If dtDatos.Rows.Count = 0 Then
                    If Not mbChkNoConfirmar Then
                        MessageBox.Show("No existen actividades a migrar...", Application.ProductName)
                    End If
                    Return 0
                End If
                ' MigrarTodo receives at least one row here, because an empty table returned
                ' above.
                Me.MigrarTodo(dtDatos)
                Me.ResultsGrid.DataSource = dtDatos
                Me.ResultsGrid.CaptionText = "ACTIVIDADES MIGRADAS"
                Me.ResultsGrid.Visible = True
                Return 0
            End If
            ' Shows the rows already stored for the destination book. If the destination query
            ' itself threw an exception, dtTablas is still Nothing at this point.
            Me.ResultsGrid.DataSource = dtTablas
            Me.ResultsGrid.CaptionText = "TABLAS A MIGRAR"
            Me.ResultsGrid.Visible = True
            Return -1
        Catch ex As Exception
            MessageBox.Show("Error al consultar Tablas..." & ex.Message)
            Return -1
        Finally
            ' Restores the cursor on every return path, including the early validation returns.
            Me.Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Returns True only when the destination header table has no rows whose OP_CODIGO matches the
    ''' destination Tag. In every other case it returns False, including the branch that deletes
    ''' rows, so a second run is required before migration can proceed. Query errors are reported
    ''' and also produce False.
    ''' </summary>
    Private Function InicializarDatosTodos(ByRef rsActividadesOrigen As DataTable) As Boolean
        Dim sSQL As String = "SELECT * FROM " & msTableNameDestino & " WHERE OP_CODIGO = " & CStr(CInt(Me.SecondBookTextBox.Tag))
        Try
            rsActividadesOrigen = SqlHelper.ExecuteDatatable(sSQL, CONFIG.SystemConnectionString)
            If rsActividadesOrigen.Rows.Count = 0 Then
                Return True
            Else

                ' Both conditions are evaluated because of And, and each value is trimmed before
                ' comparison; if either one is blank the delete is skipped and only the
                ' "destination exists" message is shown.
                If FirstBookCode.Trim <> String.Empty And ComparisonTitle.Trim <> String.Empty Then
                    ' This call uses the GetBook overload that takes the book code string, unlike
                    ' the integer-id calls elsewhere in the form.
                    Dim objBook As CLS_BookInfo = New CLS_Book().GetBook(FirstBookCode.Trim)

                    If objBook.HeaderTableName.Length = 0 Then
                        MessageBox.Show(Application.ProductName & ": Error Nombre Tabla = Vacio")
                        ' An empty table name stops the process here, so the "destination exists"
                        ' message below is not shown.
                        Return False
                    Else

                        Dim cTablaTemporal As String = objBook.HeaderTableName

                        Dim strSpTemp As String = "DELETE FROM " & cTablaTemporal & " WHERE OP_CODIGO = " & ComparisonTitle

                        Try
                            ' A negative affected-row count is reported as an error. Either way,
                            ' execution continues to the "destination exists" message, and False
                            ' is returned.
                            If SqlHelper.ExecuteNonQuery(strSpTemp, CONFIG.SystemConnectionString) < 0 Then
                                MessageBox.Show("Error en Destino Borrando Tabla.." & cTablaTemporal)
                            End If
                        Catch ex As Exception
                            MessageBox.Show("Error en Destino Borrando Tabla.." & strSpTemp & ex.Message)
                        End Try
                    End If

                End If

                MessageBox.Show("Existe la Actividad Destino" & vbCrLf _
                    & "No se puede migrar...", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False

            End If

        Catch ex As Exception
            MessageBox.Show("Error de Destino " & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Loads every source row whose OP_CODIGO equals miOpOrigen, adds eight text columns, and has
    ''' TraerResp fill them. Because TraerResp rethrows its errors, a failure there shows two
    ''' messages (TraerResp's first, then this one) and returns Nothing.
    ''' </summary>
    Private Function IniciliazarDatos() As DataTable
        Dim sSQL As String = "SELECT * FROM " & msTableNameOrigen & " WHERE OP_CODIGO = " & CStr(miOpOrigen)
        Try
            Dim rsActividadesOrigen As DataTable = SqlHelper.ExecuteDatatable(sSQL, CONFIG.SystemConnectionString)
            Dim column As DataColumn

            ' These columns exist only in memory. MigrarTodo reads them back by name and writes
            ' them to the destination table's columns of the same name.
            column = New DataColumn("COD_ACT")
            rsActividadesOrigen.Columns.Add(column)
            column = New DataColumn("NOMBRE")
            rsActividadesOrigen.Columns.Add(column)
            column = New DataColumn("UND_COD_UND")
            rsActividadesOrigen.Columns.Add(column)
            column = New DataColumn("DESC_UND")
            rsActividadesOrigen.Columns.Add(column)
            column = New DataColumn("CANTIDAD_")
            rsActividadesOrigen.Columns.Add(column)
            column = New DataColumn("SHEETS_OP")
            rsActividadesOrigen.Columns.Add(column)
            column = New DataColumn("SHEETS_TP")
            rsActividadesOrigen.Columns.Add(column)
            column = New DataColumn("ESTATUS")
            rsActividadesOrigen.Columns.Add(column)

            TraerResp(rsActividadesOrigen)

            Return rsActividadesOrigen
        Catch ex As Exception
            MessageBox.Show("Error al consultar Datos de Origen..." & ex.Message)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Fills the added columns of each source row by following a chain of CODOP rows held in the
    ''' destination table. Slots 1 through 7 of SArr map to COD_ACT through SHEETS_TP; slot 0 is
    ''' never copied to the row.
    ''' </summary>
    Private Sub TraerResp(ByRef rsDatosOrigen As DataTable)

        ' The filter is on DRC_TABLE only, so CODOP rows for every book in the destination table
        ' are loaded once and searched in memory for each source row.
        Dim sqlTraerCodOp As String = "SELECT * FROM " & msTableNameDestino & " WHERE DRC_TABLE = 'CODOP'"
        Dim rsActividadesC As DataTable

        Try
            rsActividadesC = SqlHelper.ExecuteDatatable(sqlTraerCodOp, CONFIG.SystemConnectionString)

            For intX As Integer = 0 To rsDatosOrigen.Rows.Count - 1
                Dim SArr(7) As String
                Dim CodOp As String

                CodOp = rsDatosOrigen.Rows(intX)("DR_COD_ACT").ToString.Trim

                'Inicializo
                SArr(0) = String.Empty
                SArr(1) = String.Empty
                SArr(2) = String.Empty
                SArr(3) = String.Empty
                SArr(4) = String.Empty
                SArr(5) = String.Empty
                SArr(6) = String.Empty
                SArr(7) = String.Empty

                Dim rsDatosOrigenFil() As DataRow
                Dim lngNumero As Integer
                Dim X As Integer = 7
                Do
                    rsDatosOrigenFil = rsActividadesC.Select("DR_COD_ACT = '" & CodOp & "' AND DR_LINEA = " & CStr(X), "DR_COD_ACT", DataViewRowState.CurrentRows)
                    If rsDatosOrigenFil.Length > 0 Then
                        ' DR_NUMERO is used directly as an array index, so it must be between 0
                        ' and 7; any other value throws and the error is reported and rethrown.
                        lngNumero = CInt(rsDatosOrigenFil(rsDatosOrigenFil.Length - 1)("DR_NUMERO").ToString.Trim)
                        SArr(lngNumero) = rsDatosOrigenFil(rsDatosOrigenFil.Length - 1)("DR_DATO").ToString.Trim
                        If lngNumero = 1 Then Exit Do
                        X = lngNumero - 1
                        CodOp = rsDatosOrigenFil(rsDatosOrigenFil.Length - 1)("DR_COD_ACT").ToString.Trim
                    Else
                        SArr(X) = String.Empty
                        Exit Do
                    End If
                Loop

                rsDatosOrigen.Rows(intX)("COD_ACT") = SArr(1)
                rsDatosOrigen.Rows(intX)("NOMBRE") = SArr(2)
                rsDatosOrigen.Rows(intX)("UND_COD_UND") = SArr(3)
                rsDatosOrigen.Rows(intX)("DESC_UND") = SArr(4)
                rsDatosOrigen.Rows(intX)("CANTIDAD_") = SArr(5)
                rsDatosOrigen.Rows(intX)("SHEETS_OP") = SArr(6)
                rsDatosOrigen.Rows(intX)("SHEETS_TP") = SArr(7)
                ' ESTATUS is cleared here, but MigrarTodo builds its own ESTATUS value for each
                ' insert.
                rsDatosOrigen.Rows(intX)("ESTATUS") = String.Empty
            Next

        Catch ex As Exception
            MessageBox.Show("Error al Organizar con Datos de Respuestas de Actividades " & ex.Message)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Builds one BEGIN … END block with an INSERT for each pair of source row and group column,
    ''' then an UPDATE of DR_TOTAL, and executes the whole block in a single ExecuteNonQuery call.
    ''' Every inserted row is tagged with the destination id and the current user's initials.
    ''' </summary>
    Private Sub MigrarTodo(ByVal rsActividadesOrigen As System.Data.DataTable)
        Dim Gr_Col() As String
        Dim Nom_Code() As String
        Dim lngX As Integer
        Dim sColumnas() As String
        Dim sSql As String = "BEGIN "
        Dim i As Integer
        Dim sGrupo As String
        Dim sCampos As String = String.Empty

        ' The order of this list must match the order of values in the VALUES clause below, right
        ' after OP_CODIGO and DR_USUARIO.
        sColumnas = New String(14) {}
        Dim sTipos(14) As String
        sColumnas(0) = "DR_COD_ACT"
        sTipos(0) = "CODIGO"
        sColumnas(1) = "DR_LINEA"
        sTipos(1) = "CODIGO"
        sColumnas(2) = "DRC_TABLE"
        sTipos(2) = "DATO"
        sColumnas(3) = "DR_CODIGO"
        sTipos(3) = "CODIGO"
        sColumnas(4) = "DR_DATO"
        sTipos(4) = "DATO"
        sColumnas(5) = "CODIGO_GR"
        sTipos(5) = "CODIGO"
        sColumnas(6) = "DR_NUMERO"
        sTipos(6) = "CODIGO"
        sColumnas(7) = "COD_ACT"
        sTipos(7) = "DATO"
        sColumnas(8) = "NOMBRE"
        sTipos(8) = "DATO"
        sColumnas(9) = "UND_COD_UND"
        sTipos(9) = "DATO"
        sColumnas(10) = "DESC_UND"
        sTipos(10) = "DATO"
        sColumnas(11) = "CANTIDAD_"
        sTipos(11) = "DATO"
        sColumnas(12) = "SHEETS_OP"
        sTipos(12) = "DATO"
        sColumnas(13) = "SHEETS_TP"
        sTipos(13) = "DATO"
        sColumnas(14) = "ESTATUS"
        sTipos(14) = "DATO"

        Dim lngTotInsertados As Integer
        Dim sDR_COD_ACT As String
        Dim sDR_DATO As String
        Dim sDR_ESTATUS As String
        Dim sINSERT As String

        ' Produces ", DR_COD_ACT, DR_LINEA, …, ESTATUS". The leading comma lets the list follow
        ' DR_USUARIO in the column list directly.
        For lngX = 1 To sColumnas.Length
            sCampos = sCampos & ", " & sColumnas(lngX - 1)
        Next

        lngTotInsertados = 0
        For lngX = 1 To rsActividadesOrigen.Rows.Count
            sDR_COD_ACT = rsActividadesOrigen.Rows(lngX - 1)("DR_COD_ACT").ToString.Trim
            sDR_DATO = rsActividadesOrigen.Rows(lngX - 1)("DR_DATO").ToString.Trim
            sGrupo = rsActividadesOrigen.Rows(lngX - 1)("CODIGO_GR").ToString.Trim

            Dim sNumCol As String
            Dim sNomCol As String
            Dim sCodCol As String
            Dim sDR_NUMERO As String = "'" & rsActividadesOrigen.Rows(lngX - 1)("DR_NUMERO").ToString.Trim & "'"
            ' Single quotes are removed from each text value before it is wrapped in quotes, so
            ' the value cannot close the SQL literal early.
            Dim sCOD_ACT As String = "'" & Replace(rsActividadesOrigen.Rows(lngX - 1)("COD_ACT").ToString.Trim, "'", "") & "'"
            Dim sDR_NOMBRE As String = "'" & Replace(rsActividadesOrigen.Rows(lngX - 1)("NOMBRE").ToString.Trim, "'", "") & "'"
            Dim sDR_COD_UND As String = "'" & Replace(rsActividadesOrigen.Rows(lngX - 1)("UND_COD_UND").ToString.Trim, "'", "") & "'"
            Dim sDR_DESC_UND As String = "'" & Replace(rsActividadesOrigen.Rows(lngX - 1)("DESC_UND").ToString.Trim, "'", "") & "'"
            Dim sDR_CANTIDAD As String = "'" & Replace(rsActividadesOrigen.Rows(lngX - 1)("CANTIDAD_").ToString.Trim, "'", "") & "'"
            Dim sDR_SHEETS_OP As String = "'" & Replace(rsActividadesOrigen.Rows(lngX - 1)("SHEETS_OP").ToString.Trim, "'", "") & "'"
            Dim sDR_SHEETS_TP As String = "'" & Replace(rsActividadesOrigen.Rows(lngX - 1)("SHEETS_TP").ToString.Trim, "'", "") & "'"
            ' This value is replaced for each insert inside the inner loop below.
            sDR_ESTATUS = "'" & Replace(rsActividadesOrigen.Rows(lngX - 1)("ESTATUS").ToString.Trim, "'", "") & "'"

            ' Val reads the leading number, so "2" or "2x" selects the single CONTRATISTA column,
            ' while a blank or non-numeric group evaluates to 0 and takes the 32-column branch.
            If Val(sGrupo) = 1 Or Val(sGrupo) = 2 Or Val(sGrupo) = 3 Then
                Gr_Col = New String(0) {}
                Nom_Code = New String(0) {}

                Gr_Col(0) = "14"
                Nom_Code(0) = "CONTRATISTA"
            Else
                Gr_Col = New String(31) {}
                Nom_Code = New String(31) {}

                Gr_Col(0) = "01"
                Nom_Code(0) = "CONCEPTO01"
                Gr_Col(1) = "02"
                Nom_Code(1) = "CONCEPTO02"
                Gr_Col(2) = "03"
                Nom_Code(2) = "CONCEPTO03"
                Gr_Col(3) = "04"
                Nom_Code(3) = "CONCEPTO04"
                Gr_Col(4) = "05"
                Nom_Code(4) = "CONCEPTO05"
                Gr_Col(5) = "06"
                Nom_Code(5) = "CONCEPTO06"
                Gr_Col(6) = "07"
                Nom_Code(6) = "CONCEPTO07"
                Gr_Col(7) = "08"
                Nom_Code(7) = "CONCEPTO08"
                Gr_Col(8) = "09"
                Nom_Code(8) = "CONCEPTO09"
                Gr_Col(9) = "10"
                Nom_Code(9) = "CONCEPTO10"
                Gr_Col(10) = "11"
                Nom_Code(10) = "CONCEPTO11"
                Gr_Col(11) = "12"
                Nom_Code(11) = "CONCEPTO12"
                Gr_Col(12) = "13"
                Nom_Code(12) = "CONCEPTO13"
                Gr_Col(13) = "14"
                Nom_Code(13) = "CONCEPTO14"
                Gr_Col(14) = "15"
                Nom_Code(14) = "CONCEPTO15"
                Gr_Col(15) = "16"
                Nom_Code(15) = "CONCEPTO16"
                Gr_Col(16) = "17"
                Nom_Code(16) = "CONCEPTO17"
                Gr_Col(17) = "18"
                Nom_Code(17) = "CONCEPTO18"
                Gr_Col(18) = "19"
                Nom_Code(18) = "CONCEPTO19"
                Gr_Col(19) = "20"
                Nom_Code(19) = "CONCEPTO20"
                Gr_Col(20) = "21"
                Nom_Code(20) = "CONCEPTO21"
                Gr_Col(21) = "22"
                Nom_Code(21) = "CONCEPTO22"
                Gr_Col(22) = "23"
                Nom_Code(22) = "CONCEPTO23"
                Gr_Col(23) = "24"
                Nom_Code(23) = "CONCEPTO24"
                Gr_Col(24) = "25"
                Nom_Code(24) = "CONCEPTO25"
                Gr_Col(25) = "26"
                Nom_Code(25) = "CONCEPTO26"
                Gr_Col(26) = "27"
                Nom_Code(26) = "CONCEPTO27"
                Gr_Col(27) = "28"
                Nom_Code(27) = "CONCEPTO28"
                Gr_Col(28) = "29"
                Nom_Code(28) = "CONCEPTO29"
                Gr_Col(29) = "30"
                Nom_Code(29) = "CONCEPTO30"
                Gr_Col(30) = "31"
                Nom_Code(30) = "CONCEPTO31"
                Gr_Col(31) = "32"
                Nom_Code(31) = "CONCEPTO32"
            End If

            ' Quoting is applied after Val has been evaluated, so the group is compared as a
            ' number but stored as a quoted text value.
            sGrupo = "'" & sGrupo & "'"

            ' For source row code "A10" with DR_DATO "Excav" in group 2, this loop produces one
            ' insert: DR_LINEA '14', DRC_TABLE 'CONTRATISTA', DR_CODIGO 'A1014', and ESTATUS
            ' 'A1014 - Excav'. A row in group 5 produces 32 inserts, with lines '1' through '32'.
            For i = 1 To Gr_Col.Length
                ' CInt followed by CStr removes the leading zero, so column "01" is stored as '1'
                ' while DR_CODIGO keeps "01".
                sNumCol = "'" & CStr(CInt(Gr_Col(i - 1))) & "'"
                sNomCol = "'" & Nom_Code(i - 1) & "'"
                sCodCol = "'" & sDR_COD_ACT & Gr_Col(i - 1) & "'"
                sDR_ESTATUS = "'" & sDR_COD_ACT & Gr_Col(i - 1) & " - " & Replace(sDR_DATO, "'", "") & "'"

                sINSERT = "INSERT INTO " & msTableNameDestino & " (OP_CODIGO, DR_USUARIO" & sCampos & ") VALUES (" & _
                    CStr(CInt(Me.SecondBookTextBox.Tag)) & ", '" & _
                    AppContext.UserProfile.Iniciales & "', '" & _
                    sDR_COD_ACT & "', " & _
                    sNumCol & ", " & _
                    sNomCol & ", " & _
                    sCodCol & ", '" & _
                    Replace(sDR_DATO, "'", "") & "', " & _
                    sGrupo & ", " & _
                    sDR_NUMERO & ", " & _
                    sCOD_ACT & ", " & _
                    sDR_NOMBRE & ", " & _
                    sDR_COD_UND & ", " & _
                    sDR_DESC_UND & ", " & _
                    sDR_CANTIDAD & ", " & _
                    sDR_SHEETS_OP & ", " & _
                    sDR_SHEETS_TP & ", " & _
                    sDR_ESTATUS & "); "

                ' The count is the sum of columns over all rows. For example, 3 rows in group 1
                ' and 2 rows in group 4 give 3 + 64 = 67.
                lngTotInsertados = lngTotInsertados + 1
                sSql &= sINSERT
            Next
        Next
        ' Sets DR_TOTAL on every destination row for this book. Since the destination was empty
        ' before the run, these are exactly the rows inserted above.
        sSql = sSql & " UPDATE " & msTableNameDestino & " SET DR_TOTAL = " & CStr(lngTotInsertados) & " WHERE OP_CODIGO = " & CStr(CInt(Me.SecondBookTextBox.Tag)) & "; END"
        sSql &= ";"
        Try
            ' A return value of 0 is treated as success and any other value as failure. On an
            ' exception, the full SQL text is shown along with the message.
            If SqlHelper.ExecuteNonQuery(sSql, CONFIG.SystemConnectionString) = 0 Then
                If Not mbChkNoConfirmar Then
                    MessageBox.Show("Se actualizó las migración de actividades correctamente...", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.None)
                End If
            Else
                MessageBox.Show("Error al actualizar las migración de actividades.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

        Catch ex As Exception
            MessageBox.Show("Error Al Insertar los datos..." & ex.Message & vbCrLf & sSql)
        End Try
    End Sub

#End Region


#Region " Eventos del Formulario "

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        ' Disposing the form closes it without running a migration.
        Me.Dispose()
    End Sub

    Private Sub txtOpOrigen_TextChanged(sender As Object, e As EventArgs) Handles FirstBookTextBox.TextChanged
    End Sub

    Private Sub txtOpOrigen_GotFocus(sender As Object, e As EventArgs) Handles FirstBookTextBox.GotFocus
        ' Panel 1 of the status bar shows a hint while either book box has focus and is cleared by
        ' the matching Leave handlers.
        Me.StaBar.Panels(1).Text = "Escriba el código de la Actividad a Migrar y presione enter"
    End Sub

    Private Sub txtOpDestino_TextChanged(sender As Object, e As EventArgs) Handles SecondBookTextBox.TextChanged
    End Sub

    Private Sub txtOpDestino_GotFocus(sender As Object, e As EventArgs) Handles SecondBookTextBox.GotFocus
        Me.StaBar.Panels(1).Text = "Escriba el código de la Actividad a Migrar y presione enter"
    End Sub

    Private Sub txtOpDestino_Leave(sender As Object, e As EventArgs) Handles SecondBookTextBox.Leave
        Me.StaBar.Panels(1).Text = String.Empty
    End Sub

    Private Sub txtOpOrigen_Leave(sender As Object, e As EventArgs) Handles FirstBookTextBox.Leave
        Me.StaBar.Panels(1).Text = String.Empty
    End Sub

    ''' <summary>
    ''' Opens the lookup list built from CLS_BLOQUE.GetAllDescBloques, starting from the current
    ''' text. If a row is picked, sControl is overwritten through ByRef with its CODIGO and its
    ''' DESCRIPCION is returned. An empty string means nothing was picked or an error occurred, and
    ''' callers use that to leave the box unchanged.
    ''' </summary>
    Private Function MostrarCursor(ByRef sControl As String) As String

        Dim objDataRow As DataRow
        Dim odts As DataTable = New DataTable
        Dim sRET As String = String.Empty

        Try
            objDataRow = Funciones.ayudaF4x_(CLS_BLOQUE.GetAllDescBloques(), sControl, "NOP", "DESCRIPCION", "CODIGO", "DESCRIPCION", "CODIGO", String.Empty, String.Empty, String.Empty, String.Empty)
            If Not objDataRow Is Nothing Then
                sControl = objDataRow.Item("CODIGO").ToString.Trim
                sRET = objDataRow.Item("DESCRIPCION").ToString.Trim
            End If
            Return sRET
        Catch ex As Exception
            MessageBox.Show("Error al consultar Libros..." & ex.Message)
            Return String.Empty
        Finally
            Me.Cursor = Cursors.Default()
        End Try
    End Function

    ''' <summary>
    ''' One handler serves both boxes; sender identifies which box receives the selected code.
    ''' </summary>
    Private Sub txtOpOrigen_KeyDown(sender As Object, e As KeyEventArgs) Handles FirstBookTextBox.KeyDown, SecondBookTextBox.KeyDown
        If e.KeyCode = Keys.F4 Then
            Call mostarCursorOpDestino(sender)
        End If
    End Sub

    Private Sub mostarCursorOpDestino(ByVal sender As Object)
        Dim desOpOrigen As String
        ' sender is accessed late-bound as Object, so Text and Tag resolve at run time on
        ' whichever textbox raised the event.
        Dim txtsCodigo As String = sender.Text

        desOpOrigen = MostrarCursor(txtsCodigo)

        ' Both Text and Tag receive the picked code, so cmdRefrescar_click later converts this
        ' string Tag with CInt.
        If desOpOrigen.Length > 0 Then
            sender.Text = txtsCodigo
            sender.Tag = txtsCodigo
        End If
    End Sub


    Private Sub txtOpOrigen_DoubleClick(sender As Object, e As EventArgs) Handles FirstBookTextBox.DoubleClick, SecondBookTextBox.DoubleClick
        Call mostarCursorOpDestino(sender)

    End Sub


    ''' <summary>
    ''' Reads the preset book ids, resolves each one to a book, and fills the matching box with its
    ''' name and id. If both boxes end up with ids, the migration runs without confirmation messages
    ''' and the form disposes itself immediately afterwards.
    ''' </summary>
    Private Sub OPMIG_Load(sender As Object, e As EventArgs) Handles Me.Load
        'INFO traida por parametros
        Dim iOpOrigen As Integer
        Dim iOpDestino As Integer

        ' A non-numeric id, or one that fails conversion, becomes 0, which skips the book lookup
        ' below.
        If IsNumeric(FirstBookIdText) Then
            Try
                Dim lngOpOrigen As Integer = CInt(FirstBookIdText)
                iOpOrigen = lngOpOrigen
                _miOpOrigen = iOpOrigen
            Catch ex As Exception
                _miOpOrigen = 0
            End Try
        Else
            _miOpOrigen = 0
        End If

        'recibe parametros del libro de actividades a migrar
        If IsNumeric(SecondBookIdText) Then
            Try
                iOpDestino = CInt(SecondBookIdText)
                miOpDestino = iOpDestino
            Catch ex As Exception
                miOpDestino = 0
            End Try
        Else
            miOpDestino = 0
        End If


        Dim iOpbooko As CLS_BookInfo
        Dim iOpbookd As CLS_BookInfo

        Dim ibook As CLS_Book = New CLS_Book

        If _miOpOrigen > 0 Then
            iOpbooko = ibook.GetBook(_miOpOrigen)
            ' The box is filled only when the book has a non-empty name; otherwise Text and Tag
            ' keep their previous values.
            If iOpbooko.Name.Length > 0 Then
                'codigo de accion a migrar 
                Me.FirstBookTextBox.Text = iOpbooko.Name
                Me.FirstBookTextBox.Tag = _miOpOrigen
            End If
        End If

        If miOpDestino > 0 Then
            iOpbookd = ibook.GetBook(miOpDestino)
            If iOpbookd.Name.Length > 0 Then
                'codigo de accion a migrar 
                Me.SecondBookTextBox.Text = iOpbookd.Name
                Me.SecondBookTextBox.Tag = miOpDestino
            End If
        End If

        ' Both Tags hold ids only when both lookups above succeeded, so this unattended run
        ' happens only with two valid preset books.
        If Me.SecondBookTextBox.Tag > 0 And Me.FirstBookTextBox.Tag > 0 Then
            mbChkNoConfirmar = True
            Call cmdRefrescar_click()
            Me.Dispose()
        End If

    End Sub

#End Region

End Class
