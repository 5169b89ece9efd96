Imports LORVAVEX.MINETRA.CoreFoundation.eBook
Imports LORVAVEX.EVRERA.DataAccess
Imports Oracle.ManagedDataAccess.Client

''' <summary>
''' Turns the stored configuration for one level id into a SQL script and runs it. The connection
''' string and column list built in one call are kept in instance fields, so one instance should not
''' run two generations at once.
''' </summary>
Public NotInheritable Class TableScriptBuilder

#Region " Variables Locales "
    ''' <summary>
    ''' Connection string for the source that holds the reference column list. GenerateScript sets
    ''' it from the header row before calling CrearConexionOracle or CrearTablaDatosProcesados, and
    ''' both of those read it, so neither can run before GenerateScript has built it.
    ''' </summary>
    Private _conexion_Tabla_Referencial As String
    ''' <summary>
    ''' Reference column list, replaced on each generation by CrearConexionOracle or
    ''' CrearTablaDatosProcesados and read by isColumnLorvavex. It stays Nothing until one of the
    ''' loaders has run.
    ''' </summary>
    Private dtExcel As DataTable
#End Region
#Region " Métodos Publicos "
    ''' <summary>
    ''' Reads the header row and the column metadata for Id_Niv_Enc, then loads the reference column
    ''' list from the source the header describes. It collects per-column SQL fragments and joins
    ''' them into one large script, which it runs. When Existe_Novedad is set it runs a second
    ''' update script, and it always finishes with a statement that takes the table name and the id.
    ''' TipoProcedimiento 1 selects the Oracle source and its own statement forms; any other value
    ''' selects the CLS_DATA path. Missing configuration shows a warning and returns, and errors are
    ''' shown in a message box without being rethrown.
    ''' </summary>
    Public Sub GenerateScript(ByVal Id_Niv_Enc As Integer, ByVal Existe_Novedad As Boolean, ByVal TipoProcedimiento As Integer)
        Dim nombreLorvavex As String
        Dim GetUnidadCubo As String
        Dim FuenteEntidadLorvavex As String
        Dim TipoCuboLorvavex As String
        Dim Id_EntidadLorvavex As String
        ' The accumulators below each receive one fragment per qualifying column, always in the
        ' same column order, so the lists they form line up when they are spliced into the script.
        Dim StrColumnasTablaEncasillado As String = String.Empty
        Dim StrColumnasFinalesEncasillado As String = String.Empty
        Dim StrComparacionColumnasEncas As String = String.Empty
        Dim StrComparacionColumnasEncConFecha As String = String.Empty
        Dim StrComparacionColumnasEncasillado As String = String.Empty
        Dim StrValoresEnc As String = String.Empty
        Dim StrColumnasIngresoEncasillado As String = String.Empty
        Dim strUnidadesDigitadas As String = String.Empty
        Dim ColumnasUpdateDatosEncasillados As String = String.Empty
        Dim strPasoDatosEncasilladoPorLote As String
        Dim StrCreacionEncasillado As String
        Try
            ' The prefix joined with the id is used as the working table name throughout; for
            ' example, id 7 gives the prefix followed by "7". The same value is also inlined into
            ' every statement that names the table.
            Dim StrConsulta As String = (ResourceStrings.a(566417632) & Id_Niv_Enc)
            Dim TablaCotenasa As String = StrConsulta

            ' The secondary accessor's single adapter is reused for every lookup in this method.
            ' Each query therefore overwrites CommandText just before its own Fill, and the
            ' lookups must run one after another.
            CType(AppContext.SecondaryAccessor, CLS_SQL_DATA).DataAdapter.SelectCommand.CommandText = (ResourceStrings.a(566417651) & Id_Niv_Enc)
            Dim dtNivelCuboEncabezado As New DataTable(ResourceStrings.a(566417583))
            CType(AppContext.SecondaryAccessor, CLS_SQL_DATA).DataAdapter.Fill(dtNivelCuboEncabezado)

            ' Only the first header row supplies the cube settings, but the column loop further
            ' down walks every row of this table.
            If dtNivelCuboEncabezado.Rows.Count > 0 Then
                Dim DrCuboEncabezado As DataRow = dtNivelCuboEncabezado.Rows(0)
                ' For TipoProcedimiento 1, eight distinct header fields must be non-blank after
                ' trimming, the connection and credential fields among them. If any is blank, the
                ' user gets the warning and nothing is generated.
                If TipoProcedimiento = 1 Then
                    If DrCuboEncabezado(ResourceStrings.a(566418247)).ToString().Trim() = String.Empty OrElse DrCuboEncabezado(ResourceStrings.a(566418263)).ToString().Trim() = String.Empty OrElse DrCuboEncabezado(ResourceStrings.a(566418272)).ToString().Trim() = String.Empty OrElse DrCuboEncabezado(ResourceStrings.a(566418288)).ToString().Trim() = String.Empty OrElse DrCuboEncabezado(ResourceStrings.a(566418176)).ToString().Trim() = String.Empty OrElse DrCuboEncabezado(ResourceStrings.a(566418288)).ToString().Trim() = String.Empty OrElse DrCuboEncabezado(ResourceStrings.a(566418195)).ToString().Trim() = String.Empty OrElse DrCuboEncabezado(ResourceStrings.a(566418208)).ToString().Trim() = String.Empty OrElse DrCuboEncabezado(ResourceStrings.a(566418224)).ToString().Trim() = String.Empty Then
                        MessageBox.Show(ResourceStrings.a(566418022), ResourceStrings.a(566418125), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Return
                    Else
                        ' Id_EntidadLorvavex is not set on this path. It is read only in the non-1
                        ' branches, just as TipoCuboLorvavex is set and read only on the 1 path.
                        nombreLorvavex = DrCuboEncabezado(ResourceStrings.a(566418247)).ToString().Trim()
                        GetUnidadCubo = DrCuboEncabezado(ResourceStrings.a(566418288)).ToString().Trim()
                        FuenteEntidadLorvavex = DrCuboEncabezado(ResourceStrings.a(566418176)).ToString().Trim()
                        Dim OracleConexionLorvavex As String = DrCuboEncabezado(ResourceStrings.a(566418195)).ToString()
                        Dim UsuarioLorvavex As String = DrCuboEncabezado(ResourceStrings.a(566418208)).ToString().Trim()
                        Dim ContraseñaLorvavex As String = DrCuboEncabezado(ResourceStrings.a(566418224)).ToString().Trim()
                        TipoCuboLorvavex = DrCuboEncabezado(ResourceStrings.a(566418263)).ToString().Trim()
                        ' The six values fill the format's placeholders in this order: user, name,
                        ' password, connection field, type, and the field read last. Reordering
                        ' the arguments changes which value lands in each slot.
                        _conexion_Tabla_Referencial = String.Format(ResourceStrings.a(566418371), UsuarioLorvavex, nombreLorvavex, ContraseñaLorvavex, OracleConexionLorvavex, TipoCuboLorvavex, DrCuboEncabezado(ResourceStrings.a(566418272)).ToString())
                    End If
                Else
                    ' The non-1 path needs six non-blank fields, including the entity id field.
                    ' The credential fields are not checked here because this connection string
                    ' does not use them.
                    If DrCuboEncabezado(ResourceStrings.a(566418247)).ToString().Trim() <> String.Empty AndAlso DrCuboEncabezado(ResourceStrings.a(566418263)).ToString().Trim() <> String.Empty AndAlso DrCuboEncabezado(ResourceStrings.a(566418272)).ToString().Trim() <> String.Empty AndAlso DrCuboEncabezado(ResourceStrings.a(566418288)).ToString().Trim() <> String.Empty AndAlso DrCuboEncabezado(ResourceStrings.a(566418136)).ToString().Trim() <> String.Empty AndAlso DrCuboEncabezado(ResourceStrings.a(566418176)).ToString().Trim() <> String.Empty Then
                        nombreLorvavex = DrCuboEncabezado(ResourceStrings.a(566418247)).ToString().Trim()
                        GetUnidadCubo = DrCuboEncabezado(ResourceStrings.a(566418288)).ToString().Trim()
                        Id_EntidadLorvavex = DrCuboEncabezado(ResourceStrings.a(566418136)).ToString().Trim()
                        FuenteEntidadLorvavex = DrCuboEncabezado(ResourceStrings.a(566418176)).ToString().Trim()
                        ' Built by plain concatenation of name, type, the 566418272 field and unit
                        ' between fixed pieces. Any character in these values reaches the
                        ' connection string unchanged.
                        _conexion_Tabla_Referencial = ResourceStrings.a(566413662) & nombreLorvavex & ResourceStrings.a(566413572) & DrCuboEncabezado(ResourceStrings.a(566418263)).ToString().Trim() & ResourceStrings.a(566413602) & DrCuboEncabezado(ResourceStrings.a(566418272)).ToString().Trim() & ResourceStrings.a(566413631) & GetUnidadCubo
                    Else
                        MessageBox.Show(ResourceStrings.a(566418022), ResourceStrings.a(566418125), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Return
                    End If
                End If
            Else
                ' No header row for the id gives the same warning as missing fields, and the
                ' method returns.
                MessageBox.Show(ResourceStrings.a(566418022), ResourceStrings.a(566418125), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return
            End If

            ' Loads the column metadata of the working table, one row per column with its type and
            ' length fields. Later steps assume this table describes the same columns the header
            ' rows list.
            CType(AppContext.SecondaryAccessor, CLS_SQL_DATA).DataAdapter.SelectCommand.CommandText = ResourceStrings.a(566418157) & TablaCotenasa & ResourceStrings.a(566418786)
            Dim dtTablaTemenasa As New DataTable(ResourceStrings.a(566418794))
            CType(AppContext.SecondaryAccessor, CLS_SQL_DATA).DataAdapter.Fill(dtTablaTemenasa)
            ' Fills dtExcel before the column loop, which needs it through isColumnLorvavex. Both
            ' loaders rethrow, so a failed load ends generation in the catch block below.
            If TipoProcedimiento = 1 Then
                Me.CrearConexionOracle(TipoCuboLorvavex, FuenteEntidadLorvavex)
            Else
                Me.CrearTablaDatosProcesados(FuenteEntidadLorvavex)
            End If

            ' Starts the batch-transfer statement with the table name. The loop then appends one
            ' segment per listed column.
            strPasoDatosEncasilladoPorLote = ResourceStrings.a(566418805) & TablaCotenasa
            ' Each header row names one column. Its type comes from the matching metadata row and
            ' decides whether the comparison fragment uses the date form or the plain form.
            For Each DrColumnasLorvavex As DataRow In dtNivelCuboEncabezado.Rows
                Dim NombreColumna As String = DrColumnasLorvavex(ResourceStrings.a(566418690)).ToString().Trim()
                If NombreColumna IsNot Nothing Then
                    If NombreColumna.Trim() <> String.Empty Then
                        ' Looks up the metadata row by column name, using a filter string built
                        ' from the name between two fixed pieces.
                        Dim DrTabla_ = dtTablaTemenasa.Select(ResourceStrings.a(566418700) & NombreColumna.Trim() & ResourceStrings.a(566418786), String.Empty, DataViewRowState.CurrentRows)
                        ' A listed column with no metadata row makes the method return at once,
                        ' silently, before anything is executed.
                        If DrTabla_.Length > 0 Then
                            'esta columna tiene datos numericos-texto,fecha
                            Dim tipoColumna As String = UCase(DrTabla_(0)(ResourceStrings.a(566418726)).ToString().Trim())
                            strPasoDatosEncasilladoPorLote = strPasoDatosEncasilladoPorLote & ResourceStrings.a(566418742) & NombreColumna.Trim()
                            StrColumnasIngresoEncasillado = StrColumnasIngresoEncasillado & ResourceStrings.a(566418750) & NombreColumna.Trim() & ResourceStrings.a(566418886)
                            If tipoColumna = ResourceStrings.a(566418892) Or tipoColumna = ResourceStrings.a(566418905) Or tipoColumna = ResourceStrings.a(566418922) Then
                                'Columna tipo1 fecha
                                StrComparacionColumnasEncas = StrComparacionColumnasEncas & ResourceStrings.a(566418934) & NombreColumna & ResourceStrings.a(566418816) & NombreColumna & ResourceStrings.a(566418837)
                            Else
                                ' The non-date form wraps the column name twice between fixed
                                ' pieces, once for each side of the comparison.
                                StrComparacionColumnasEncas = StrComparacionColumnasEncas & ResourceStrings.a(566418750) & NombreColumna & ResourceStrings.a(566418848) & NombreColumna & ResourceStrings.a(566418860)
                            End If
                        Else
                            Return
                        End If
                    End If
                End If
            Next

            ' Drops the last four characters, the separator left after the final column. If no
            ' column was appended the string is empty, Length - 4 is negative, Mid raises an
            ' exception, and control goes to the catch.
            StrComparacionColumnasEncas = Mid(StrComparacionColumnasEncas, 1, StrComparacionColumnasEncas.Length - 4)
            ' Drops the trailing two-character tail left by the last column. An empty list again
            ' makes Mid fail and sends control to the catch.
            StrColumnasIngresoEncasillado = Mid(StrColumnasIngresoEncasillado, 1, StrColumnasIngresoEncasillado.Length - 2)
            'ESTO SE EJECUTA EN CASO DE EXISTIR DATOS
            If dtTablaTemenasa.Rows.Count > 0 Then
                Dim StrColumnasCreacion As String = String.Empty
                ' The first metadata row's value for this field is reused as the header type in
                ' several later statements.
                Dim TipoColumnaEncabezado As String = dtTablaTemenasa.Rows(0)(ResourceStrings.a(566418872)).ToString().Trim()
                ' A metadata row adds fragments only if three tests pass in turn. Its upper-cased
                ' type must be in the long list, its value must not be a reserved name, and it
                ' must appear in dtExcel. Rows that fail any test are left out of every
                ' accumulator.
                For Each DrColumnas As DataRow In dtTablaTemenasa.Rows
                    Dim ColumnaLorvavexTemp As String = DrColumnas(ResourceStrings.a(566418726)).ToString().Trim()
                    Dim ValorColumnas As String = DrColumnas(ResourceStrings.a(566418872)).ToString().Trim()
                    'Aqui debo mirar el encabezado cual es; es para evitar que este en el select el encabezdo si es un numero o string
                    If UCase(ColumnaLorvavexTemp) = ResourceStrings.a(566418892) _
                        Or UCase(ColumnaLorvavexTemp) = ResourceStrings.a(566418905) _
                        Or UCase(ColumnaLorvavexTemp) = ResourceStrings.a(566418922) _
                        Or UCase(ColumnaLorvavexTemp) = ResourceStrings.a(566418510) _
                        Or UCase(ColumnaLorvavexTemp) = ResourceStrings.a(566418516) _
                        Or UCase(ColumnaLorvavexTemp) = ResourceStrings.a(566418528) _
                        Or UCase(ColumnaLorvavexTemp) = ResourceStrings.a(566418547) _
                        Or UCase(ColumnaLorvavexTemp) = ResourceStrings.a(566418556) _
                        Or UCase(ColumnaLorvavexTemp) = ResourceStrings.a(566418445) _
                        Or UCase(ColumnaLorvavexTemp) = ResourceStrings.a(566418465) _
                        Or UCase(ColumnaLorvavexTemp) = ResourceStrings.a(566418483) _
                        Or UCase(ColumnaLorvavexTemp) = ResourceStrings.a(566418493) _
                        Or UCase(ColumnaLorvavexTemp) = ResourceStrings.a(566418632) _
                        OrElse UCase(ColumnaLorvavexTemp) = ResourceStrings.a(566418646) _
                        OrElse UCase(ColumnaLorvavexTemp) = ResourceStrings.a(566418658) _
                        OrElse UCase(ColumnaLorvavexTemp) = ResourceStrings.a(566418445) _
                        OrElse UCase(ColumnaLorvavexTemp) = ResourceStrings.a(566418671) _
                        OrElse UCase(ColumnaLorvavexTemp) = ResourceStrings.a(566418686) Then
                        'SI LA COLUMNA ES TEXTO DE ENCABEZADO
                        'Verifica que no sea palabra reservada
                        If Not isReservedName(ValorColumnas) Then
                            ' Relies on dtExcel, which was loaded before the first loop. If that
                            ' load did not happen, the check returns False and the column is
                            ' skipped.
                            If Me.isColumnLorvavex(ValorColumnas) Then
                                ' A non-null length field combined with one of four types selects
                                ' the branch that writes a sized column. Every other qualifying
                                ' row takes the Else branch, which writes the column without a
                                ' size.
                                If Not IsDBNull(DrColumnas(ResourceStrings.a(566418568))) AndAlso (UCase(ColumnaLorvavexTemp) = ResourceStrings.a(566418892) Or UCase(ColumnaLorvavexTemp) = ResourceStrings.a(566418922) Or UCase(ColumnaLorvavexTemp) = ResourceStrings.a(566418905) Or UCase(ColumnaLorvavexTemp) = ResourceStrings.a(566418686)) Then
                                    'Encontramos Un Numero como Encabezado
                                    If IsNumeric(DrColumnas(ResourceStrings.a(566418568))) AndAlso CInt(DrColumnas(ResourceStrings.a(566418568))) >= -1 Then
                                        StrColumnasTablaEncasillado = StrColumnasTablaEncasillado & ResourceStrings.a(566418601) & DrColumnas(ResourceStrings.a(566418872)).ToString().Trim() & ResourceStrings.a(566418609)
                                        StrColumnasFinalesEncasillado = StrColumnasFinalesEncasillado & ResourceStrings.a(566418750) & DrColumnas(ResourceStrings.a(566418872)).ToString().Trim() & ResourceStrings.a(566418617)
                                        ' CInt converts the stored length. For example, the text
                                        ' "12.6" becomes 13.
                                        Dim NumeroLongitud As Integer = CInt(DrColumnas(ResourceStrings.a(566418568)))
                                        ' A length of -1 is replaced by a fixed text instead of
                                        ' the number, while any other value is written as is. For
                                        ' example, 50 is inserted as 50. If() returns Object so
                                        ' that either kind can be concatenated.
                                        StrColumnasCreacion &= ResourceStrings.a(566419264) & DrColumnas(ResourceStrings.a(566418872)).ToString().Trim() & ResourceStrings.a(566411726) & ColumnaLorvavexTemp & ResourceStrings.a(566419280) & If(NumeroLongitud = -1, ResourceStrings.a(566419288), CType(NumeroLongitud, Object)) & ResourceStrings.a(566419302) & ResourceStrings.a(566419310)
                                        ' Sized columns use the date-style opening and a different
                                        ' closing from the Else branch, so the two kinds of column
                                        ' produce different comparison text.
                                        StrComparacionColumnasEncConFecha = StrComparacionColumnasEncConFecha & ResourceStrings.a(566418934) & DrColumnas(ResourceStrings.a(566418872)).ToString().Trim() & ResourceStrings.a(566419317)
                                        StrComparacionColumnasEncasillado = StrComparacionColumnasEncasillado & ResourceStrings.a(566418750) & DrColumnas(ResourceStrings.a(566418872)).ToString().Trim() & ResourceStrings.a(566419203) & DrColumnas(ResourceStrings.a(566418872)).ToString().Trim() & ResourceStrings.a(566419217)
                                        StrValoresEnc = StrValoresEnc & ResourceStrings.a(566419224) & DrColumnas(ResourceStrings.a(566418872)).ToString().Trim() & ResourceStrings.a(566419217)
                                        strUnidadesDigitadas = strUnidadesDigitadas & ResourceStrings.a(566419242) & DrColumnas(ResourceStrings.a(566418872)).ToString().Trim() & ResourceStrings.a(566419317)
                                        ' Each column ends with the 566419445 piece. The final
                                        ' trim after the loop removes four characters from the end
                                        ' of the finished list.
                                        ColumnasUpdateDatosEncasillados = ColumnasUpdateDatosEncasillados & ResourceStrings.a(566419242) & DrColumnas(ResourceStrings.a(566418872)).ToString().Trim() & ResourceStrings.a(566419261) & DrColumnas(ResourceStrings.a(566418872)).ToString().Trim() & ResourceStrings.a(566419445)
                                    End If
                                Else
                                    ' Unsized columns write the same seven accumulators with their
                                    ' own separators, so the closing trims after the loop must
                                    ' match these pieces as well.
                                    StrColumnasTablaEncasillado = StrColumnasTablaEncasillado & ResourceStrings.a(566418601) & DrColumnas(ResourceStrings.a(566418872)).ToString().Trim() & ResourceStrings.a(566418609)
                                    StrColumnasFinalesEncasillado = StrColumnasFinalesEncasillado & ResourceStrings.a(566418750) & DrColumnas(ResourceStrings.a(566418872)).ToString().Trim() & ResourceStrings.a(566418617)
                                    Dim NumeroLongitud As Integer = 0
                                    ' The creation fragment here ends right after the type, with
                                    ' no length part.
                                    StrColumnasCreacion = StrColumnasCreacion & ResourceStrings.a(566419264) & DrColumnas(ResourceStrings.a(566418872)).ToString().Trim() & ResourceStrings.a(566411726) & ColumnaLorvavexTemp & ResourceStrings.a(566419310)
                                    StrComparacionColumnasEncConFecha = StrComparacionColumnasEncConFecha & ResourceStrings.a(566418750) & DrColumnas(ResourceStrings.a(566418872)).ToString().Trim() & ResourceStrings.a(566418617)
                                    StrComparacionColumnasEncasillado = StrComparacionColumnasEncasillado & ResourceStrings.a(566418750) & DrColumnas(ResourceStrings.a(566418872)).ToString().Trim() & ResourceStrings.a(566418848) & DrColumnas(ResourceStrings.a(566418872)).ToString().Trim() & ResourceStrings.a(566418609)
                                    StrValoresEnc = StrValoresEnc & ResourceStrings.a(566418601) & DrColumnas(ResourceStrings.a(566418872)).ToString().Trim() & ResourceStrings.a(566418609)
                                    strUnidadesDigitadas = strUnidadesDigitadas & ResourceStrings.a(566419335) & DrColumnas(ResourceStrings.a(566418872)).ToString().Trim() & ResourceStrings.a(566418617)
                                    ColumnasUpdateDatosEncasillados = ColumnasUpdateDatosEncasillados & ResourceStrings.a(566419335) & DrColumnas(ResourceStrings.a(566418872)).ToString().Trim() & ResourceStrings.a(566419344) & DrColumnas(ResourceStrings.a(566418872)).ToString().Trim() & ResourceStrings.a(566419371)
                                End If
                            End If
                            'END SI ES COLUMNA VALIDA
                        End If
                        'END IF RESERVADAS
                    End If
                Next
                'End for de encabezado

                StrColumnasTablaEncasillado = Mid(StrColumnasTablaEncasillado, 1, StrColumnasTablaEncasillado.Length - 1)
                ' Drops the final character left after the last column. If no column qualified,
                ' the string before this was empty and Mid fails, which sends control to the
                ' catch.
                StrComparacionColumnasEncConFecha = Mid(StrComparacionColumnasEncConFecha, 1, StrComparacionColumnasEncConFecha.Length - 1)
                ' After the column values, the value list ends with the level id and the current
                ' user's login. The script's insert therefore stores both for each row it writes.
                StrValoresEnc = StrValoresEnc & Id_Niv_Enc & ResourceStrings.a(566419382) & AppContext.UserProfile.Login & ResourceStrings.a(566419019)
                ' Closes the comparison list with a fixed tail instead of trimming it.
                StrComparacionColumnasEncasillado += ResourceStrings.a(566419040)
                ' Each trim length (one, four) matches the end of the pieces appended after the
                ' last column in the loop above.
                strUnidadesDigitadas = Mid(strUnidadesDigitadas, 1, strUnidadesDigitadas.Length - 1)
                ColumnasUpdateDatosEncasillados = Mid(ColumnasUpdateDatosEncasillados, 1, ColumnasUpdateDatosEncasillados.Length - 4)

                'VARIABLES EXCLUSIVAS PARA ENCASILLADO
                Dim strcomparacionTablaEncasillado As String = ResourceStrings.a(566419065) & TablaCotenasa & ResourceStrings.a(566418982)
                ' This query's row count only chooses between the two statement openings below;
                ' none of its values is used.
                strcomparacionTablaEncasillado += ResourceStrings.a(566419006)
                CType(AppContext.SecondaryAccessor, CLS_SQL_DATA).DataAdapter.SelectCommand.CommandText = strcomparacionTablaEncasillado
                Dim DTtablaEncas As New DataTable(ResourceStrings.a(566419162))
                CType(AppContext.SecondaryAccessor, CLS_SQL_DATA).DataAdapter.Fill(DTtablaEncas)
                'QUE INSERT HACER SI SE INSERTA POR LOTE
                Dim StrComandEncasilladoTable As String
                ' When the query returns rows, the first opening is used for the table, otherwise
                ' the second.
                If DTtablaEncas.Rows.Count > 0 Then
                    StrComandEncasilladoTable = ResourceStrings.a(566419178) & TablaCotenasa & ResourceStrings.a(566419098)
                Else
                    StrComandEncasilladoTable = ResourceStrings.a(566419111) & TablaCotenasa & ResourceStrings.a(566419098)
                End If

                StrCreacionEncasillado = ResourceStrings.a(566415702)
                StrCreacionEncasillado += ResourceStrings.a(566415724)
                StrCreacionEncasillado += ResourceStrings.a(566415737)
                StrCreacionEncasillado += ResourceStrings.a(566415724)

                'PRIMERO HARCODEADO
                StrCreacionEncasillado = ResourceStrings.a(566415636)
                ' Now is converted with the current culture's date format, so the text written
                ' into the script depends on the machine's regional settings.
                StrCreacionEncasillado = StrCreacionEncasillado & ResourceStrings.a(566415811) & Now & ResourceStrings.a(566419310)
                StrCreacionEncasillado += ResourceStrings.a(566415828)
                StrCreacionEncasillado += ResourceStrings.a(566415778)
                StrCreacionEncasillado += ResourceStrings.a(566415440)
                ' The opening chosen from the row count above is placed into the script here.
                StrCreacionEncasillado += StrComandEncasilladoTable
                StrCreacionEncasillado += ResourceStrings.a(566415375)
                StrCreacionEncasillado += ResourceStrings.a(566415410)
                StrCreacionEncasillado += ResourceStrings.a(566415423)
                StrCreacionEncasillado += ResourceStrings.a(566415561)
                StrCreacionEncasillado += ResourceStrings.a(566415503)
                StrCreacionEncasillado += ResourceStrings.a(566415544)
                StrCreacionEncasillado += ResourceStrings.a(566419310)
                StrCreacionEncasillado += ResourceStrings.a(566416208)
                StrCreacionEncasillado += ResourceStrings.a(566416253)
                StrCreacionEncasillado += ResourceStrings.a(566416147)
                ' The column definitions gathered in the loop are inserted here, in metadata
                ' order.
                StrCreacionEncasillado += StrColumnasCreacion
                StrCreacionEncasillado += ResourceStrings.a(566419310)
                StrCreacionEncasillado += ResourceStrings.a(566416191)
                StrCreacionEncasillado += ResourceStrings.a(566416350)
                StrCreacionEncasillado += ResourceStrings.a(566416382)
                StrCreacionEncasillado += ResourceStrings.a(566416285)
                StrCreacionEncasillado += ResourceStrings.a(566416319)
                StrCreacionEncasillado += ResourceStrings.a(566415967)
                StrCreacionEncasillado += ResourceStrings.a(566415997)
                StrCreacionEncasillado += ResourceStrings.a(566419310)
                StrCreacionEncasillado += ResourceStrings.a(566415901)
                StrCreacionEncasillado += ResourceStrings.a(566416078)
                StrCreacionEncasillado += ResourceStrings.a(566416003)
                StrCreacionEncasillado += ResourceStrings.a(566416054)
                StrCreacionEncasillado += ResourceStrings.a(566419310)
                ' The header type from the first metadata row is joined with the table name in
                ' this statement.
                StrCreacionEncasillado = StrCreacionEncasillado & ResourceStrings.a(566416743) & TipoColumnaEncabezado & ResourceStrings.a(566416645) & TablaCotenasa & ResourceStrings.a(566416662)
                StrCreacionEncasillado += ResourceStrings.a(566416668)
                StrCreacionEncasillado += ResourceStrings.a(566419310)

                If TipoProcedimiento = 1 Then
                    ' Drops the last character of the column list only for this formatted
                    ' statement. The full list, with its tail, is still used further down.
                    Dim StrColumnasSinFinal As String = Mid(StrColumnasFinalesEncasillado, 1, StrColumnasFinalesEncasillado.Length - 1)
                    StrCreacionEncasillado = StrCreacionEncasillado & String.Format(ResourceStrings.a(566416848), StrColumnasSinFinal, TablaCotenasa) & ResourceStrings.a(566419310)
                    StrCreacionEncasillado += ResourceStrings.a(566416775)
                    ' The two Replace calls remove the per-column prefix and one more token,
                    ' leaving bare column names between the cube name, unit, type and source.
                    StrCreacionEncasillado = StrCreacionEncasillado & ResourceStrings.a(566416799) & nombreLorvavex & ResourceStrings.a(566416831) & GetUnidadCubo & ResourceStrings.a(566416455) & StrColumnasSinFinal.Replace(ResourceStrings.a(566418750), String.Empty).Replace(ResourceStrings.a(566416470), String.Empty) & ResourceStrings.a(566416478) & TipoCuboLorvavex & ResourceStrings.a(566416489) & FuenteEntidadLorvavex & ResourceStrings.a(566416497)
                End If
                StrCreacionEncasillado += ResourceStrings.a(566419310)
                StrCreacionEncasillado += ResourceStrings.a(566416510)
                StrCreacionEncasillado += ResourceStrings.a(566416415)

                ' Both branches write the same first statement. Only the non-1 path adds the name,
                ' unit, entity id and source after the login, separated by the 566417239 piece.
                If TipoProcedimiento = 1 Then
                    StrCreacionEncasillado = StrCreacionEncasillado & ResourceStrings.a(566416429) & TablaCotenasa & ResourceStrings.a(566416583) & StrColumnasFinalesEncasillado & ResourceStrings.a(566416590)
                    StrCreacionEncasillado = StrCreacionEncasillado & ResourceStrings.a(566416522) & StrColumnasFinalesEncasillado & ResourceStrings.a(566411726) & Id_Niv_Enc & ResourceStrings.a(566419382) & AppContext.UserProfile.Login & ResourceStrings.a(566416540)
                Else
                    StrCreacionEncasillado = StrCreacionEncasillado & ResourceStrings.a(566416429) & TablaCotenasa & ResourceStrings.a(566416583) & StrColumnasFinalesEncasillado & ResourceStrings.a(566416590)
                    StrCreacionEncasillado = StrCreacionEncasillado & ResourceStrings.a(566416522) & StrColumnasFinalesEncasillado & ResourceStrings.a(566411726) & Id_Niv_Enc & ResourceStrings.a(566419382) & AppContext.UserProfile.Login & ResourceStrings.a(566416573) & nombreLorvavex & ResourceStrings.a(566417239) & GetUnidadCubo & ResourceStrings.a(566417239) & Id_EntidadLorvavex & ResourceStrings.a(566417239) & FuenteEntidadLorvavex & ResourceStrings.a(566416662)
                End If
                StrCreacionEncasillado += ResourceStrings.a(566417245)
                StrCreacionEncasillado += ResourceStrings.a(566419310)
                StrCreacionEncasillado = StrCreacionEncasillado & ResourceStrings.a(566417170) & TablaCotenasa & ResourceStrings.a(566417188)
                StrCreacionEncasillado += ResourceStrings.a(566417349)
                StrCreacionEncasillado += ResourceStrings.a(566419310)
                StrCreacionEncasillado += ResourceStrings.a(566417315)
                StrCreacionEncasillado += ResourceStrings.a(566417331)
                StrCreacionEncasillado += ResourceStrings.a(566416415)
                StrCreacionEncasillado += ResourceStrings.a(566419310)
                StrCreacionEncasillado += ResourceStrings.a(566416962)
                StrCreacionEncasillado += ResourceStrings.a(566416932)
                StrCreacionEncasillado += ResourceStrings.a(566419310)
                StrCreacionEncasillado += ResourceStrings.a(566417024)
                StrCreacionEncasillado += ResourceStrings.a(566417086)

                ' The update statement uses the typed column list and the header type in both
                ' cases. The non-1 form also carries the four cube identifiers.
                If TipoProcedimiento = 1 Then
                    StrCreacionEncasillado = StrCreacionEncasillado & ResourceStrings.a(566421841) & strUnidadesDigitadas & ResourceStrings.a(566421871) & TablaCotenasa & ResourceStrings.a(566421776) & ColumnasUpdateDatosEncasillados & ResourceStrings.a(566421796) & TipoColumnaEncabezado & ResourceStrings.a(566421821)
                Else
                    StrCreacionEncasillado = StrCreacionEncasillado & ResourceStrings.a(566421841) & strUnidadesDigitadas & ResourceStrings.a(566421964) & nombreLorvavex & ResourceStrings.a(566417239) & GetUnidadCubo & ResourceStrings.a(566417239) & Id_EntidadLorvavex & ResourceStrings.a(566417239) & FuenteEntidadLorvavex & ResourceStrings.a(566421981) & TablaCotenasa & ResourceStrings.a(566421776) & ColumnasUpdateDatosEncasillados & ResourceStrings.a(566421796) & TipoColumnaEncabezado & ResourceStrings.a(566421821)
                End If
                StrCreacionEncasillado += ResourceStrings.a(566419310)
                StrCreacionEncasillado += ResourceStrings.a(566422011)
                StrCreacionEncasillado += ResourceStrings.a(566421921)
                ' The table-column list is inserted here and again further down, so both
                ' statements list the same columns.
                StrCreacionEncasillado = StrCreacionEncasillado & ResourceStrings.a(566421582) & StrColumnasTablaEncasillado & ResourceStrings.a(566419310)
                StrCreacionEncasillado += ResourceStrings.a(566419310)
                StrCreacionEncasillado += ResourceStrings.a(566421602)
                StrCreacionEncasillado += ResourceStrings.a(566421513)
                StrCreacionEncasillado += ResourceStrings.a(566419310)
                ' The comparison built from the metadata comes first, followed by the comparison
                ' built from the header column loop.
                StrCreacionEncasillado = StrCreacionEncasillado & ResourceStrings.a(566421539) & TablaCotenasa & ResourceStrings.a(566421560) & StrComparacionColumnasEncasillado & ResourceStrings.a(566421707) & StrComparacionColumnasEncas & ResourceStrings.a(566419310)
                StrCreacionEncasillado += ResourceStrings.a(566421717)
                StrCreacionEncasillado += ResourceStrings.a(566421642)
                StrCreacionEncasillado += ResourceStrings.a(566421681)
                StrCreacionEncasillado += ResourceStrings.a(566422351)
                StrCreacionEncasillado += ResourceStrings.a(566422276)
                StrCreacionEncasillado += ResourceStrings.a(566422300)
                StrCreacionEncasillado += ResourceStrings.a(566421681)
                ' Columns and values come from lists built in step, so each value sits in the same
                ' position as its column, with the level id and login at the end.
                StrCreacionEncasillado = StrCreacionEncasillado & ResourceStrings.a(566422331) & TablaCotenasa & ResourceStrings.a(566422488) & StrColumnasFinalesEncasillado & ResourceStrings.a(566422502) & StrValoresEnc & ResourceStrings.a(566422445)
                StrCreacionEncasillado += ResourceStrings.a(566422459)
                StrCreacionEncasillado += ResourceStrings.a(566422128)
                StrCreacionEncasillado += ResourceStrings.a(566422276)
                StrCreacionEncasillado += ResourceStrings.a(566422062)
                StrCreacionEncasillado += ResourceStrings.a(566422214)
                StrCreacionEncasillado += ResourceStrings.a(566422260)
                StrCreacionEncasillado += ResourceStrings.a(566422877)
                StrCreacionEncasillado = StrCreacionEncasillado & ResourceStrings.a(566422798) & StrColumnasTablaEncasillado & ResourceStrings.a(566419310)
                StrCreacionEncasillado += ResourceStrings.a(566419310)
                StrCreacionEncasillado += ResourceStrings.a(566422822)
                StrCreacionEncasillado += ResourceStrings.a(566419310)
                StrCreacionEncasillado += ResourceStrings.a(566422842)
                StrCreacionEncasillado += ResourceStrings.a(566423015)
                StrCreacionEncasillado += ResourceStrings.a(566419310)

                ' The last update mirrors the earlier one. The non-1 form again adds name, unit,
                ' entity id and source.
                If TipoProcedimiento = 1 Then
                    StrCreacionEncasillado = StrCreacionEncasillado & ResourceStrings.a(566422935) & TablaCotenasa & ResourceStrings.a(566422953) & TablaCotenasa & ResourceStrings.a(566422971) & ColumnasUpdateDatosEncasillados & ResourceStrings.a(566422630) & TipoColumnaEncabezado & ResourceStrings.a(566421821)
                Else
                    StrCreacionEncasillado = StrCreacionEncasillado & ResourceStrings.a(566422935) & TablaCotenasa & ResourceStrings.a(566422953) & TablaCotenasa & ResourceStrings.a(566422648) & nombreLorvavex & ResourceStrings.a(566417239) & GetUnidadCubo & ResourceStrings.a(566417239) & Id_EntidadLorvavex & ResourceStrings.a(566417239) & FuenteEntidadLorvavex & ResourceStrings.a(566422549) & ColumnasUpdateDatosEncasillados & ResourceStrings.a(566422630) & TipoColumnaEncabezado & ResourceStrings.a(566421821)
                End If

                StrCreacionEncasillado += ResourceStrings.a(566422569)
                StrCreacionEncasillado += ResourceStrings.a(566419310)
                StrCreacionEncasillado += ResourceStrings.a(566422742)
                StrCreacionEncasillado += ResourceStrings.a(566419310)
                StrCreacionEncasillado += ResourceStrings.a(566417315)
                ' Only the Oracle path adds this extra segment before the closing part of the
                ' script.
                If TipoProcedimiento = 1 Then
                    StrCreacionEncasillado += ResourceStrings.a(566422702)
                End If
                StrCreacionEncasillado += ResourceStrings.a(566423370)
                ' The whole script runs in a single call on the system connection. If it fails,
                ' the update and report steps below do not run.
                LORVAVEX.EVRERA.DataAccess.SqlHelper.ExecuteNonQuery(StrCreacionEncasillado, LORVAVEX.EVRERA.[GLOBAL].CONFIG.SystemConnectionString)

                'CREAMOS LAS ACTUALIZACIONES
                If Existe_Novedad Then
                    ' Runs only when Existe_Novedad is set. It combines the batch-transfer
                    ' segments with the input column list taken from the header rows.
                    Dim StrCreacionEncasilladoUpdate As String = ResourceStrings.a(566423382)
                    StrCreacionEncasilladoUpdate += ResourceStrings.a(566423399) & strPasoDatosEncasilladoPorLote & ResourceStrings.a(566423409) & TablaCotenasa & ResourceStrings.a(566422488) & StrColumnasIngresoEncasillado & ResourceStrings.a(566422445)
                    StrCreacionEncasilladoUpdate += ResourceStrings.a(566423302)
                    LORVAVEX.EVRERA.DataAccess.SqlHelper.ExecuteNonQuery(StrCreacionEncasilladoUpdate, LORVAVEX.EVRERA.[GLOBAL].CONFIG.SystemConnectionString)
                End If

                'Reportes de errores
                Dim reportesAEjecutar As String = (ResourceStrings.a(566423321) & TablaCotenasa & ResourceStrings.a(566423524) & Id_Niv_Enc)
                ' Runs after every successful generation, whether or not Existe_Novedad is set,
                ' with the working table name and the level id.
                LORVAVEX.EVRERA.DataAccess.SqlHelper.ExecuteNonQuery(reportesAEjecutar, LORVAVEX.EVRERA.[GLOBAL].CONFIG.SystemConnectionString)
            End If
        Catch ex As Exception
            ' Shows the failing method's name and the message, then swallows the exception.
            ' Callers cannot tell a failed run from a successful one.
            MessageBox.Show(ResourceStrings.a(566423425) & ex.TargetSite.Name.Trim() & ResourceStrings.a(566423479) & ex.Message, ResourceStrings.a(566423485), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region
#Region " Métodos Privados "
    ''' <summary>
    ''' Non-Oracle loader. It opens a CLS_DATA on the stored connection string and fills dtExcel
    ''' from a query whose only variable part is NombreCubo. It shows a message and rethrows, so the
    ''' user sees both this message and GenerateScript's.
    ''' </summary>
    Private Sub CrearTablaDatosProcesados(ByVal NombreCubo As String)
        Try
            Dim ds As New CLS_DATA(_conexion_Tabla_Referencial)
            CType(ds, CLS_SQL_DATA).SetDataAdapter_(ResourceStrings.a(566418157) & NombreCubo & ResourceStrings.a(566418786))
            Me.dtExcel = New DataTable(ResourceStrings.a(566423113))
            CType(ds, CLS_SQL_DATA).DataAdapter.Fill(dtExcel)
        Catch ex As Exception
            MessageBox.Show(ResourceStrings.a(566423135) & ex.TargetSite.Name.Trim() & ResourceStrings.a(566423479) & ex.Message, ResourceStrings.a(566423485), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Returns True when dtExcel has at least one row matching the name. The filter is built in the
    ''' same way as the metadata lookup in GenerateScript.
    ''' </summary>
    Private Function isColumnLorvavex(ByVal Campo As String) As Boolean
        Try
            Dim DrConexion() As DataRow = dtExcel.Select(ResourceStrings.a(566418700) & Campo.Trim() & ResourceStrings.a(566418786), String.Empty, DataViewRowState.CurrentRows)
            If DrConexion.Length > 0 Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            ' After the message the function falls through without a Return. The VB function
            ' therefore returns False, and the column is treated as absent.
            MessageBox.Show(ResourceStrings.a(566423050) & ex.TargetSite.Name.Trim() & ResourceStrings.a(566423479) & ex.Message, ResourceStrings.a(566423485), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Oracle loader. The two arguments fill the query format's placeholders in order, and the
    ''' first table of the filled DataSet becomes dtExcel.
    ''' </summary>
    Private Sub CrearConexionOracle(ByVal Usuario As String, ByVal Contraseña As String)
        Dim conexionOracle As OracleConnection = Nothing
        Try
            conexionOracle = New OracleConnection(_conexion_Tabla_Referencial)
            conexionOracle.Open()
            ' The parameters named Usuario and Contraseña receive the type and source values from
            ' GenerateScript, and they fill the format in that order.
            Dim Cmd As OracleDataAdapter = New OracleDataAdapter(String.Format(ResourceStrings.a(566423088), Usuario, Contraseña), conexionOracle)
            Dim ds As DataSet = New DataSet
            Cmd.Fill(ds, ResourceStrings.a(566423113))
            Me.dtExcel = ds.Tables(0)
        Catch ex As Exception
            MessageBox.Show(ResourceStrings.a(566423135) & ex.TargetSite.Name.Trim() & ResourceStrings.a(566423479) & ex.Message, ResourceStrings.a(566423485), MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Rethrows after the message so that GenerateScript stops before building any
            ' statement.
            Throw
        Finally
            ' Finally closes the connection on both success and failure. The null check covers a
            ' constructor that threw before the connection was assigned.
            If conexionOracle IsNot Nothing Then conexionOracle.Close()
        End Try
    End Sub
#End Region
End Class
