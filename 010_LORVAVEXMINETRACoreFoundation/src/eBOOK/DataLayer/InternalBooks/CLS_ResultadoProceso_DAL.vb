' Reads and writes process-result records: a header row (execution key, process code, start and
' end dates, success flag, Data0 to Data9, ProjectId) and its detail rows (Data0 to Data19), which
' point back to their header through ResultadoProcesoId. Two families of overloads exist. Those
' without a connection-string argument use the instance ConnectionString and, for inserts and
' updates, hand field lists built by LlenarColumnas to Functions.InsertinBook/UpdateinBook under
' the book name. Those with a connection-string argument build SQL against the fixed
' RESULTADOPROCESO tables and act only when [GLOBAL].ConnectionExistsDbMinetra is SI. Rows come
' back through LLenarEntity and LlenarDetalle, and every public method rethrows failures as a new
' Exception whose message is prefixed with CRITICAL.
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.CLS_ENUMERATORS

Namespace eBOOK.DataLayer.InternalBooks

    Public Class CLS_ResultadoProceso_DAL
        ''' <summary>
        ''' Book key passed to CLS_MAESTRA to look up the header and detail table names, and to
        ''' Functions.InsertinBook/UpdateinBook; the book-based overloads depend on it matching a
        ''' defined book.
        ''' </summary>
        Public Const BookName As String = "ResultadoProcesos"

        ''' <summary>
        ''' Seeds ConnectionString from the global configuration only when a configuration exists
        ''' and its system connection string is non-empty; otherwise the property stays Nothing
        ''' until the caller sets it.
        ''' </summary>
        Public Sub New()
            If [GLOBAL].CONFIG IsNot Nothing AndAlso Not String.IsNullOrEmpty([GLOBAL].CONFIG.SystemConnectionString) Then
                Me.ConnectionString = [GLOBAL].CONFIG.SystemConnectionString
            End If
        End Sub

        ''' <summary>
        ''' Used by every overload that has no connection-string argument, including the CLS_MAESTRA
        ''' lookups, which get a copy of it per call.
        ''' </summary>
        Public Property ConnectionString As String

        ''' <summary>
        ''' The earliest date written; an earlier one (such as the Date default) stands for no date.
        ''' </summary>
        Private Shared ReadOnly MinimumDate As Date = New Date(1900, 1, 1)

        ''' <summary>
        ''' Doubles each single quote so the value can sit inside a quoted SQL literal, e.g. O'Brien
        ''' becomes O''Brien. Nothing stays Nothing, and String.Format renders a Nothing argument as
        ''' empty text, so a Nothing field ends up written as '' rather than NULL.
        ''' </summary>
        Private Shared Function SqlText(ByVal value As String) As String
            If value Is Nothing Then Return Nothing
            Return value.Replace("'", "''")
        End Function

        ''' <summary>
        ''' A date as a quoted yyyy-MM-dd literal, or NULL for a date before 1900-01-01 (such as
        ''' the Date default of a process still running), as LlenarColumnas leaves those out.
        ''' </summary>
        Private Shared Function SqlDate(ByVal value As Date) As String
            If value < MinimumDate Then Return "NULL"
            ' The yyyy-MM-dd format keeps only the day, so any time of day on the value is dropped
            ' from the literal.
            Return String.Format("'{0}'", Format(value, "yyyy-MM-dd"))
        End Function


#Region "Consultar"


        ''' <summary>
        ''' Looks up the header table for the book on each call and returns the row with that Id as
        ''' an entity, or Nothing when no row matches.
        ''' </summary>
        Public Function GetEntityObject(ByVal Id As Integer) As CLS_ResultadoProceso_Info
            Try
                Dim h_Name As String = (New CLS_MAESTRA() With {.ConnectionString = Me.ConnectionString}).GetHeaderTableName(BookName)
                Dim HeaderTableName As String = h_Name
                ' A missing or blank table name is raised here and reaches the caller as "CRITICAL
                ' La tabla de cabeceras...", via the catch below.
                If String.IsNullOrWhiteSpace(HeaderTableName) Then Throw New Exception(String.Format("La tabla de cabeceras para el libro '{0}' no ha sido definida o no existe.", BookName))

                ' The Id is an Integer, so it is formatted straight into the WHERE clause without
                ' quotes.
                Dim query As String = String.Format("SELECT * FROM [{0}] WHERE [{0}].Id = {1}", HeaderTableName, Id)
                Dim dt As DataTable = SqlHelper.ExecuteDatatable(query, Me.ConnectionString)

                If dt IsNot Nothing Then
                    ' Only the first row is mapped; any further rows with the same Id are ignored.
                    If dt.Rows.Count > 0 Then Return Me.LLenarEntity(dt.Rows(0))
                End If

                Return Nothing
            Catch ex As Exception
                ' Only the message survives: the new exception is built from ex.Message alone,
                ' with CRITICAL in front.
                Throw New Exception(String.Format("CRITICAL {0}", ex.Message))
            End Try
        End Function

        Public Function GetEntityObject(ByVal Id As Integer, ByVal ConnectionString As String) As CLS_ResultadoProceso_Info
            Try
                ' The overloads that take a ConnectionString skip the book table lookup and use
                ' the fixed RESULTADOPROCESO tables. They only query when
                ' [GLOBAL].ConnectionExistsDbMinetra is SI; otherwise this one returns Nothing.
                If [GLOBAL].ConnectionExistsDbMinetra = eBoolean.SI Then
                    Dim query As String = String.Format("SELECT * FROM [RESULTADOPROCESO] WHERE [RESULTADOPROCESO].Id = {0}", Id)
                    Dim dt As DataTable = SqlHelper.ExecuteDatatable(query, ConnectionString)

                    If dt IsNot Nothing Then
                        ' Mapped the same way as the book-based overload, so both return the same
                        ' entity shape for a RESULTADOPROCESO row.
                        If dt.Rows.Count > 0 Then Return Me.LLenarEntity(dt.Rows(0))
                    End If
                End If

                Return Nothing
            Catch ex As Exception
                Throw New Exception(String.Format("CRITICAL {0}", ex.Message))
            End Try
        End Function


        ''' <summary>
        ''' Se utiliza para indicar si ya se le dio ejecuciòn a un proceso con las mismas condiciones, lo cual significa que posiblemente ya generó resultado
        ''' </summary>
        ''' <param name="ExecutionKey"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetProcessResult(ByVal ExecutionKey As String) As DataTable

            Try


                ' This overload doesn't check the ConnectionExistsDbMinetra flag and queries the
                ' fixed RESULTADOPROCESO table through the instance ConnectionString; a blank or
                ' Nothing key skips the query and returns Nothing.
                If Not String.IsNullOrWhiteSpace(ExecutionKey) Then

                    Dim query As String = String.Format("SELECT * FROM [RESULTADOPROCESO] WHERE [RESULTADOPROCESO].ExecutionKey = '{0}'", SqlText(ExecutionKey))

                    Dim dt As DataTable = SqlHelper.ExecuteDatatable(query, Me.ConnectionString)
                    If dt IsNot Nothing Then
                        If dt.Rows.Count > 0 Then
                            ' The raw DataTable is returned only when it has rows; an empty result
                            ' gives Nothing, so callers test for Nothing rather than for zero
                            ' rows.
                            Return dt
                        End If
                    End If

                End If

                Return Nothing
            Catch ex As Exception
                Throw New Exception(String.Format("CRITICAL {0}", ex.Message))
            End Try

        End Function

        ''' <summary>
        ''' Se utiliza para indicar si ya se le dio ejecuciòn a un proceso con las mismas condiciones, lo cual significa que posiblemente ya generó resultado
        ''' </summary>
        ''' <param name="ExecutionKey"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetProcessResultAndDetails(ByVal ExecutionKey As String, ByVal NumberFieldsToDisplay As Integer) As List(Of CLS_ResultadoProceso_Info)

            Try

                ' The list is returned even when nothing matches, so this method gives an empty
                ' list, not Nothing, for a blank key or a key with no header rows.
                Dim dtReturn As New List(Of CLS_ResultadoProceso_Info)

                If Not String.IsNullOrWhiteSpace(ExecutionKey) Then

                    ' Headers are read from the fixed RESULTADOPROCESO table, but the detail table
                    ' name comes from the book definition; a blank name isn't checked here and
                    ' would make the detail query fail and be rethrown as CRITICAL.
                    Dim dt_name As String = (New CLS_MAESTRA() With {.ConnectionString = Me.ConnectionString}).GetDetailTableName(BookName)
                    Dim DetailTableName = dt_name
                    Dim query As String = String.Format("SELECT * FROM [RESULTADOPROCESO] WHERE [RESULTADOPROCESO].ExecutionKey = '{0}'", SqlText(ExecutionKey))

                    Dim dt As DataTable = SqlHelper.ExecuteDatatable(query, Me.ConnectionString)
                    If dt IsNot Nothing Then
                        If dt.Rows.Count > 0 Then

                            Dim columsNameString As String = String.Empty

                            ' Despite the parameter name, the TOP clause caps detail rows per
                            ' header: 5 gives "SELECT TOP 5 * FROM ...", while 0 or a negative
                            ' value leaves the prefix empty and every detail row is read.
                            If NumberFieldsToDisplay > 0 Then
                                columsNameString = String.Format("TOP {0}", NumberFieldsToDisplay)
                            End If

                            For Each row As DataRow In dt.Rows

                                Dim entity = Me.LLenarEntity(row)

                                ' One detail query runs per header row, so a key matching three
                                ' headers issues four queries in all.
                                Dim queryDetail As String = String.Format("SELECT {0} * FROM [{1}] WHERE [{1}].ResultadoProcesoId = {2}", columsNameString, DetailTableName, entity.Id)

                                Dim dsRelations = SqlHelper.ExecuteDatatable(queryDetail, Me.ConnectionString)

                                If dsRelations IsNot Nothing AndAlso dsRelations.Rows.Count > 0 Then
                                    For Each row2 As DataRow In dsRelations.Rows
                                        entity.FieldsRelations.Add(Me.LlenarDetalle(row2))
                                    Next
                                End If

                                ' Each header is added even when it has no detail rows, in which
                                ' case its FieldsRelations is left as the entity created it.
                                dtReturn.Add(entity)
                            Next

                        End If

                    End If


                End If

                Return dtReturn
            Catch ex As Exception
                Throw New Exception(String.Format("CRITICAL {0}", ex.Message))
            End Try

        End Function

        Public Function GetProcessResultAndDetails(ByVal ExecutionKey As String, ByVal NumberFieldsToDisplay As Integer, ByVal ConnectionString As String) As List(Of CLS_ResultadoProceso_Info)

            Try
                Dim dtReturn As New List(Of CLS_ResultadoProceso_Info)

                ' Same flow as the overload above, but against the fixed RESULTADOPROCESO and
                ' RESULTADOPROCESODETALLE tables and the given connection string; with the flag
                ' not SI it returns the empty list.
                If [GLOBAL].ConnectionExistsDbMinetra = eBoolean.SI Then

                    If Not String.IsNullOrWhiteSpace(ExecutionKey) Then

                        Dim query As String = String.Format("SELECT * FROM [RESULTADOPROCESO] WHERE [RESULTADOPROCESO].ExecutionKey = '{0}'", SqlText(ExecutionKey))

                        Dim dt As DataTable = SqlHelper.ExecuteDatatable(query, ConnectionString)
                        If dt IsNot Nothing Then
                            If dt.Rows.Count > 0 Then

                                Dim columsNameString As String = String.Empty

                                If NumberFieldsToDisplay > 0 Then
                                    columsNameString = String.Format("TOP {0}", NumberFieldsToDisplay)
                                End If

                                For Each row As DataRow In dt.Rows

                                    Dim entity = Me.LLenarEntity(row)

                                    ' The TOP prefix from NumberFieldsToDisplay limits detail rows
                                    ' per header exactly as in the book-based overload.
                                    Dim queryDetail As String = String.Format("SELECT {0} * FROM [RESULTADOPROCESODETALLE] WHERE [RESULTADOPROCESODETALLE].ResultadoProcesoId = {1}", columsNameString, entity.Id)

                                    Dim dsRelations = SqlHelper.ExecuteDatatable(queryDetail, ConnectionString)

                                    If dsRelations IsNot Nothing AndAlso dsRelations.Rows.Count > 0 Then
                                        For Each row2 As DataRow In dsRelations.Rows
                                            entity.FieldsRelations.Add(Me.LlenarDetalle(row2))
                                        Next
                                    End If

                                    dtReturn.Add(entity)
                                Next

                            End If

                        End If


                    End If

                End If

                Return dtReturn
            Catch ex As Exception
                Throw New Exception(String.Format("CRITICAL {0}", ex.Message))
            End Try

        End Function


        ''' <summary>
        ''' Se utiliza para indicar si ya se le dio ejecuciòn a un proceso con las mismas condiciones, lo cual significa que posiblemente ya generó resultado
        ''' </summary>
        ''' <param name="ExecutionKey"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetProcessResult(ByVal ExecutionKey As String, ByVal ConnectionString As String) As DataTable

            Try

                If [GLOBAL].ConnectionExistsDbMinetra = eBoolean.SI Then

                    ' The key isn't screened for blank here: Nothing becomes '' in the query, so a
                    ' Nothing key matches headers whose ExecutionKey is empty.
                    Dim query As String = String.Format("SELECT * FROM [RESULTADOPROCESO] WHERE [RESULTADOPROCESO].ExecutionKey = '{0}'", SqlText(ExecutionKey))

                    Dim dt As DataTable = SqlHelper.ExecuteDatatable(query, ConnectionString)
                    If dt IsNot Nothing Then
                        If dt.Rows.Count > 0 Then
                            Return dt
                        End If
                    End If
                End If

                Return Nothing
            Catch ex As Exception
                Throw New Exception(String.Format("CRITICAL {0}", ex.Message))
            End Try

        End Function


        ''' <summary>
        ''' Se utiliza para indicar si ya se le dio ejecuciòn a un proceso con las mismas condiciones, lo cual significa que posiblemente ya generó resultado
        ''' </summary>
        ''' <param name="ExecutionKey"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetProcessResult(ByVal ExecutionKey As String, ByVal ProjectId As Integer, ByVal ConnectionString As String) As DataTable

            Try

                ' Both the flag and a non-blank key are required; the extra ProjectId condition
                ' narrows the match to one project's executions of the same key.
                If [GLOBAL].ConnectionExistsDbMinetra = eBoolean.SI AndAlso Not String.IsNullOrWhiteSpace(ExecutionKey) Then

                    Dim query As String = String.Format("SELECT * FROM [RESULTADOPROCESO] WHERE [RESULTADOPROCESO].ExecutionKey = '{0}' AND [ProjectId] = {1}", SqlText(ExecutionKey), ProjectId)

                    Dim dt As DataTable = SqlHelper.ExecuteDatatable(query, ConnectionString)
                    If dt IsNot Nothing Then
                        If dt.Rows.Count > 0 Then
                            Return dt
                        End If
                    End If
                End If

                Return Nothing
            Catch ex As Exception
                Throw New Exception(String.Format("CRITICAL {0}", ex.Message))
            End Try

        End Function

        Private Function LLenarEntity(ByVal row As DataRow) As CLS_ResultadoProceso_Info
            Try
                ' Maps a header row onto a new entity. Each DBNull column leaves the property at
                ' its default. Every column named below except Caption must exist in the row,
                ' because the DataRow indexer throws on an unknown column name; Caption alone is
                ' checked with Columns.Contains first, so result sets without it still map.
                If row Is Nothing Then Return Nothing

                Dim ent As New CLS_ResultadoProceso_Info

                With ent

                    If Not IsDBNull(row("Id")) Then .Id = row("Id")
                    If Not IsDBNull(row("ExecutionKey")) Then .ExecutionKey = row("ExecutionKey")
                    If Not IsDBNull(row("ProcessCode")) Then .ProcessCode = row("ProcessCode")
                    If Not IsDBNull(row("StartDate")) Then .StartDate = row("StartDate")
                    If Not IsDBNull(row("EndDate")) Then .EndDate = row("EndDate")
                    If row.Table.Columns.Contains("Caption") AndAlso Not IsDBNull(row("Caption")) Then .Caption = row("Caption")
                    If Not IsDBNull(row("Description")) Then .Description = row("Description")
                    If Not IsDBNull(row("SuccessExecution")) Then .SuccessExecution = row("SuccessExecution")
                    If Not IsDBNull(row("AttachedFiles")) Then .AttachedFiles = row("AttachedFiles")
                    If Not IsDBNull(row("Data0")) Then .Data0 = row("Data0")
                    If Not IsDBNull(row("Data1")) Then .Data1 = row("Data1")
                    If Not IsDBNull(row("Data2")) Then .Data2 = row("Data2")
                    If Not IsDBNull(row("Data3")) Then .Data3 = row("Data3")
                    If Not IsDBNull(row("Data4")) Then .Data4 = row("Data4")
                    If Not IsDBNull(row("Data5")) Then .Data5 = row("Data5")
                    If Not IsDBNull(row("Data6")) Then .Data6 = row("Data6")
                    If Not IsDBNull(row("Data7")) Then .Data7 = row("Data7")
                    If Not IsDBNull(row("Data8")) Then .Data8 = row("Data8")
                    If Not IsDBNull(row("Data9")) Then .Data9 = row("Data9")
                    If Not IsDBNull(row("ProjectId")) Then .ProjectId = row("ProjectId")

                End With

                Return ent
            Catch ex As Exception
                ' A failure here is wrapped twice by the callers, e.g. a missing column reaches
                ' them as "CRITICAL CRITICAL ... AL LLENAR CAMPOS DE ENTIDAD
                ' CLS_ResultadoProceso_Info".
                Throw New Exception(String.Format("CRITICAL {0} AL LLENAR CAMPOS DE ENTIDAD CLS_ResultadoProceso_Info", ex.Message))
            End Try
        End Function
#End Region


#Region "Insertar"

        Public Function Insert(ByVal EntityObject As CLS_ResultadoProceso_Info) As Integer
            Try

                ' A Nothing entity is reported as "CRITICAL LA ENTIDAD ENVIADA NO EXISTE", after
                ' the catch writes it to the console.
                If EntityObject Is Nothing Then Throw New Exception("LA ENTIDAD ENVIADA NO EXISTE")

                ' Header fields and one field list per detail item are handed over together; the
                ' Integer returned is whatever Functions.InsertinBook returns for this book.
                Return Functions.InsertinBook(BookName, Me.LlenarColumnas(EntityObject), Me.LlenarColumnas(EntityObject.FieldsRelations), Me.ConnectionString)

            Catch ex As Exception
                Dim msgError = String.Format("CRITICAL {0}", ex.Message)
                Console.WriteLine(msgError)
                Throw New Exception(msgError)
            End Try
        End Function

        Public Function Insert(ByVal EntityObject As CLS_ResultadoProceso_Info, ByVal ConnectionString As String) As Integer
            Try

                If [GLOBAL].ConnectionExistsDbMinetra = eBoolean.SI AndAlso EntityObject IsNot Nothing Then

                    ' Everything goes to the server as one batch: the header INSERT, then its new Id
                    ' (SCOPE_IDENTITY()), then at most one multi-row INSERT for the details, which
                    ' carry that Id in ResultadoProcesoId, the link the reads follow. Nothing
                    ' runs until ExecuteNonQuery, and the detail INSERT is only appended when
                    ' FieldsRelations has at least one item.
                    Dim query As New System.Text.StringBuilder("INSERT INTO [RESULTADOPROCESO] ")
                    query.AppendLine()
                    query.AppendLine("([fecha_insercion],[usuario_insercion],[ExecutionKey],[ProcessCode],[Caption],[Description],[AttachedFiles],[Data0],[Data1],[Data2],[Data3],[Data4],[Data5],[Data6],[Data7],[Data8],[Data9],[StartDate],[EndDate],[SuccessExecution],[ProjectId])")
                    ' Text placeholders are wrapped in quotes in the format string, while the two
                    ' dates are not, because SqlDate supplies either its own quotes or NULL;
                    ' SuccessExecution is written as 1 or 0 and ProjectId as a bare number. The
                    ' inserting user's initials go into usuario_insercion.
                    query.AppendFormat("VALUES (getdate(),'{0}','{1}','{2}','{3}','{4}','{5}','{6}','{7}','{8}','{9}','{10}','{11}','{12}','{13}','{14}','{15}',{16},{17},{18},{19})", SqlText([GLOBAL].gUsuario.Iniciales), SqlText(EntityObject.ExecutionKey), SqlText(EntityObject.ProcessCode), SqlText(EntityObject.Caption), SqlText(EntityObject.Description), SqlText(EntityObject.AttachedFiles), SqlText(EntityObject.Data0), SqlText(EntityObject.Data1), SqlText(EntityObject.Data2), SqlText(EntityObject.Data3), SqlText(EntityObject.Data4), SqlText(EntityObject.Data5), SqlText(EntityObject.Data6), SqlText(EntityObject.Data7), SqlText(EntityObject.Data8), SqlText(EntityObject.Data9), SqlDate(EntityObject.StartDate), SqlDate(EntityObject.EndDate), If(EntityObject.SuccessExecution, 1, 0), EntityObject.ProjectId)
                    query.AppendLine()


                    query.AppendLine("DECLARE @ResultadoProcesoId INT = SCOPE_IDENTITY();")

                    '''''' OBTENER EL CODIGO DE INSERCION ''''''

                    query.AppendLine("--- DETALLES ---")

                    If EntityObject.FieldsRelations IsNot Nothing AndAlso EntityObject.FieldsRelations.Count > 0 Then

                        Dim queryDet As New System.Text.StringBuilder

                        Dim foundNeedSeparator As Boolean = False

                        ' All detail items go into this single multi-row INSERT, each tuple using
                        ' @ResultadoProcesoId from the header insert earlier in the same batch.
                        queryDet.AppendFormat("INSERT INTO [RESULTADOPROCESODETALLE] ([ResultadoProcesoId],[fecha_insercion],[usuario_insercion],[ExecutionKey],[Data0],[Data1],[Data2],[Data3],[Data4],[Data5],[Data6],[Data7],[Data8],[Data9],[Data10],[Data11],[Data12],[Data13],[Data14],[Data15],[Data16],[Data17],[Data18],[Data19]) VALUES ")

                        For Each item In EntityObject.FieldsRelations

                            ' The flag puts a comma before every tuple but the first, so three
                            ' items give "(...),(...),(...)" followed by the closing semicolon.
                            If foundNeedSeparator Then
                                queryDet.Append(",")
                            End If
                            ' Each detail's ExecutionKey comes from its own DetExecutionKey, not
                            ' from the header's ExecutionKey.
                            queryDet.AppendFormat("(@ResultadoProcesoId,getdate(),'{0}','{1}','{2}','{3}','{4}','{5}','{6}','{7}','{8}','{9}','{10}','{11}','{12}','{13}','{14}','{15}','{16}','{17}','{18}','{19}','{20}','{21}')",
                                                    SqlText([GLOBAL].gUsuario.Iniciales), SqlText(item.DetExecutionKey), SqlText(item.DetData0), SqlText(item.DetData1), SqlText(item.DetData2), SqlText(item.DetData3), SqlText(item.DetData4), SqlText(item.DetData5), SqlText(item.DetData6), SqlText(item.DetData7),
                                                    SqlText(item.DetData8), SqlText(item.DetData9), SqlText(item.DetData10), SqlText(item.DetData11), SqlText(item.DetData12), SqlText(item.DetData13), SqlText(item.DetData14), SqlText(item.DetData15), SqlText(item.DetData16), SqlText(item.DetData17), SqlText(item.DetData18), SqlText(item.DetData19))

                            foundNeedSeparator = True

                        Next
                        queryDet.Append(";"c)
                        query.AppendLine(queryDet.ToString())
                    End If

                    ' This final SELECT makes the new header Id the first column of the last
                    ' result, which ExecuteScalar reads back.
                    query.AppendLine("SELECT @ResultadoProcesoId;")


                    ' The value returned is the new header's Id, selected at the end of the batch.
                    Dim id = CInt(SqlHelper.ExecuteScalar(query.ToString(), ConnectionString))

                    Return id

                End If

                ' Reached when the flag isn't SI as well as when the entity is Nothing, so both
                ' cases report the same "LA ENTIDAD ENVIADA NO EXISTE" message.
                Throw New Exception("LA ENTIDAD ENVIADA NO EXISTE")

            Catch ex As Exception
                Dim msgError = String.Format("CRITICAL {0}", ex.Message)
                Console.WriteLine(msgError)
                Throw New Exception(msgError)
            End Try
        End Function

        ''' <summary>
        ''' Turns a header entity into named field values tagged with a field type (Clave for
        ''' ExecutionKey and ProcessCode, Fecha, Texto, SiNo, Numero), used by both Insert and
        ''' Update on the book path. FieldsRelations isn't included; details go through the list
        ''' overload below.
        ''' </summary>
        Private Function LlenarColumnas(ByVal EntityObject As CLS_ResultadoProceso_Info) As List(Of CLS_FieldValues)
            Try
                Dim campos As New List(Of CLS_FieldValues)

                With EntityObject
                    campos.Add(New CLS_FieldValues("ExecutionKey", EntityObject.ExecutionKey, ModEnums.FieldType.Clave))
                    campos.Add(New CLS_FieldValues("ProcessCode", EntityObject.ProcessCode, ModEnums.FieldType.Clave))
                    '' FECHA INICIAL Y FINAL PARA EL LIBRO DE ResultadoProceso
                    If EntityObject.StartDate >= MinimumDate Then
                        ' Only dates on or after MinimumDate are added, so an unset date is simply
                        ' absent from the list rather than sent as a value.
                        campos.Add(New CLS_FieldValues("StartDate", EntityObject.StartDate, ModEnums.FieldType.Fecha))
                    End If
                    If EntityObject.EndDate >= MinimumDate Then
                        campos.Add(New CLS_FieldValues("EndDate", EntityObject.EndDate, ModEnums.FieldType.Fecha))
                    End If
                    campos.Add(New CLS_FieldValues("Caption", EntityObject.Caption, ModEnums.FieldType.Texto))
                    campos.Add(New CLS_FieldValues("Description", EntityObject.Description, ModEnums.FieldType.Texto))
                    campos.Add(New CLS_FieldValues("SuccessExecution", EntityObject.SuccessExecution, ModEnums.FieldType.SiNo))
                    campos.Add(New CLS_FieldValues("AttachedFiles", EntityObject.AttachedFiles, ModEnums.FieldType.Texto))
                    campos.Add(New CLS_FieldValues("Data0", EntityObject.Data0, ModEnums.FieldType.Texto))
                    campos.Add(New CLS_FieldValues("Data1", EntityObject.Data1, ModEnums.FieldType.Texto))
                    campos.Add(New CLS_FieldValues("Data2", EntityObject.Data2, ModEnums.FieldType.Texto))
                    campos.Add(New CLS_FieldValues("Data3", EntityObject.Data3, ModEnums.FieldType.Texto))
                    campos.Add(New CLS_FieldValues("Data4", EntityObject.Data4, ModEnums.FieldType.Texto))
                    campos.Add(New CLS_FieldValues("Data5", EntityObject.Data5, ModEnums.FieldType.Texto))
                    campos.Add(New CLS_FieldValues("Data6", EntityObject.Data6, ModEnums.FieldType.Texto))
                    campos.Add(New CLS_FieldValues("Data7", EntityObject.Data7, ModEnums.FieldType.Texto))
                    campos.Add(New CLS_FieldValues("Data8", EntityObject.Data8, ModEnums.FieldType.Texto))
                    campos.Add(New CLS_FieldValues("Data9", EntityObject.Data9, ModEnums.FieldType.Texto))
                    campos.Add(New CLS_FieldValues("ProjectId", EntityObject.ProjectId, ModEnums.FieldType.Numero))

                End With

                Return campos
            Catch ex As Exception
                Throw New Exception(String.Format("CRITICAL {0}", ex.Message))
            End Try
        End Function
        ''' <summary>
        ''' Builds one field list per detail item, in the list's order, for the book-based Insert
        ''' and Update.
        ''' </summary>
        Private Function LlenarColumnas(ByVal ListaCampos As List(Of CLS_ResultadoProceso_Info.CLS_FieldRelation_Info)) As List(Of List(Of CLS_FieldValues))
            Try

                Dim campos As New List(Of List(Of CLS_FieldValues))

                ' Nothing or an empty list yields an empty outer list, never Nothing, so
                ' InsertinBook and UpdateinBook always receive a list.
                If ListaCampos IsNot Nothing AndAlso ListaCampos.Count > 0 Then

                    campos = New List(Of List(Of CLS_FieldValues))

                    For Each row In ListaCampos

                        campos.Add(Me.LlenarColumnas(row))

                    Next

                End If

                Return campos

            Catch ex As Exception
                Throw New Exception(String.Format("CRITICAL {0}", ex.Message))
            End Try
        End Function

        ''' <summary>
        ''' Maps one detail item onto columns ExecutionKey and Data0 to Data19; ResultadoProcesoId
        ''' isn't among them, so linking the detail to its header is left to
        ''' Functions.InsertinBook/UpdateinBook.
        ''' </summary>
        Private Function LlenarColumnas(ByVal EntityObject As CLS_ResultadoProceso_Info.CLS_FieldRelation_Info) As List(Of CLS_FieldValues)
            Try
                Dim campos As New List(Of CLS_FieldValues)

                With EntityObject
                    ' The Det prefix is dropped here: DetExecutionKey is sent as ExecutionKey and
                    ' DetDataN as DataN, matching the column names LlenarDetalle reads back.
                    campos.Add(New CLS_FieldValues("ExecutionKey", EntityObject.DetExecutionKey, ModEnums.FieldType.Clave))
                    campos.Add(New CLS_FieldValues("Data0", EntityObject.DetData0, ModEnums.FieldType.Texto))
                    campos.Add(New CLS_FieldValues("Data1", EntityObject.DetData1, ModEnums.FieldType.Texto))
                    campos.Add(New CLS_FieldValues("Data2", EntityObject.DetData2, ModEnums.FieldType.Texto))
                    campos.Add(New CLS_FieldValues("Data3", EntityObject.DetData3, ModEnums.FieldType.Texto))
                    campos.Add(New CLS_FieldValues("Data4", EntityObject.DetData4, ModEnums.FieldType.Texto))
                    campos.Add(New CLS_FieldValues("Data5", EntityObject.DetData5, ModEnums.FieldType.Texto))
                    campos.Add(New CLS_FieldValues("Data6", EntityObject.DetData6, ModEnums.FieldType.Texto))
                    campos.Add(New CLS_FieldValues("Data7", EntityObject.DetData7, ModEnums.FieldType.Texto))
                    campos.Add(New CLS_FieldValues("Data8", EntityObject.DetData8, ModEnums.FieldType.Texto))
                    campos.Add(New CLS_FieldValues("Data9", EntityObject.DetData9, ModEnums.FieldType.Texto))
                    campos.Add(New CLS_FieldValues("Data10", EntityObject.DetData10, ModEnums.FieldType.Texto))
                    campos.Add(New CLS_FieldValues("Data11", EntityObject.DetData11, ModEnums.FieldType.Texto))
                    campos.Add(New CLS_FieldValues("Data12", EntityObject.DetData12, ModEnums.FieldType.Texto))
                    campos.Add(New CLS_FieldValues("Data13", EntityObject.DetData13, ModEnums.FieldType.Texto))
                    campos.Add(New CLS_FieldValues("Data14", EntityObject.DetData14, ModEnums.FieldType.Texto))
                    campos.Add(New CLS_FieldValues("Data15", EntityObject.DetData15, ModEnums.FieldType.Texto))
                    campos.Add(New CLS_FieldValues("Data16", EntityObject.DetData16, ModEnums.FieldType.Texto))
                    campos.Add(New CLS_FieldValues("Data17", EntityObject.DetData17, ModEnums.FieldType.Texto))
                    campos.Add(New CLS_FieldValues("Data18", EntityObject.DetData18, ModEnums.FieldType.Texto))
                    campos.Add(New CLS_FieldValues("Data19", EntityObject.DetData19, ModEnums.FieldType.Texto))
                End With

                Return campos
            Catch ex As Exception
                Throw New Exception(String.Format("CRITICAL {0}", ex.Message))
            End Try
        End Function

        ''' <summary>
        ''' Maps a detail row onto a detail entity. All columns named below must exist in the row,
        ''' and DBNull leaves the property at its default.
        ''' </summary>
        Private Function LlenarDetalle(ByVal row As DataRow) As CLS_ResultadoProceso_Info.CLS_FieldRelation_Info
            Try
                If row Is Nothing Then Return Nothing

                Dim ent As New CLS_ResultadoProceso_Info.CLS_FieldRelation_Info

                With ent

                    If Not IsDBNull(row("Id")) Then .Id = row("Id")
                    ' Text columns are converted with ToString, so non-text column values arrive
                    ' as their string form; Id is assigned without conversion, and
                    ' ResultadoProcesoId isn't read back.
                    If Not IsDBNull(row("ExecutionKey")) Then .DetExecutionKey = row("ExecutionKey").ToString
                    If Not IsDBNull(row("Data0")) Then .DetData0 = row("Data0").ToString
                    If Not IsDBNull(row("Data1")) Then .DetData1 = row("Data1").ToString
                    If Not IsDBNull(row("Data2")) Then .DetData2 = row("Data2").ToString
                    If Not IsDBNull(row("Data3")) Then .DetData3 = row("Data3").ToString
                    If Not IsDBNull(row("Data4")) Then .DetData4 = row("Data4").ToString
                    If Not IsDBNull(row("Data5")) Then .DetData5 = row("Data5").ToString
                    If Not IsDBNull(row("Data6")) Then .DetData6 = row("Data6").ToString
                    If Not IsDBNull(row("Data7")) Then .DetData7 = row("Data7").ToString
                    If Not IsDBNull(row("Data8")) Then .DetData8 = row("Data8").ToString
                    If Not IsDBNull(row("Data9")) Then .DetData9 = row("Data9").ToString
                    If Not IsDBNull(row("Data10")) Then .DetData10 = row("Data10").ToString
                    If Not IsDBNull(row("Data11")) Then .DetData11 = row("Data11").ToString
                    If Not IsDBNull(row("Data12")) Then .DetData12 = row("Data12").ToString
                    If Not IsDBNull(row("Data13")) Then .DetData13 = row("Data13").ToString
                    If Not IsDBNull(row("Data14")) Then .DetData14 = row("Data14").ToString
                    If Not IsDBNull(row("Data15")) Then .DetData15 = row("Data15").ToString
                    If Not IsDBNull(row("Data16")) Then .DetData16 = row("Data16").ToString
                    If Not IsDBNull(row("Data17")) Then .DetData17 = row("Data17").ToString
                    If Not IsDBNull(row("Data18")) Then .DetData18 = row("Data18").ToString
                    If Not IsDBNull(row("Data19")) Then .DetData19 = row("Data19").ToString

                End With

                Return ent
            Catch ex As Exception
                Throw New Exception(String.Format("CRITICAL {0} AL LLENAR CAMPOS DE ENTIDAD CLS_ResultadoProceso_Info.CLS_FieldRelation_Info", ex.Message))
            End Try
        End Function

#End Region


#Region "Actualizar"

        ''' <summary>
        ''' Updates the header with the given Id through the book path, passing the same field lists
        ''' Insert builds, detail lists included.
        ''' </summary>
        Public Function Update(ByVal EntityObject As CLS_ResultadoProceso_Info) As Integer
            Try

                If EntityObject IsNot Nothing Then
                    ' EntityObject.Id selects the row to update; the Integer returned is whatever
                    ' Functions.UpdateinBook returns.
                    Return Functions.UpdateinBook(BookName, Me.LlenarColumnas(EntityObject), Me.LlenarColumnas(EntityObject.FieldsRelations), EntityObject.Id, Me.ConnectionString)
                End If

                ' Reached only for a Nothing entity; the catch below logs it to the console and
                ' rethrows it with the CRITICAL prefix.
                Throw New Exception("LA ENTIDAD ENVIADA NO EXISTE")

            Catch ex As Exception
                Dim msgError = String.Format("CRITICAL {0}", ex.Message)
                Console.WriteLine(msgError)
                Throw New Exception(msgError)
            End Try
        End Function

        ''' <summary>
        ''' Rewrites every header column of the row with the entity's Id in one UPDATE. Detail rows
        ''' in RESULTADOPROCESODETALLE aren't touched, so FieldsRelations changes are not saved by
        ''' this overload.
        ''' </summary>
        Public Function Update(ByVal EntityObject As CLS_ResultadoProceso_Info, ByVal ConnectionString As String) As Integer
            Try

                If [GLOBAL].ConnectionExistsDbMinetra = eBoolean.SI AndAlso EntityObject IsNot Nothing Then

                    Dim query As New System.Text.StringBuilder("UPDATE [RESULTADOPROCESO] SET ")
                    query.AppendLine()
                    ' Every column is set, so a Nothing text property overwrites the stored value
                    ' with '' and an unset date writes NULL through SqlDate. The updating user's
                    ' initials go into usuario_actualizacion, and fecha_actualizacion is set to
                    ' the server's getdate().
                    query.AppendFormat("[ExecutionKey] = '{0}',[ProcessCode] = '{1}',[Caption] = '{2}',[Description] = '{3}',[AttachedFiles] = '{4}',[Data0] = '{5}',[Data1] = '{6}',[Data2] = '{7}',[Data3] = '{8}',[Data4] = '{9}',[Data5] = '{10}',[Data6] = '{11}',[Data7] = '{12}',[Data8] = '{13}',[Data9] = '{14}',[StartDate] = {15},[EndDate] = {16},[SuccessExecution] = {17},[ProjectId] = {18},[usuario_actualizacion] = '{19}',[fecha_actualizacion] = getdate()", SqlText(EntityObject.ExecutionKey), SqlText(EntityObject.ProcessCode), SqlText(EntityObject.Caption), SqlText(EntityObject.Description), SqlText(EntityObject.AttachedFiles), SqlText(EntityObject.Data0), SqlText(EntityObject.Data1), SqlText(EntityObject.Data2), SqlText(EntityObject.Data3), SqlText(EntityObject.Data4), SqlText(EntityObject.Data5), SqlText(EntityObject.Data6), SqlText(EntityObject.Data7), SqlText(EntityObject.Data8), SqlText(EntityObject.Data9), SqlDate(EntityObject.StartDate), SqlDate(EntityObject.EndDate), If(EntityObject.SuccessExecution, 1, 0), EntityObject.ProjectId, SqlText([GLOBAL].gUsuario.Iniciales))
                    ' An Id matching no row still runs without error; the WHERE clause simply
                    ' selects nothing.
                    query.AppendFormat(" WHERE [Id] = {0}", EntityObject.Id)

                    ' The value returned to the caller is whatever SqlHelper.ExecuteNonQuery
                    ' returns for this statement, not an entity Id.
                    Dim id = SqlHelper.ExecuteNonQuery(query.ToString(), ConnectionString)

                    Return id

                End If

                Throw New Exception("LA ENTIDAD ENVIADA NO EXISTE")

            Catch ex As Exception
                Dim msgError = String.Format("CRITICAL {0}", ex.Message)
                Console.WriteLine(msgError)
                Throw New Exception(msgError)
            End Try
        End Function

#End Region

    End Class

End Namespace
