''' <summary>
''' The texts of BookLookupForm. The template's cells are the fields of PLANTILLA_CAMPOS: LETRA is a
''' cell's variable in the formulas, NOMBRE_CAMPO its column (structure), SECCION its section (type:
''' E header, D detail) and VALOR_DEFAULT the expression of a computed cell. A detail cell's formula
''' updates the detail rows linked to a header row; a header cell's formula updates the header; a
''' header column named as a detail cell takes that cell's total over the linked detail rows.
''' </summary>
Partial Public NotInheritable Class BookLookupForm

    ' Messages.
    Private Const strSeleccionarBook As String = "Seleccione el libro que desea actualizar."
    Private Const strErrorSalvarSelBook As String = "No fue posible actualizar el libro seleccionado: "
    Private Const strErrorObtenerCeldasDependientes As String = "No fue posible obtener las celdas dependientes del encabezado: "
    Private Const strErrorObtenerCeldasDetalle As String = "No fue posible obtener las celdas del detalle: "
    Private Const strPasoSelYActualizadoOK As String = "El libro seleccionado se ha actualizado."
    Private Const strPasoSelYActualizadoError As String = "El libro seleccionado no se actualizó por completo."
    Private Const strActualizacionDetError As String = "Error al actualizar el detalle del libro: "
    Private Const strActualizacionEncError As String = "Error al actualizar el encabezado del libro: "
    Private Const strFormulaError As String = ". Instrucción: "
    Private Const strInformacion As String = "Información"
    Private Const strAtencion As String = "Atención"
    Private Const strTeclaF4 As String = "F4 o doble clic: buscar el libro"

    ' F4 help on the books (CLS_BLOQUE.GetAllDescBloques).
    Private Const strCod As String = "Libros"
    Private Const strTextoAyudaBook As String = "NOMBRE"
    Private Const strDesc As String = "Libro"
    Private Const strTextoAyudaDescBook As String = "DESCRIPCION"
    Private Const strHrefBook As String = "Descripción"
    Private Const strColNombreBook As String = "NOMBRE"
    Private Const strColIdBook As String = "CODIGO"

    ' Session variables (CLS_SESS_VARS): the book to update and the header cells of the step.
    Private Const strMensajeCelda As String = "LIBRO"
    Private Const strCeldaPaso As String = "CELDA_PASO"
    Private Const strCeldaBook As String = "CELDA_PROGRAMA"
    Private Const strCeldaPersona As String = "CELDA_PROYECTO"
    Private Const strCeldaFecha As String = "CELDA_WBS"
    Private Const strCeldaVoceroProy As String = "CELDA_CATALOGO"
    Private Const strmSjEvP As String = "CELDA_CATEGORIA"
    Private Const strCeldaGerenciaE As String = "CELDA_BLOQUE"
    Private Const strFuenteFinanciamiento As String = "CELDA_FUENTE_FINANCIAMIENTO"
    Private Const strDisciplinaCelda As String = "CELDA_DISCIPLINA"

    ' Columns of the cell queries and of the variables' positions in a formula.
    Private Const strColVariable As String = "VARIABLE"
    Private Const strColExpresion As String = "EXPRESION"
    Private Const strColEstructura As String = "ESTRUCTURA"
    Private Const strColTipo As String = "TIPO"
    Private Const strColVariableCeldas As String = "VARIABLE"
    Private Const strColStart As String = "INICIO"
    Private Const strOrderBy2 As String = ""
    Private Const strColVariableFilter As String = "VARIABLE IN ('"
    Private Const strParentesisComillaSimple As String = "')"
    Private Const strExpresionPaso As String = "E"
    Private Const strHiphen As String = "."

    ' Cell queries, each closed by the template's code and ")".
    Private Const strQueryCodBloqueCeldasBookPlantilla As String = "SELECT NOMBRE_CAMPO AS ESTRUCTURA, SECCION AS TIPO FROM PLANTILLA_CAMPOS WHERE ISNULL(VALOR_DEFAULT, '') = '' AND CVE_DOC = ("
    Private Const strQueryCodBloqueCeldasBookPlantillaB As String = ")"
    Private Const strQueryCeldasDetalleBookPantilla As String = "SELECT VALOR_DEFAULT AS EXPRESION, NOMBRE_CAMPO AS ESTRUCTURA, SECCION AS TIPO FROM PLANTILLA_CAMPOS WHERE ISNULL(VALOR_DEFAULT, '') <> '' AND CVE_DOC = ("
    Private Const strQueryCeldasDetalleBookPantillaB As String = ")"
    Private Const strQueryTPBookData As String = "SELECT LETRA AS VARIABLE, NOMBRE_CAMPO AS ESTRUCTURA, SECCION AS TIPO FROM PLANTILLA_CAMPOS WHERE ISNULL(LETRA, '') <> '' AND CVE_DOC = ("
    Private Const strQueryTPBookDataB As String = ")"

    ' Formulas: UPDATE [header] SET cell = (formula) and UPDATE D SET cell = (formula) FROM [detail] D
    ' WHERE D.[header]Id IS NOT NULL. The step's header cells are emptied first.
    Private Const strUpdateDetalleBook As String = ""
    Private Const strFiltroCeldasA As String = " UPDATE ["
    Private Const strFiltroCeldasB As String = "] SET ["
    Private Const strSeparadorCeldas As String = "] = NULL, ["
    Private Const strFiltroCeldasFin As String = "] = NULL;"
    Private Const strUpdateDetalleBookExpresion As String = " UPDATE "
    Private Const strSetValor As String = " SET "
    Private Const strWhereRowValor As String = " = ("
    Private Const strUpdateDetalleBookLiteral As String = " UPDATE D SET "
    Private Const strWhereCoordenadas As String = ") FROM "
    Private Const strWhereRowB As String = " D WHERE D."
    Private Const strWhereIdBookA As String = "Id IS NOT NULL"
    Private Const strPuntoyComa As String = ";"

    ' Totals: for each detail cell, when the header has a column of that name it takes the sum of
    ' the cell over the detail rows linked to each header row.
    Private Const strUpdateEncabBook As String = " DECLARE @Celda SYSNAME, @Detalle SYSNAME, @Encabezado SYSNAME;"
    Private Const strUpdEncabA As String = " SET @Celda = N'"
    Private Const strUpdEncabB As String = "';"
    Private Const strUpdEncabC As String = " SET @Detalle = N'"
    Private Const strUpdEncabD As String = "'"
    Private Const strUpdEncabE As String = ";"
    Private Const strUpdEncabF As String = ""
    Private Const strUpdEncabG As String = " SET @Encabezado = N'"
    Private Const strUpdEncabH As String = "'; IF COL_LENGTH(@Encabezado, N'"
    Private Const strUpdEncabI As String = "') IS NOT NULL"
    Private Const strUpdEncabJ As String = " EXEC (N'UPDATE E SET E.[' + @Celda + N'] = (SELECT SUM(D.[' + @Celda + N']) FROM [' + @Detalle + N'] D WHERE D.[' + @Encabezado + N'Id] = E.Id) FROM [' + @Encabezado + N'] E');"

End Class
