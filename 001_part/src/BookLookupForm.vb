Imports System.Data
Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.UserControls
Imports LORVAVEX.EVRERA.Messages
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects
Imports LORVAVEX.EVRERA.Components
Imports LORVAVEX.MINETRA.CoreFoundation.eBook
Imports LORVAVEX.EVRERA.Forms.Generic
Imports LORVAVEX.EVRERA.Configuracion
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.EVRERA.[GLOBAL]
Imports Bestcode.MathParser


''' <summary>
''' Lets the user pick a BOOK (typed, or chosen through the F4/double-click lookup) and then
''' rewrites that book's header and detail cells in the database, or does the same without
''' interaction when a book id arrives through BookIdParam or a session variable. UpdateBook loads
''' the book's table names and template id into fields, fetches the template's header and detail
''' dependency rows, and hands them to UpdateEncabValue and then UpdateDetalleValue. Each of those
''' builds one batched SQL string and runs it with a single SqlHelper.ExecuteNonQuery call. Detail
''' formulas are parsed with MathParser only to find the variables they use; each occurrence is then
''' replaced by text taken from the template's variable data. Cell values loaded from the session by
''' CargarVariablesSesion are joined by CreaFiltroActualizarEliminar into a filter appended to the
''' detail update.
''' </summary>
Public NotInheritable Class BookLookupForm

#Region "Variables Locales"
    ''' <summary>
    ''' Header and detail table names of the selected book, set by UpdateBook and concatenated into
    ''' every generated update statement; they stay empty until a book has been resolved.
    ''' </summary>
    Private strHeaderTable As String = String.Empty
    Private strDetailTable As String = String.Empty
    Private strCnkEncabTable As String = String.Empty
    ''' <summary>
    ''' Id of the book last processed, copied from txtBook.Tag in UpdateBook.
    ''' </summary>
    Private intIdBookSel As Integer = 0
    ''' <summary>
    ''' Template id of the selected book; the header dependency, detail dependency and variable-data
    ''' queries are each built by splicing this number between two query fragments.
    ''' </summary>
    Private intIdTemplateSel As Integer = 0

    'Identificador del BOOK y clave de sesión con los que se invoca el formulario
    Public BookIdParam As String
    ''' <summary>
    ''' Key handed to CLS_SESS_VARS in CargarVariablesSesion; a non-empty book id stored in that
    ''' session overwrites BookIdParam during Load.
    ''' </summary>
    Public SessionKey As String

    'Variables de indices de tablas para filtros de pasos
    Private strPasoCelda As String = String.Empty
    ''' <summary>
    ''' These and strPasoCelda are filled from session variables; every non-empty one is joined by
    ''' CreaFiltroActualizarEliminar into the detail update's filter, in declaration order.
    ''' </summary>
    Private strProgramaCelda As String = String.Empty
    Private strProyectoCelda As String = String.Empty
    Private strWBSCelda As String = String.Empty
    Private strCatalCelda As String = String.Empty
    Private strCateCelda As String = String.Empty
    Private strBloqCelda As String = String.Empty
    Private strFuenFinaCelda As String = String.Empty
    Private strDisciCelda As String = String.Empty
#End Region

#Region "Constructor Componentes rutinas de eventos"

    Public Sub New()
        'Llamada necesaria para el Diseñador de Windows Forms.
        InitializeComponent()
    End Sub

#End Region

#Region "rutinas de eventos"

    ''' <summary>
    ''' A manual click passes blnDirect False, so the detail update reports success or failure in a
    ''' message box.
    ''' </summary>
    Private Sub btnSeleccionar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSeleccionar.Click
        UpdateBook()
    End Sub

    ''' <summary>
    ''' blnDirect True only suppresses the detail update's result message; error messages still
    ''' appear. The Finally block restores the cursor even on the early return for an empty
    ''' selection.
    ''' </summary>
    Private Sub UpdateBook(Optional ByVal blnDirect As Boolean = False)

        Try
            Dim dtHeaderTableDependency As DataTable = Nothing
            Dim dtDetailTableDependency As DataTable = Nothing

            Me.Cursor = Cursors.WaitCursor

            ' Only Text is checked; the id comes from Tag, set by the lookup or by Load. A Tag
            ' that CInt cannot convert throws here and is reported by the Catch below.
            If txtBook.Text = String.Empty Then
                MessageBox.Show(strSeleccionarBook)
                txtBook.Focus()
                Return
            End If

            ' The book must be resolved before the dependency queries, because they read
            ' intIdTemplateSel and both updates read the table names.
            Dim objBook As CLS_BookInfo = (New CLS_Book).GetBook(CInt(txtBook.Tag))
            strHeaderTable = objBook.HeaderTableName
            strDetailTable = objBook.DetailTableName
            intIdBookSel = txtBook.Tag
            intIdTemplateSel = objBook.TemplateId

            ' Header is updated before detail. If a dependency query fails, its table stays
            ' Nothing and the matching update method does nothing.
            GetDependenciesHeaderTable(dtHeaderTableDependency)
            UpdateEncabValue(dtHeaderTableDependency, blnDirect)

            GetDependenciesDetailTable(dtDetailTableDependency)
            UpdateDetalleValue(dtDetailTableDependency, blnDirect)

        Catch ex As Exception
            MessageBox.Show(strErrorSalvarSelBook & ex.Message)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' ByRef lets the caller's variable receive the result; on an exception the message is shown
    ''' and the variable keeps whatever it held (Nothing from UpdateBook).
    ''' </summary>
    Private Sub GetDependenciesHeaderTable(ByRef dtHeaderDependency As DataTable)
        Dim strSQL As String

        strSQL = strQueryCodBloqueCeldasBookPlantilla & intIdTemplateSel & strQueryCodBloqueCeldasBookPlantillaB

        Try
            dtHeaderDependency = SqlHelper.ExecuteDatatable(strSQL, CONFIG.SystemConnectionString)

        Catch ex As Exception
            MessageBox.Show(strErrorObtenerCeldasDependientes & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as the header query, using the detail cell queries for the current template.
    ''' </summary>
    Private Sub GetDependenciesDetailTable(ByRef dtDetailDependency As DataTable)
        Dim strSQL As String

        strSQL = strQueryCeldasDetalleBookPantilla & intIdTemplateSel & strQueryCeldasDetalleBookPantillaB

        Try
            dtDetailDependency = SqlHelper.ExecuteDatatable(strSQL, CONFIG.SystemConnectionString)

        Catch ex As Exception
            MessageBox.Show(strErrorObtenerCeldasDetalle & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Builds one SQL batch: strUpdateDetalleBook plus the session filter, then one fragment per
    ''' dependency row with its formula rewritten, then a terminator, and runs it once. A Nothing
    ''' table means no work and no message.
    ''' </summary>
    Private Sub UpdateDetalleValue(ByRef dtDetailDependency As DataTable, ByVal blnDirect As Boolean)
        Dim intIndex As Integer
        Dim objMPars As MathParser
        Dim dtDataBookVar As DataTable
        Dim intRowBookCount As Integer

        If Not dtDetailDependency Is Nothing Then
            Dim strSQL As String = strUpdateDetalleBook
            strSQL &= CreaFiltroActualizarEliminar()

            Dim strMatrixExpression As String
            Dim strStructMatrixExpression As String
            Dim intVariable As Integer

            Dim strFormula As String
            Dim strVariables() As String
            Dim strParserVars() As String
            Dim strStructVariable As String
            Dim intStart As Integer
            Dim intMathPos As Integer
            Dim rowVar As DataRow
            Dim intAuxStart As Integer
            Dim intCountVariables As Integer
            Dim intAuxMathPos As Integer
            Dim dtbTPVarAux As DataTable
            Dim drTPAux() As DataRow

            Dim strQueryBookData = strQueryTPBookData & intIdTemplateSel & strQueryTPBookDataB
            Try
                ' Variable rows for the template; every name is registered with the parser so
                ' Parse recognises it, and the same table later supplies the replacement text for
                ' each name.
                dtDataBookVar = SqlHelper.ExecuteDatatable(strQueryBookData, CONFIG.SystemConnectionString)

                'Creamos Variables
                objMPars = New MathParser
                ' Clearing first keeps only this template's variables defined. The value 0 never
                ' matters because the expressions are parsed but never evaluated.
                objMPars.DeleteAllVars()

                intRowBookCount = dtDataBookVar.Rows.Count

                For intIndex = 1 To intRowBookCount
                    objMPars.CreateVar(dtDataBookVar.Rows(intIndex - 1).Item(strColVariable), 0, Nothing)
                Next

                'Obtenemos las variables a procesar
                'Recorremos los pasos
                For intIndex = 1 To dtDetailDependency.Rows.Count
                    ' Per-step state is reset so variables from the previous expression do not
                    ' carry over.
                    intCountVariables = 0

                    ReDim strVariables(0)
                    strMatrixExpression = dtDetailDependency.Rows(intIndex - 1).Item(strColExpresion).ToString.Trim
                    strStructMatrixExpression = dtDetailDependency.Rows(intIndex - 1).Item(strColEstructura).ToString.Trim
                    ' The step's type decides both how variable values are written into the
                    ' formula and which update fragment is appended.
                    strStructVariable = dtDetailDependency.Rows(intIndex - 1).Item(strColTipo).ToString.Trim
                    strFormula = strMatrixExpression

                    ' Parsing is used only to learn which defined variables appear; IsVariableUsed
                    ' narrows GetVariables to those in this expression, and ReDim Preserve grows
                    ' strVariables to hold exactly them.
                    objMPars.Expression = strMatrixExpression
                    objMPars.Parse()
                    strParserVars = objMPars.GetVariables

                    'Obtenemos las variables en la expresión
                    For intVariable = 1 To strParserVars.Length
                        If objMPars.IsVariableUsed(strParserVars(intVariable - 1)) Then
                            ReDim Preserve strVariables(intCountVariables)
                            strVariables(intCountVariables) = strParserVars(intVariable - 1)
                            intCountVariables = intCountVariables + 1
                        End If
                    Next

                    intStart = 1
                    intAuxStart = 0

                    'Recorremos las variables Presentes en el Paso
                    dtbTPVarAux = New DataTable
                    Dim colVarNameAux As DataColumn = New DataColumn(strColVariableCeldas)
                    dtbTPVarAux.Columns.Add(colVarNameAux)

                    Dim colVarStart As DataColumn = New DataColumn(strColStart, GetType(Integer))
                    dtbTPVarAux.Columns.Add(colVarStart)


                    For intVariable = 1 To strVariables.Length
                        'Buscamos cuantas veces aparece
                        intStart = 1
                        ' InStr is 1-based and returns 0 when nothing is found, which ends the
                        ' search. Example with "AB+A" and variable "A": position 1 is followed by
                        ' "B" and is skipped, the search resumes at 2, finds position 4 (after
                        ' "+", at the end) and records it, then resumes at 5 and stops.
                        Do

                            intMathPos = InStr(intStart, strMatrixExpression, strVariables(intVariable - 1))

                            If intMathPos < intStart Then Exit Do

                            If Not EsLimiteVariable(strMatrixExpression, intMathPos, strVariables(intVariable - 1).Length) Then
                                intStart = intMathPos + 1
                                Continue Do
                            End If

                            'Agregamos un registro
                            rowVar = dtbTPVarAux.NewRow
                            rowVar(strColVariableCeldas) = strVariables(intVariable - 1)
                            rowVar(strColStart) = intMathPos
                            dtbTPVarAux.Rows.Add(rowVar)
                            intAuxStart = intAuxStart + 1

                            ' Resume after the whole match so the same occurrence is not found
                            ' twice.
                            intStart = intMathPos + strVariables(intVariable - 1).Length
                        Loop

                    Next

                    ' Occurrences of all variables are sorted by start position, so replacements
                    ' run left to right and the shift below only has to adjust later entries.
                    drTPAux = dtbTPVarAux.Select(strOrderBy2, strColStart)

                    For intVariable = 1 To drTPAux.Length

                        ' The replacement is read from the first variable-data row whose name
                        ' matches this occurrence.
                        Dim strValueDependencyCell As String = drTPAux(intVariable - 1).Item(strColVariableCeldas)
                        Dim intStartFormula As Integer = drTPAux(intVariable - 1).Item(strColStart)
                        Dim drCelda() As DataRow = dtDataBookVar.Select(strColVariableFilter & strValueDependencyCell & strParentesisComillaSimple)

                        Dim strValor As String
                        ' For expression-type steps the value is the variable's structure column
                        ' alone; otherwise it is type, strHiphen and structure joined.
                        If strStructVariable = strExpresionPaso Then
                            strValor = drCelda(0).Item(strColEstructura)
                        Else
                            strValor = drCelda(0).Item(strColTipo) & strHiphen & drCelda(0).Item(strColEstructura)
                        End If
                        'Cambiamos la formula con el valor de la variable
                        strFormula = strFormula.Substring(0, intStartFormula - 1) & strValor & strFormula.Substring(intStartFormula + strValueDependencyCell.Length - 1)

                        'Reajustamos la posición de inicio de la variable siguiente
                        For intAuxMathPos = intVariable + 1 To drTPAux.Length
                            ' Each later occurrence moves by this replacement's length change.
                            ' Example: "X+Y" with X becoming "T-1" and Y becoming "T-2": X at 1
                            ' gives "T-1+Y" and Y shifts from 3 to 5; Substring(0, 4) plus "T-2"
                            ' plus Substring(5) gives "T-1+T-2".
                            drTPAux(intAuxMathPos - 1).Item(strColStart) = drTPAux(intAuxMathPos - 1).Item(strColStart) + strValor.Length - strValueDependencyCell.Length
                        Next

                    Next

                    'Generamos la instruccion SQL
                    If strStructVariable = strExpresionPaso Then
                        ' Expression-type steps get a fragment naming the header table; other
                        ' steps get one naming the detail table and then the header table, with
                        ' the rewritten formula placed after strWhereRowValor.
                        strSQL &= strUpdateDetalleBookExpresion & strHeaderTable & strSetValor & strStructMatrixExpression & strWhereRowValor & strFormula & strQueryTPBookDataB
                    Else
                        strSQL &= strUpdateDetalleBookLiteral & strStructMatrixExpression & strWhereRowValor & strFormula & strWhereCoordenadas & strDetailTable &
                                strWhereRowB & strHeaderTable & strWhereIdBookA
                    End If
                Next

                ' A single terminator follows all fragments, and the whole batch goes to the
                ' database in one ExecuteNonQuery call.
                strSQL &= strPuntoyComa

                Try
                    Dim intResult As Integer = SqlHelper.ExecuteNonQuery(strSQL, CONFIG.SystemConnectionString)

                    ' The count returned by ExecuteNonQuery decides the message: above zero is
                    ' success, zero is reported as an error. Neither is shown when blnDirect is
                    ' True.
                    If Not blnDirect Then
                        If intResult > 0 Then
                            MessageBox.Show(strPasoSelYActualizadoOK, strInformacion, MessageBoxButtons.OK, MessageBoxIcon.None)
                        Else
                            MessageBox.Show(strPasoSelYActualizadoError, strInformacion, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                    End If
                    Return

                Catch ex As Exception
                    MessageBox.Show(strActualizacionDetError & ex.Message)
                    Return
                End Try


            Catch ex As Exception
                ' Covers loading variable data, parsing and formula rewriting; the message
                ' includes the SQL built so far.
                MessageBox.Show(strActualizacionDetError & ex.Message & strFormulaError & strSQL)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' True when the match at 1-based intPos, intLen characters long, is not touching a letter,
    ''' digit or underscore on either side. Chars is 0-based, so intPos - 2 is the character before
    ''' and intPos + intLen - 1 the character after. For "Q1+Q" and "Q", position 1 fails on "1";
    ''' position 4 follows "+" and ends the string, so it passes.
    ''' </summary>
    Private Function EsLimiteVariable(ByVal strExpr As String, ByVal intPos As Integer, ByVal intLen As Integer) As Boolean
        Dim chrAux As Char
        If intPos > 1 Then
            chrAux = strExpr.Chars(intPos - 2)
            If Char.IsLetterOrDigit(chrAux) OrElse chrAux = "_"c Then Return False
        End If
        If intPos + intLen <= strExpr.Length Then
            chrAux = strExpr.Chars(intPos + intLen - 1)
            If Char.IsLetterOrDigit(chrAux) OrElse chrAux = "_"c Then Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Appends, for each header row that is not an expression type, a chain of fragments naming the
    ''' cell and both tables after strUpdateEncabBook, then runs the batch once. Unlike the detail
    ''' update, success shows no message.
    ''' </summary>
    Private Sub UpdateEncabValue(ByRef dtHeaderDependency As DataTable, ByVal blnDirect As Boolean)
        Dim rowHeader As DataRow
        Dim intIndex As Integer
        Dim intRowHeader As Integer
        Dim strCeldaEncab As String

        Dim strUpdEncab As String
        Dim blnUpdate As Boolean = False

        If Not dtHeaderDependency Is Nothing Then
            strUpdEncab = strUpdateEncabBook

            Try
                intRowHeader = dtHeaderDependency.Rows.Count

                For intIndex = 1 To intRowHeader
                    rowHeader = dtHeaderDependency.Rows(intIndex - 1)

                    strCeldaEncab = rowHeader.Item(strColEstructura).ToString.Trim

                    'Las celdas de tipo expresión no se actualizan en el encabezado
                    If rowHeader.Item(strColTipo).ToString.Trim = strExpresionPaso Then Continue For

                    'Actualizamos el registro
                    blnUpdate = True
                    strUpdEncab &= strUpdEncabA & strCeldaEncab & strUpdEncabB
                    strUpdEncab &= strUpdEncabC & strDetailTable & strUpdEncabD
                    strUpdEncab &= strUpdEncabE
                    strUpdEncab &= strUpdEncabF
                    strUpdEncab &= strUpdEncabG & strHeaderTable & strUpdEncabH & strCeldaEncab & strUpdEncabI
                    strUpdEncab &= strUpdEncabJ
                Next

                ' Prevents running the bare prefix when the table is empty or every row was an
                ' expression type.
                If Not blnUpdate Then Return

                strUpdEncab &= strPuntoyComa

                Try
                    SqlHelper.ExecuteNonQuery(strUpdEncab, CONFIG.SystemConnectionString)
                    Return

                Catch ex As Exception
                    MessageBox.Show(strActualizacionEncError & ex.Message)
                    Return
                End Try

            Catch ex As Exception
                ' Covers building the statement; the message includes the text accumulated so far.
                MessageBox.Show(strActualizacionEncError & ex.Message & strFormulaError & strUpdEncab)
            End Try
        End If
    End Sub

#Region "Selección de Informacion"

    ''' <summary>
    ''' The status bar shows the F4 hint while the textbox has focus and is cleared when it loses
    ''' focus.
    ''' </summary>
    Private Sub txtBook_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBook.GotFocus
        Me.StaBar.Panels.Item(1).Text = strTeclaF4
    End Sub

    Private Sub txtBook_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBook.KeyDown
        'LLamar a la ayuda para seleccionar información
        If e.KeyCode = Keys.F4 Then LlamarF1FindBook(sender)
    End Sub

    Private Sub txtBook_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBook.Leave
        Me.StaBar.Panels.Item(1).Text = String.Empty
    End Sub

    Private Sub txtBook_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBook.DoubleClick
        LlamarF1FindBook(sender)
    End Sub

    ''' <summary>
    ''' Text and Tag are only replaced when the lookup returns a non-empty id; Text then receives
    ''' the name the lookup wrote back through the ByRef argument. The control is Object, so Text
    ''' and Tag are reached late-bound.
    ''' </summary>
    Private Sub LlamarF1FindBook(ByVal objControl As Object)
        Dim strRetorno As String
        Dim strCodigo As String = objControl.Text

        strRetorno = LlamarF4Book(strCodigo)

        If strRetorno.Length > 0 Then
            objControl.Text = strCodigo
            objControl.Tag = strRetorno
        End If
    End Sub

    ''' <summary>
    ''' Opens the Funciones.ayudaF4x_ lookup over CLS_BLOQUE.GetAllDescBloques() with the current
    ''' text. When a row comes back, its name is returned through strCodigo and its id as the
    ''' result; otherwise, or after an error, the result is empty.
    ''' </summary>
    Private Function LlamarF4Book(ByRef strCodigo As String) As String
        'Variable donde se almacena la información de retorno 
        Dim rowData As DataRow
        Dim dtbInfoGeneral As New DataTable
        Dim strRetorno As String = String.Empty

        Try
            'Se extrae la información a mostrar en el grid
            rowData = Funciones.ayudaF4x_(CLS_BLOQUE.GetAllDescBloques(), strCodigo, strCod, strTextoAyudaBook, strDesc, strTextoAyudaDescBook, strHrefBook, String.Empty, String.Empty, String.Empty, String.Empty)

            If Not rowData Is Nothing Then
                strCodigo = rowData.Item(strColNombreBook).ToString.Trim
                strRetorno = rowData.Item(strColIdBook).ToString.Trim
            End If

            LlamarF4Book = strRetorno

        Catch ex As Exception
            LlamarF4Book = String.Empty
            MessageBox.Show("Se produjo un error al obtener la información del BOOK. Detalle: " & ex.Message, strAtencion, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Function
#End Region

#Region "Carga de datos de las pantallas a los pasos"

    ''' <summary>
    ''' Session variables load first because they may set BookIdParam. A non-numeric id leaves the
    ''' form open for manual use and an id of 0 disposes it. For a book with a header table name,
    ''' the form fills the textbox, runs a silent UpdateBook(True) and disposes itself; otherwise it
    ''' stays open.
    ''' </summary>
    Private Sub BookLookupForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim intIdBook As Integer

        CargarVariablesSesion()

        If Not BookIdParam Is Nothing Then
            If BookIdParam.ToString.Trim.Length > 0 Then
                Try
                    intIdBook = CInt(BookIdParam)
                Catch ex As Exception
                    Return
                End Try

                If intIdBook = 0 Then
                    MyBase.Dispose()
                    Return
                End If

                Dim objBook As CLS_BookInfo = (New CLS_Book).GetBook(intIdBook)

                If objBook.HeaderTableName.ToString.Trim.Length <> 0 Then
                    txtBook.Tag = intIdBook
                    txtBook.Text = objBook.Name
                    ' Lets pending window messages be processed so the form and textbox repaint
                    ' before the blocking update starts.
                    Application.DoEvents()
                    UpdateBook(True)
                    MyBase.Dispose()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Does nothing when the session id is 0. Each field is overwritten only by a non-empty value,
    ''' so the others keep their empty defaults and stay out of the filter.
    ''' </summary>
    Private Sub CargarVariablesSesion()
        Try
            Dim clsVariablesSesion As New CLS_SESS_VARS(SessionKey)

            If clsVariablesSesion.getSessionId = 0 Then Return

            'Obtenemos las variables de sesion
            Dim strTempVar As String
            Dim blnExist As Boolean
            Dim txtValue As String = clsVariablesSesion.getVar(strMensajeCelda, blnExist)

            ' Because this runs inside Load, a session book id replaces any BookIdParam the caller
            ' assigned before showing the form.
            If txtValue.Length > 0 Then Me.BookIdParam = txtValue

            Dim strValue As String = clsVariablesSesion.getVar(strCeldaPaso, blnExist)
            If strValue.Length > 0 Then
                Me.strPasoCelda = strValue
            End If

            strTempVar = clsVariablesSesion.getVar(strCeldaBook, blnExist)
            If strTempVar.Length > 0 Then Me.strProgramaCelda = strTempVar

            strTempVar = clsVariablesSesion.getVar(strCeldaPersona, blnExist)
            If strTempVar.Length > 0 Then Me.strProyectoCelda = strTempVar

            strTempVar = clsVariablesSesion.getVar(strCeldaFecha, blnExist)
            If strTempVar.Length > 0 Then Me.strWBSCelda = strTempVar

            strTempVar = clsVariablesSesion.getVar(strCeldaVoceroProy, blnExist)
            If strTempVar.Length > 0 Then Me.strCatalCelda = strTempVar

            strTempVar = clsVariablesSesion.getVar(strmSjEvP, blnExist)
            If strTempVar.Length > 0 Then Me.strCateCelda = strTempVar

            strTempVar = clsVariablesSesion.getVar(strCeldaGerenciaE, blnExist)
            If strTempVar.Length > 0 Then Me.strBloqCelda = strTempVar

            strTempVar = clsVariablesSesion.getVar(strFuenteFinanciamiento, blnExist)
            If strTempVar.Length > 0 Then Me.strFuenFinaCelda = strTempVar

            strTempVar = clsVariablesSesion.getVar(strDisciplinaCelda, blnExist)
            If strTempVar.Length > 0 Then Me.strDisciCelda = strTempVar

        Catch ex As Exception
            'Inidicar que hubo un error al cargar las variables de sesion del proceso
            MessageBox.Show("Se produjo un error en la obtención de la información de la transacción, no se puede identificar: " & ex.TargetSite.Name & ". Detalle: " & ex.Message, strAtencion, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Returns empty when all nine cell fields are empty, so no filter text is added to the detail
    ''' update. Otherwise it wraps the non-empty values between a prefix naming the header table and
    ''' strFiltroCeldasFin. blnAgregado puts strSeparadorCeldas only between values: with only
    ''' strPasoCelda "P" and strDisciCelda "D" set, the middle is "P", separator, "D".
    ''' </summary>
    Private Function CreaFiltroActualizarEliminar() As String
        Dim strFiltro As String = String.Empty
        Dim blnAgregado As Boolean = False

        If strPasoCelda.Length = 0 And strProgramaCelda.Length = 0 And strProyectoCelda.Length = 0 And strWBSCelda.Length = 0 And
                strCatalCelda.Length = 0 And strCateCelda.Length = 0 And strBloqCelda.Length = 0 And strFuenFinaCelda.Length = 0 And
                strDisciCelda.Length = 0 Then
            CreaFiltroActualizarEliminar = strFiltro
        Else
            strFiltro = strFiltroCeldasA & strHeaderTable & strFiltroCeldasB

            If strPasoCelda.Length > 0 Then
                strFiltro &= strPasoCelda
                blnAgregado = True
            End If

            If strProgramaCelda.Length > 0 Then
                If blnAgregado Then strFiltro &= strSeparadorCeldas
                strFiltro &= strProgramaCelda
                blnAgregado = True
            End If

            If strProyectoCelda.Length > 0 Then
                If blnAgregado Then strFiltro &= strSeparadorCeldas
                strFiltro &= strProyectoCelda
                blnAgregado = True
            End If

            If strWBSCelda.Length > 0 Then
                If blnAgregado Then strFiltro &= strSeparadorCeldas
                strFiltro &= strWBSCelda
                blnAgregado = True
            End If

            If strCatalCelda.Length > 0 Then
                If blnAgregado Then strFiltro &= strSeparadorCeldas
                strFiltro &= strCatalCelda
                blnAgregado = True
            End If

            If strCateCelda.Length > 0 Then
                If blnAgregado Then strFiltro &= strSeparadorCeldas
                strFiltro &= strCateCelda
                blnAgregado = True
            End If

            If strBloqCelda.Length > 0 Then
                If blnAgregado Then strFiltro &= strSeparadorCeldas
                strFiltro &= strBloqCelda
                blnAgregado = True
            End If

            If strFuenFinaCelda.Length > 0 Then
                If blnAgregado Then strFiltro &= strSeparadorCeldas
                strFiltro &= strFuenFinaCelda
                blnAgregado = True
            End If

            If strDisciCelda.Length > 0 Then
                If blnAgregado Then strFiltro &= strSeparadorCeldas
                strFiltro &= strDisciCelda
                blnAgregado = True
            End If

            strFiltro &= strFiltroCeldasFin
            CreaFiltroActualizarEliminar = strFiltro
        End If
    End Function
#End Region

#End Region

End Class
