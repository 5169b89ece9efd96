' Reads and writes notification definitions in a SQL Server database through two sets of
' overloads. The overloads with no connection argument, or with a CLS_SqlCommandWithTransaction,
' resolve the physical table for BookName through CLS_MAESTRA, or hand a field list from
' EntityToListFields to Functions.InsertinBook and UpdateinBook, using the ConnectionString the
' constructor copies from the global configuration. Most overloads that take a connection string
' or a SqlTransaction run only while PROCNASA.GLOBAL.ConnectionExistsDbMinetra is True and build
' their SQL text themselves, passing text values through SqlText. Insert, Update and
' DeleteDbMinetra among them derive a company code from the current user's Iniciales.
' Single-record reads map their row through GetEntityHeader, and each method with a Try block
' rethrows failures as a new Exception whose message prefixes the original one.
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.EVRERA.DataAccess
Imports System.Data.SqlClient

Namespace eBOOK.DataLayer.InternalBooks
    Public Class CLS_Notificacion_DAL
        ''' <summary>
        ''' Serves as the key passed to CLS_MAESTRA.GetHeaderTableName and to Functions.InsertinBook
        ''' and UpdateinBook, and directly as a table name in the GetId and GetAllNotificacion
        ''' overloads that take a connection string or transaction; the remaining direct-SQL
        ''' overloads name ciNotificaciones instead.
        ''' </summary>
        Public Const BookName As String = "Notificaciones"

        ''' <summary>
        ''' Leaves ConnectionString as Nothing when the global configuration is missing or its
        ''' system connection string is empty, so a caller must then set the property before using
        ''' the overloads that rely on Me.ConnectionString.
        ''' </summary>
        Public Sub New()
            If PROCNASA.GLOBAL.CONFIG IsNot Nothing Then
                If Not String.IsNullOrEmpty(PROCNASA.GLOBAL.CONFIG.SystemConnectionString) Then
                    Me.ConnectionString = PROCNASA.GLOBAL.CONFIG.SystemConnectionString
                End If
            End If
        End Sub

        ''' <summary>
        ''' Read only by overloads without a connection parameter; the overloads that receive a
        ''' ConnectionString argument shadow this property with their parameter.
        ''' </summary>
        Property ConnectionString As String

        ''' <summary>
        ''' Doubles every single quote so a value can sit inside a quoted T-SQL literal, e.g. O'Neil
        ''' becomes O''Neil. Nothing stays Nothing, which String.Format renders as an empty string,
        ''' so a missing value is written as ''. Numeric values are formatted without it.
        ''' </summary>
        Private Shared Function SqlText(Value As String) As String
            If Value Is Nothing Then Return Nothing
            Return Value.Replace("'", "''")
        End Function

        ''' <summary>
        ''' Looks up the record by its integer id in the header table registered for BookName. The
        ''' id column name is formed by appending _Id to that table name, so a table T is queried on
        ''' T_Id. Returns Nothing when no row matches and maps only the first row if several do. The
        ''' unknown-book exception is raised inside the Try, so it is rewrapped with the generic
        ''' prefix.
        ''' </summary>
        Public Function GetEntityObject(Id As Integer) As CLS_Notificacion_Info
            Try
                Dim HeaderTableName As String
                HeaderTableName = (New CLS_MAESTRA With {.ConnectionString = ConnectionString}).GetHeaderTableName(BookName)
                If String.IsNullOrWhiteSpace(HeaderTableName) Then Throw New Exception(String.Format("No existe el libro {0} en el sistema", BookName))
                Dim dt As DataTable
                dt = SqlHelper.ExecuteDatatable(String.Format("SELECT * FROM {0} WHERE {0}_Id = {1}", HeaderTableName, Id), Me.ConnectionString)

                If dt IsNot Nothing Then
                    If dt.Rows.Count > 0 Then
                        Return GetEntityHeader(dt.Rows(0))
                    End If
                End If

                Return Nothing
            Catch ex As Exception
                Throw New Exception(String.Format("Error al obtener el objeto de la entidad... {0}", ex.Message))
            End Try
        End Function

        ''' <summary>
        ''' Skips the query and returns Nothing when the ConnectionExistsDbMinetra flag is not True,
        ''' so a disabled connection looks the same to the caller as a missing id. Here the table
        ''' and column names are fixed rather than looked up.
        ''' </summary>
        Public Function GetEntityObject(Id As Integer, ConnectionString As String) As CLS_Notificacion_Info
            Try

                If PROCNASA.GLOBAL.ConnectionExistsDbMinetra = CLS_ENUMERATORS.eBoolean.True Then
                    Dim dt As DataTable
                    dt = SqlHelper.ExecuteDatatable(String.Format("SELECT * FROM ciNotificaciones WHERE Notificaciones_Id = {0}", Id), ConnectionString)

                    If dt IsNot Nothing Then
                        If dt.Rows.Count > 0 Then
                            Return GetEntityHeader(dt.Rows(0))
                        End If
                    End If
                End If

                Return Nothing
            Catch ex As Exception
                Throw New Exception(String.Format("Error al obtener el objeto de la entidad... {0}", ex.Message))
            End Try
        End Function

        ''' <summary>
        ''' The parameter holds a notification code, not an id. The method finds the row whose
        ''' Notificaciones_Codigo equals it and returns that row's Notificaciones_Id, or 0 when none
        ''' matches. A Nothing code is written as '' and so matches rows with an empty code.
        ''' </summary>
        Public Function GetId(Id As String) As Integer
            Try
                Dim HeaderTableName As String
                HeaderTableName = (New CLS_MAESTRA With {.ConnectionString = Me.ConnectionString}).GetHeaderTableName(BookName)
                If String.IsNullOrWhiteSpace(HeaderTableName) Then Throw New Exception(String.Format("No existe el libro {0} en el sistema", BookName))
                Dim dt As DataTable
                dt = SqlHelper.ExecuteDatatable(String.Format("SELECT * FROM {0} WHERE Notificaciones_Codigo = '{1}'", HeaderTableName, SqlText(Id)), Me.ConnectionString)

                If dt IsNot Nothing Then
                    If dt.Rows.Count > 0 Then
                        ' The id is turned into text and then implicitly converted to Integer on
                        ' return; a value that does not parse raises an error that the Catch
                        ' rewraps.
                        Return dt.Rows(0)("Notificaciones_Id").ToString
                    End If
                End If

                Return 0
            Catch ex As Exception
                Throw New Exception(String.Format("Error en la búsqueda del libro... {0}", ex.Message))
            End Try
        End Function

        ''' <summary>
        ''' Returns 0 without touching the database when the flag is not True or the code is blank.
        ''' Otherwise it queries the table named by BookName on the given connection string and
        ''' parses the first match's id with Integer.Parse.
        ''' </summary>
        Public Function GetId(NotificationCode As String, ConnectionString As String) As Integer
            Try
                If PROCNASA.GLOBAL.ConnectionExistsDbMinetra = CLS_ENUMERATORS.eBoolean.True AndAlso Not String.IsNullOrWhiteSpace(NotificationCode) Then
                    Dim dt As DataTable
                    dt = SqlHelper.ExecuteDatatable(String.Format("SELECT * FROM {0} WHERE Notificaciones_Codigo = '{1}'", BookName, SqlText(NotificationCode)), ConnectionString)

                    If dt IsNot Nothing Then
                        If dt.Rows.Count > 0 Then
                            Return Integer.Parse(dt.Rows(0)("Notificaciones_Id").ToString)
                        End If
                    End If
                End If
                Return 0
            Catch ex As Exception
                Throw New Exception(String.Format("Error en la búsqueda del libro... {0}", ex.Message))
            End Try
        End Function

        ''' <summary>
        ''' Same lookup as the connection-string overload, but run on the transaction's own
        ''' connection, so it sees rows that transaction has written but not yet committed. Transact
        ''' must be set whenever the flag is on and the code is not blank, because its Connection is
        ''' read before the call.
        ''' </summary>
        Public Function GetId(NotificationCode As String, Transact As SqlTransaction) As Integer
            Try
                If PROCNASA.GLOBAL.ConnectionExistsDbMinetra = CLS_ENUMERATORS.eBoolean.True AndAlso Not String.IsNullOrWhiteSpace(NotificationCode) Then
                    Dim dt As DataTable
                    dt = SqlHelper.ExecuteDatatable(String.Format("SELECT * FROM {0} WHERE Notificaciones_Codigo = '{1}'", BookName, SqlText(NotificationCode)), Transact.Connection, Transact)

                    If dt IsNot Nothing Then
                        If dt.Rows.Count > 0 Then
                            Return Integer.Parse(dt.Rows(0)("Notificaciones_Id").ToString)
                        End If
                    End If
                End If

                Return 0
            Catch ex As Exception
                Throw New Exception(String.Format("Error en la búsqueda del libro... {0}", ex.Message))
            End Try
        End Function

        ''' <summary>
        ''' Returns every row of the resolved header table, with no company filter, as the DataTable
        ''' SqlHelper produces. Rows are left unmapped, so callers read the columns by name.
        ''' </summary>
        Public Function GetAllNotificacion() As DataTable
            Try
                Dim HeaderTableName As String
                HeaderTableName = (New CLS_MAESTRA With {.ConnectionString = Me.ConnectionString}).GetHeaderTableName(BookName)
                If String.IsNullOrWhiteSpace(HeaderTableName) Then Throw New Exception(String.Format("No existe el libro {0} en el sistema", BookName))
                Dim dt As DataTable
                dt = SqlHelper.ExecuteDatatable(String.Format("SELECT * FROM {0} ", HeaderTableName), Me.ConnectionString)
                Return dt
            Catch ex As Exception
                Throw New Exception(String.Format("Error al consultar SQL en la búsqueda de Notificaciones masivas a clientes... {0}", ex.Message))
            End Try
        End Function

        ''' <summary>
        ''' Returns Nothing rather than an empty table when the flag is not True; otherwise selects
        ''' all rows of the table named by BookName on the given connection.
        ''' </summary>
        Public Function GetAllNotificacion(ConnectionString As String) As DataTable
            Try
                If PROCNASA.GLOBAL.ConnectionExistsDbMinetra = CLS_ENUMERATORS.eBoolean.True Then
                    Dim dt As DataTable
                    dt = SqlHelper.ExecuteDatatable(String.Format("SELECT * FROM {0} ", BookName), ConnectionString)
                    Return dt
                End If

                Return Nothing
            Catch ex As Exception
                Throw New Exception(String.Format("Error al consultar SQL en la búsqueda de Notificaciones masivas a clientes... {0}", ex.Message))
            End Try
        End Function

        ''' <summary>
        ''' Builds a CLS_Notificacion_Info from one result row. The eight columns from
        ''' Notificaciones_Id to Notificaciones_VariableId are read without a Contains check, so a
        ''' row lacking any of them raises an error that is rewrapped, while the later columns are
        ''' optional. A DBNull leaves that property at the default CLS_Notificacion_Info gives it.
        ''' Values are assigned as Object and rely on implicit conversion to each property's type.
        ''' </summary>
        Public Function GetEntityHeader(Row As DataRow) As CLS_Notificacion_Info
            Try
                If Row Is Nothing Then Return Nothing

                Dim List As New CLS_Notificacion_Info
                Dim obj As CLS_Notificacion_Info

                ' obj is only an alias for List, and both name the same instance. The assignments
                ' through obj therefore fill the object returned at the end, and setting obj to
                ' Nothing afterwards does not affect it.
                obj = List

                If Not IsDBNull(Row("Notificaciones_Id")) Then obj.Id = Row("Notificaciones_Id")
                If Not IsDBNull(Row("Notificaciones_Codigo")) Then obj.NotificationCode = Row("Notificaciones_Codigo")
                If Not IsDBNull(Row("Notificaciones_CodigoProceso")) Then obj.ProcessCode = Row("Notificaciones_CodigoProceso")
                If Not IsDBNull(Row("Notificaciones_Nombre")) Then obj.Name = Row("Notificaciones_Nombre")
                If Not IsDBNull(Row("Notificaciones_Descripcion")) Then obj.Description = Row("Notificaciones_Descripcion")
                If Not IsDBNull(Row("Notificaciones_MetodoEnvio")) Then
                    ' Only the stored texts Outlook, Smtp, NoAplica and Ninguno map to a named
                    ' method, and NoAplica and Ninguno map to NoAplica. Any other text, including
                    ' an empty string, becomes NoDefinido.
                    Select Case CStr(Row("Notificaciones_MetodoEnvio"))
                        Case "Outlook"
                            obj.SendingMethod = CLS_Notificacion_Info.eSendingMethod.Outlook
                        Case "Smtp"
                            obj.SendingMethod = CLS_Notificacion_Info.eSendingMethod.Smtp
                        Case "Ninguno", "NoAplica"
                            obj.SendingMethod = CLS_Notificacion_Info.eSendingMethod.NoAplica
                        Case Else
                            obj.SendingMethod = CLS_Notificacion_Info.eSendingMethod.NoDefinido
                    End Select
                End If


                If Not IsDBNull(Row("Notificaciones_NombrePlantillaEmail")) Then obj.EmailTemplateName = Row("Notificaciones_NombrePlantillaEmail")
                If Not IsDBNull(Row("Notificaciones_VariableId")) Then obj.VariableId = Row("Notificaciones_VariableId")
                ' From here on each column is read only if the result set contains it, so rows
                ' from queries that lack these columns still map.
                If Row.Table.Columns.Contains("Notificaciones_AdjuntarResultado") Then
                    If Not IsDBNull(Row("Notificaciones_AdjuntarResultado")) Then obj.AttachResult = Row("Notificaciones_AdjuntarResultado")
                End If
                If Row.Table.Columns.Contains("Notificaciones_CampoTablaBd") Then
                    If Not IsDBNull(Row("Notificaciones_CampoTablaBd")) Then obj.TableFields = Row("Notificaciones_CampoTablaBd")
                End If
                If Row.Table.Columns.Contains("Notificaciones_CampoTablaBdDetalle") Then
                    If Not IsDBNull(Row("Notificaciones_CampoTablaBdDetalle")) Then obj.TableFieldsdetails = Row("Notificaciones_CampoTablaBdDetalle")
                End If
                If Row.Table.Columns.Contains("Notificaciones_RemitenteEmail") Then
                    If Not IsDBNull(Row("Notificaciones_RemitenteEmail")) Then obj.Sender = Row("Notificaciones_RemitenteEmail")
                End If
                If Row.Table.Columns.Contains("Notificaciones_ReglaEnvio") Then
                    If Not IsDBNull(Row("Notificaciones_ReglaEnvio")) Then obj.SendingRule = Row("Notificaciones_ReglaEnvio")
                End If
                If Row.Table.Columns.Contains("Notificaciones_CampoGrupoDetalle") Then
                    If Not IsDBNull(Row("Notificaciones_CampoGrupoDetalle")) Then obj.GroupFieldDetails = Row("Notificaciones_CampoGrupoDetalle")
                End If
                If Row.Table.Columns.Contains("Notificaciones_NumeroCamposMostrar") Then
                    If Not IsDBNull(Row("Notificaciones_NumeroCamposMostrar")) Then obj.NumberFieldsToDisplay = Row("Notificaciones_NumeroCamposMostrar")
                End If

                obj = Nothing

                Return List
            Catch ex As Exception
                Throw New Exception(String.Format("Error al leer los datos en la serialización de la entidad... {0}", ex.Message))
            End Try
        End Function

        ''' <summary>
        ''' Delegates to Functions.InsertinBook with the field list from EntityToListFields and
        ''' returns its result. No flag check is made, and the field list carries no company code
        ''' column. A Nothing entity raises an exception inside the Try, so the caller receives it
        ''' with the "Error al actualizar los datos..." prefix after it is written to the console.
        ''' </summary>
        Public Function Insert(EntityObject As CLS_Notificacion_Info) As Integer
            Try
                If EntityObject IsNot Nothing Then
                    Return Functions.InsertinBook(BookName, EntityToListFields(EntityObject), Nothing, Me.ConnectionString)
                Else
                    Throw New Exception("No se ha cargado un objeto de entidad valido")
                End If
            Catch ex As Exception
                ' The new exception does not carry the original as InnerException, so only the
                ' original message and none of its stack survives the rethrow.
                Dim msg As String
                msg = String.Format("Error al actualizar los datos... {0}", ex.Message)
                Console.WriteLine(msg)
                Throw New Exception(msg)
            End Try
        End Function

        ''' <summary>
        ''' Runs only when the flag is True and the entity is set. Otherwise it throws the same
        ''' invalid-entity exception, even for a valid entity, so a disabled connection surfaces
        ''' here as an error rather than as a 0.
        ''' </summary>
        Public Function Insert(EntityObject As CLS_Notificacion_Info, ConnectionString As String) As Integer
            Try
                If PROCNASA.GLOBAL.ConnectionExistsDbMinetra = CLS_ENUMERATORS.eBoolean.True AndAlso EntityObject IsNot Nothing Then
                    Dim sql As New Text.StringBuilder("INSERT INTO ciNotificaciones(")

                    With sql
                        .AppendLine()
                        .AppendLine("Notificaciones_CodigoEmpresa,Notificaciones_Codigo,Notificaciones_CodigoProceso,Notificaciones_Nombre," &
                                    "Notificaciones_Descripcion,Notificaciones_MetodoEnvio,Notificaciones_NombrePlantillaEmail,Notificaciones_VariableId," &
                                    "Notificaciones_AdjuntarResultado,Notificaciones_CampoTablaBd,Notificaciones_RemitenteEmail,Notificaciones_ReglaEnvio," &
                                    "Notificaciones_NumeroCamposMostrar,Notificaciones_CampoTablaBdDetalle,Notificaciones_CampoGrupoDetalle) VALUES")
                        ' The company code is PARSENAME of the user's Iniciales, part 3 counting
                        ' from the right of a dotted name: A.B.C gives A and W.A.B.C gives A,
                        ' while A.B or a plain value gives NULL. VariableId and
                        ' NumberFieldsToDisplay go in unquoted, AttachResult as 1 or 0, and
                        ' SendingMethod as its enum name, which GetEntityHeader maps back.
                        .AppendFormat("(PARSENAME('{0}', 3), '{1}', '{2}', '{3}', '{4}', '{5}', '{6}', {7}, {8}, '{9}', '{10}', '{11}', {12}, '{13}', '{14}')",
                                      SqlText(PROCNASA.GLOBAL.gUsuario.Iniciales), SqlText(EntityObject.NotificationCode), SqlText(EntityObject.ProcessCode), SqlText(EntityObject.Name), SqlText(EntityObject.Description),
                                      EntityObject.SendingMethod.ToString, SqlText(EntityObject.EmailTemplateName), EntityObject.VariableId, If(EntityObject.AttachResult, 1, 0),
                                      SqlText(EntityObject.TableFields), SqlText(EntityObject.Sender), SqlText(EntityObject.SendingRule), EntityObject.NumberFieldsToDisplay,
                                      SqlText(EntityObject.TableFieldsdetails), SqlText(EntityObject.GroupFieldDetails))
                        .AppendLine()
                        ' SCOPE_IDENTITY is read into a variable right after the INSERT, in the
                        ' same batch, so it holds this row's identity. The log procedure then
                        ' receives that id, and the final SELECT returns it as the batch result.
                        .AppendLine("DECLARE @Notificaciones_Id INT")
                        .AppendLine("SET @Notificaciones_Id = SCOPE_IDENTITY() ")
                        .AppendLine("EXEC ciNotificaciones_log_Crear @Notificaciones_Id")
                        .AppendLine("SELECT @Notificaciones_Id")

                    End With

                    ' The Object from ExecuteScalar is implicitly converted to Integer on return.
                    Return SqlHelper.ExecuteScalar(sql.ToString, ConnectionString)
                Else
                    Throw New Exception("No se ha cargado un objeto de entidad valido")
                End If
            Catch ex As Exception
                Dim msg As String
                msg = String.Format("Error al actualizar los datos... {0}", ex.Message)
                Console.WriteLine(msg)
                Throw New Exception(msg)
            End Try
        End Function

        ''' <summary>
        ''' Same delegation as the Insert without a connection argument, but passes the caller's
        ''' CLS_SqlCommandWithTransaction to Functions.InsertinBook instead of a connection string,
        ''' again with no flag check.
        ''' </summary>
        Public Function Insert(EntityObject As CLS_Notificacion_Info, Transact As CLS_SqlCommandWithTransaction) As Integer
            Try
                If EntityObject IsNot Nothing Then
                    Return Functions.InsertinBook(BookName, EntityToListFields(EntityObject), Nothing, Transact)
                Else
                    Throw New Exception("No se ha cargado un objeto de entidad valido")
                End If
            Catch ex As Exception
                Dim msg As String
                msg = String.Format("Error al actualizar los datos... {0}", ex.Message)
                Console.WriteLine(msg)
                Throw New Exception(msg)
            End Try
        End Function

        ''' <summary>
        ''' Builds the same INSERT batch as the connection-string overload and runs it on the
        ''' transaction's connection, so the insert and the log procedure's work belong to that
        ''' transaction. It throws instead when the flag is off or the entity is Nothing.
        ''' </summary>
        Public Function Insert(EntityObject As CLS_Notificacion_Info, Transact As SqlTransaction) As Integer
            Try
                If PROCNASA.GLOBAL.ConnectionExistsDbMinetra = CLS_ENUMERATORS.eBoolean.True AndAlso EntityObject IsNot Nothing Then
                    Dim sql As New Text.StringBuilder("INSERT INTO ciNotificaciones(")

                    With sql
                        .AppendLine()
                        .AppendLine("Notificaciones_CodigoEmpresa,Notificaciones_Codigo,Notificaciones_CodigoProceso,Notificaciones_Nombre," &
                                    "Notificaciones_Descripcion,Notificaciones_MetodoEnvio,Notificaciones_NombrePlantillaEmail,Notificaciones_VariableId," &
                                    "Notificaciones_AdjuntarResultado,Notificaciones_CampoTablaBd,Notificaciones_RemitenteEmail,Notificaciones_ReglaEnvio," &
                                    "Notificaciones_NumeroCamposMostrar,Notificaciones_CampoTablaBdDetalle,Notificaciones_CampoGrupoDetalle) VALUES")
                        .AppendFormat("(PARSENAME('{0}', 3), '{1}', '{2}', '{3}', '{4}', '{5}', '{6}', {7}, {8}, '{9}', '{10}', '{11}', {12}, '{13}', '{14}')",
                                      SqlText(PROCNASA.GLOBAL.gUsuario.Iniciales), SqlText(EntityObject.NotificationCode), SqlText(EntityObject.ProcessCode), SqlText(EntityObject.Name), SqlText(EntityObject.Description),
                                      EntityObject.SendingMethod.ToString, SqlText(EntityObject.EmailTemplateName), EntityObject.VariableId, If(EntityObject.AttachResult, 1, 0),
                                      SqlText(EntityObject.TableFields), SqlText(EntityObject.Sender), SqlText(EntityObject.SendingRule), EntityObject.NumberFieldsToDisplay,
                                      SqlText(EntityObject.TableFieldsdetails), SqlText(EntityObject.GroupFieldDetails))
                        .AppendLine()
                        .AppendLine("DECLARE @Notificaciones_Id INT")
                        .AppendLine("SET @Notificaciones_Id = SCOPE_IDENTITY() ")
                        .AppendLine("EXEC ciNotificaciones_log_Crear @Notificaciones_Id")
                        .AppendLine("SELECT @Notificaciones_Id")

                    End With

                    ' The id is taken from the first cell of the first row of the returned table
                    ' and implicitly converted to Integer; an empty result raises an error that
                    ' the Catch rewraps.
                    Return SqlHelper.ExecuteDatatable(sql.ToString, Transact.Connection, Transact).Rows(0)(0)
                Else
                    Throw New Exception("No se ha cargado un objeto de entidad valido")
                End If
            Catch ex As Exception
                Dim msg As String
                msg = String.Format("Error al actualizar los datos... {0}", ex.Message)
                Console.WriteLine(msg)
                Throw New Exception(msg)
            End Try
        End Function

        ''' <summary>
        ''' Passes EntityObject.Id separately to Functions.UpdateinBook, because EntityToListFields
        ''' carries no id column, and returns that call's result with no flag check.
        ''' </summary>
        Public Function Update(EntityObject As CLS_Notificacion_Info) As Integer
            Try
                If EntityObject IsNot Nothing Then
                    Return Functions.UpdateinBook(BookName, EntityToListFields(EntityObject), Nothing, EntityObject.Id, Me.ConnectionString)
                Else
                    Throw New Exception("No se ha cargado un objeto de entidad valido")
                End If
            Catch ex As Exception
                Dim msg As String
                msg = String.Format("Error al actualizar los datos... {0}", ex.Message)
                Console.WriteLine(msg)
                Throw New Exception(msg)
            End Try
        End Function

        ''' <summary>
        ''' Returns the affected-row count from ExecuteNonQuery. No log procedure is called here,
        ''' unlike Insert. A disabled flag or a Nothing entity raises the invalid-entity exception.
        ''' </summary>
        Public Function Update(EntityObject As CLS_Notificacion_Info, ConnectionString As String) As Integer
            Try
                If PROCNASA.GLOBAL.ConnectionExistsDbMinetra = CLS_ENUMERATORS.eBoolean.True AndAlso EntityObject IsNot Nothing Then
                    Dim sql As New Text.StringBuilder()

                    With sql
                        ' The row must match both the Id and the company code Insert stores, the
                        ' third dotted part of the current user's Iniciales; if either differs,
                        ' nothing is updated, the result is 0 and no exception is raised. The
                        ' company code column itself is never changed here.
                        .AppendFormat("UPDATE ciNotificaciones SET Notificaciones_Codigo = '{0}', Notificaciones_CodigoProceso = '{1}', Notificaciones_Nombre = '{2}'," &
                                      "Notificaciones_Descripcion = '{3}', Notificaciones_MetodoEnvio = '{4}', Notificaciones_NombrePlantillaEmail = '{5}', " &
                                      "Notificaciones_RemitenteEmail = '{6}', Notificaciones_ReglaEnvio = '{7}',Notificaciones_VariableId = {8}," &
                                      "Notificaciones_AdjuntarResultado = {9}, Notificaciones_CampoTablaBd = '{10}', Notificaciones_NumeroCamposMostrar = {11}," &
                                      "Notificaciones_CampoTablaBdDetalle = '{12}', Notificaciones_CampoGrupoDetalle = '{13}' " &
                                      "WHERE Notificaciones_CodigoEmpresa = PARSENAME('{14}', 3) AND Notificaciones_Id = {15}",
                                      SqlText(EntityObject.NotificationCode), SqlText(EntityObject.ProcessCode), SqlText(EntityObject.Name),
                                      SqlText(EntityObject.Description), EntityObject.SendingMethod.ToString, SqlText(EntityObject.EmailTemplateName),
                                      SqlText(EntityObject.Sender), SqlText(EntityObject.SendingRule), EntityObject.VariableId,
                                      If(EntityObject.AttachResult, 1, 0), SqlText(EntityObject.TableFields), EntityObject.NumberFieldsToDisplay,
                                      SqlText(EntityObject.TableFieldsdetails), SqlText(EntityObject.GroupFieldDetails),
                                      SqlText(PROCNASA.GLOBAL.gUsuario.Iniciales), EntityObject.Id)
                    End With

                    Return SqlHelper.ExecuteNonQuery(sql.ToString, ConnectionString)
                Else
                    Throw New Exception("No se ha cargado un objeto de entidad valido")
                End If
            Catch ex As Exception
                Dim msg As String
                msg = String.Format("Error al actualizar los datos... {0}", ex.Message)
                Console.WriteLine(msg)
                Throw New Exception(msg)
            End Try
        End Function

        ''' <summary>
        ''' Same as the Update without a connection argument, but through the caller's
        ''' CLS_SqlCommandWithTransaction, with no flag check.
        ''' </summary>
        Public Function Update(EntityObject As CLS_Notificacion_Info, Transact As CLS_SqlCommandWithTransaction) As Integer
            Try
                If EntityObject IsNot Nothing Then
                    Return Functions.UpdateinBook(BookName, EntityToListFields(EntityObject), Nothing, EntityObject.Id, Transact)
                Else
                    Throw New Exception("No se ha cargado un objeto de entidad valido")
                End If
            Catch ex As Exception
                Dim msg As String
                msg = String.Format("Error al actualizar los datos... {0}", ex.Message)
                Console.WriteLine(msg)
                Throw New Exception(msg)
            End Try
        End Function

        ''' <summary>
        ''' Issues the same UPDATE as the connection-string overload, with the same rule that both
        ''' the Id and the company code must match, on the transaction's connection, and returns the
        ''' affected-row count.
        ''' </summary>
        Public Function Update(EntityObject As CLS_Notificacion_Info, Transact As SqlTransaction) As Integer
            Try
                If PROCNASA.GLOBAL.ConnectionExistsDbMinetra = CLS_ENUMERATORS.eBoolean.True AndAlso EntityObject IsNot Nothing Then
                    Dim sql As New Text.StringBuilder()

                    With sql
                        .AppendFormat("UPDATE ciNotificaciones SET Notificaciones_Codigo = '{0}', Notificaciones_CodigoProceso = '{1}', Notificaciones_Nombre = '{2}'," &
                                      "Notificaciones_Descripcion = '{3}', Notificaciones_MetodoEnvio = '{4}', Notificaciones_NombrePlantillaEmail = '{5}', " &
                                      "Notificaciones_RemitenteEmail = '{6}', Notificaciones_ReglaEnvio = '{7}',Notificaciones_VariableId = {8}," &
                                      "Notificaciones_AdjuntarResultado = {9}, Notificaciones_CampoTablaBd = '{10}', Notificaciones_NumeroCamposMostrar = {11}," &
                                      "Notificaciones_CampoTablaBdDetalle = '{12}', Notificaciones_CampoGrupoDetalle = '{13}' " &
                                      "WHERE Notificaciones_CodigoEmpresa = PARSENAME('{14}', 3) AND Notificaciones_Id = {15}",
                                      SqlText(EntityObject.NotificationCode), SqlText(EntityObject.ProcessCode), SqlText(EntityObject.Name),
                                      SqlText(EntityObject.Description), EntityObject.SendingMethod.ToString, SqlText(EntityObject.EmailTemplateName),
                                      SqlText(EntityObject.Sender), SqlText(EntityObject.SendingRule), EntityObject.VariableId,
                                      If(EntityObject.AttachResult, 1, 0), SqlText(EntityObject.TableFields), EntityObject.NumberFieldsToDisplay,
                                      SqlText(EntityObject.TableFieldsdetails), SqlText(EntityObject.GroupFieldDetails),
                                      SqlText(PROCNASA.GLOBAL.gUsuario.Iniciales), EntityObject.Id)
                    End With

                    Return SqlHelper.ExecuteNonQuery(sql.ToString, Transact.Connection, Transact, 0)
                Else
                    Throw New Exception("No se ha cargado un objeto de entidad valido")
                End If
            Catch ex As Exception
                Dim msg As String
                msg = String.Format("Error al actualizar los datos... {0}", ex.Message)
                Console.WriteLine(msg)
                Throw New Exception(msg)
            End Try
        End Function

        ''' <summary>
        ''' AttachResult (Notificaciones_AdjuntarResultado) is written as 1 or 0, and TableFields
        ''' (Notificaciones_CampoTablaBd) as text, the same way the direct SQL overloads write them.
        ''' </summary>
        Private Function EntityToListFields(EntityObject As CLS_Notificacion_Info) As List(Of CLS_FieldValues)
            ' Produces the fourteen columns shared by the book-based insert and update.
            ' Notificaciones_Id and the company code are left out, and the id travels separately
            ' for updates. The two codes and the sending method are tagged Clave; VariableId,
            ' AttachResult and NumberFieldsToDisplay are tagged Numero; the rest are tagged Texto.
            Try
                Dim List As New List(Of CLS_FieldValues)
                Dim obj As CLS_Notificacion_Info
                Dim dMin As New Date(1900, 1, 1)

                obj = EntityObject

                List.Add(New CLS_FieldValues("Notificaciones_Codigo", obj.NotificationCode, FieldType.Clave))
                List.Add(New CLS_FieldValues("Notificaciones_CodigoProceso", obj.ProcessCode, FieldType.Clave))
                List.Add(New CLS_FieldValues("Notificaciones_Nombre", obj.Name, FieldType.Texto))
                List.Add(New CLS_FieldValues("Notificaciones_Descripcion", obj.Description, FieldType.Texto))
                List.Add(New CLS_FieldValues("Notificaciones_MetodoEnvio", obj.SendingMethod.ToString, FieldType.Clave))
                List.Add(New CLS_FieldValues("Notificaciones_NombrePlantillaEmail", obj.EmailTemplateName, FieldType.Texto))
                List.Add(New CLS_FieldValues("Notificaciones_RemitenteEmail", obj.Sender, FieldType.Texto))
                List.Add(New CLS_FieldValues("Notificaciones_ReglaEnvio", obj.SendingRule, FieldType.Texto))
                List.Add(New CLS_FieldValues("Notificaciones_VariableId", obj.VariableId, FieldType.Numero))
                List.Add(New CLS_FieldValues("Notificaciones_AdjuntarResultado", If(obj.AttachResult, 1, 0), FieldType.Numero))
                List.Add(New CLS_FieldValues("Notificaciones_CampoTablaBd", obj.TableFields, FieldType.Texto))
                List.Add(New CLS_FieldValues("Notificaciones_NumeroCamposMostrar", obj.NumberFieldsToDisplay, FieldType.Numero))
                List.Add(New CLS_FieldValues("Notificaciones_CampoTablaBdDetalle", obj.TableFieldsdetails, FieldType.Texto))
                List.Add(New CLS_FieldValues("Notificaciones_CampoGrupoDetalle", obj.GroupFieldDetails, FieldType.Texto))

                obj = Nothing

                Return List
            Catch ex As Exception
                Throw New Exception(String.Format("Error al leer los datos en la serialización de la entidad... {0}", ex.Message))
            End Try
        End Function

        ''' <summary>
        ''' Removes every row with the given code from ciNotificaciones and then from
        ''' ciNotificaciones_log, in one batch on the caller's transaction, with no flag check and
        ''' no company filter, so matching rows of every company are deleted. Returns True whenever
        ''' the batch runs, even if no row matched. A Nothing code is written as '' and matches
        ''' empty codes.
        ''' </summary>
        Public Function Delete(NotificationCode As String, Transact As SqlTransaction) As Boolean
            Try
                Dim sql As New Text.StringBuilder
                sql.AppendFormat("DELETE FROM ciNotificaciones WHERE Notificaciones_Codigo ='{0}' ", SqlText(NotificationCode))
                sql.AppendFormat("DELETE FROM ciNotificaciones_log WHERE Notificaciones_Codigo ='{0}' ", SqlText(NotificationCode))
                ' Both DELETE statements run as one command on Transact, so rolling back that
                ' transaction undoes both together.
                SqlHelper.ExecuteNonQuery(sql.ToString, Transact.Connection, Transact, 0)

                Return True
            Catch ex As Exception
                Throw New Exception(String.Format("Error al borrar la Notificación... {0}", ex.Message))
            End Try
        End Function

        ''' <summary>
        ''' Unlike Delete, both statements are limited to rows whose company code equals the user's
        ''' Iniciales as is or the PARSENAME part that the direct Insert stores. If the connection flag is off or the code is
        ''' blank, nothing runs and the function returns False.
        ''' </summary>
        Public Function DeleteDbMinetra(NotificationCode As String, Transact As SqlTransaction) As Boolean
            ' True means only that both statements ran, not that any row was removed.
            Try
                If PROCNASA.GLOBAL.ConnectionExistsDbMinetra = CLS_ENUMERATORS.eBoolean.True AndAlso Not String.IsNullOrWhiteSpace(NotificationCode) Then
                    Dim sql As New Text.StringBuilder
                    ' Iniciales is compared both as is and in the PARSENAME form that the direct
                    ' Insert stores, including the NULL it stores for fewer than three parts.
                    sql.AppendFormat("DELETE FROM ciNotificaciones WHERE (Notificaciones_CodigoEmpresa ='{0}' OR Notificaciones_CodigoEmpresa = PARSENAME('{0}', 3) OR (Notificaciones_CodigoEmpresa IS NULL AND PARSENAME('{0}', 3) IS NULL)) AND Notificaciones_Codigo ='{1}' ", SqlText(PROCNASA.GLOBAL.gUsuario.Iniciales), SqlText(NotificationCode))
                    sql.AppendFormat("DELETE FROM ciNotificaciones_log WHERE (Notificaciones_CodigoEmpresa ='{0}' OR Notificaciones_CodigoEmpresa = PARSENAME('{0}', 3) OR (Notificaciones_CodigoEmpresa IS NULL AND PARSENAME('{0}', 3) IS NULL)) AND Notificaciones_Codigo ='{1}' ", SqlText(PROCNASA.GLOBAL.gUsuario.Iniciales), SqlText(NotificationCode))
                    SqlHelper.ExecuteNonQuery(sql.ToString, Transact.Connection, Transact, 0)
                    Return True
                End If
            Catch ex As Exception
                Throw New Exception(String.Format("Error al borrar la Notificación... {0}", ex.Message))
            End Try
        End Function
    End Class

End Namespace
