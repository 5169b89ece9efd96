Namespace eBOOK.DataLayer.InternalBooks
    ''' <summary>
    ''' Data access for notification recipient records. Most operations come in several overloads:
    ''' one that uses the instance ConnectionString, one that takes an explicit connection string,
    ''' and ones that take a CLS_SqlCommandWithTransaction or a SqlTransaction. The instance and
    ''' CLS_SqlCommandWithTransaction overloads resolve the table through
    ''' CLS_MAESTRA.GetHeaderTableName, and their writes go through
    ''' Functions.InsertinBook/UpdateinBook. The connection-string and SqlTransaction overloads act
    ''' only when PROCNASA.GLOBAL.ConnectionExistsDbMinetra is True, and they build the SQL text
    ''' themselves.
    ''' </summary>
    Public Class CLS_DestinatariosNotificacion_DAL
        Public Const BookName As String = "DestinatariosNotificacion"

        ''' <summary>
        ''' Set by the constructor from the global configuration when it is available. Otherwise it
        ''' stays Nothing until a caller assigns it. Only the overloads without an explicit
        ''' connection or transaction read it.
        ''' </summary>
        Public Property ConnectionString As String

#Region "Constructores"
        ''' <summary>
        ''' Copies SystemConnectionString only when CONFIG exists and the string is non-empty, so a
        ''' missing or empty setting never overwrites a value with an empty one.
        ''' </summary>
        Public Sub New()
            ' The nested checks keep a missing CONFIG from being dereferenced before its
            ' connection string is tested.
            If Not PROCNASA.GLOBAL.CONFIG Is Nothing Then
                If Not String.IsNullOrEmpty(PROCNASA.GLOBAL.CONFIG.SystemConnectionString) Then
                    Me.ConnectionString = PROCNASA.GLOBAL.CONFIG.SystemConnectionString
                End If
            End If
        End Sub
#End Region

#Region "GET"
        ''' <summary>
        ''' Resolves the table name through CLS_MAESTRA on the same connection, queries by Id, and
        ''' maps the first row with GetEntityHeader. It returns Nothing when the query yields no
        ''' table or no rows. Every error is rethrown as a new Exception built only from the inner
        ''' message, so the original exception type and stack trace are not kept.
        ''' </summary>
        Public Function GetEntityObject(ByVal Id As Integer) As CoreFoundation.eBOOK.EntityObjects.InternalBooks.CLS_DestinatariosNotificacion_Info
            Try
                Dim TableName As String = New DataLayer.CLS_MAESTRA With {.ConnectionString = Me.ConnectionString}.GetHeaderTableName(p.a(-790099015))
                ' A blank table name is thrown inside the Try, so the Catch below wraps it a
                ' second time, and the caller sees a nested message.
                If String.IsNullOrWhiteSpace(TableName) Then Throw New Exception(String.Format(p.a(-790095991), p.a(-790099015)))
                Dim dt As DataTable = PROCNASA.DataAccess.SqlHelper.ExecuteDatatable(String.Format(p.a(-790095922), TableName, Id), Me.ConnectionString)
                If Not dt Is Nothing Then
                    If dt.Rows.Count > 0 Then
                        ' Only the first row is mapped, and any further rows the query returns are
                        ' ignored.
                        Return GetEntityHeader(dt.Rows(0))
                    End If
                End If
                Return Nothing
            Catch ex As Exception
                Throw New Exception(String.Format(p.a(-789915191), ex.Message))
            End Try
        End Function
        ''' <summary>
        ''' Does no table-name lookup, because the query text is formatted with Id alone. When the
        ''' global flag is not True it returns Nothing without touching the database, the same
        ''' result as when no row is found.
        ''' </summary>
        Public Function GetEntityObject(ByVal Id As Integer, ByVal ConnectionString As String) As CoreFoundation.eBOOK.EntityObjects.InternalBooks.CLS_DestinatariosNotificacion_Info
            Try
                ' The flag is an eBoolean enum value, not a Boolean, so it is compared against
                ' eBoolean.True explicitly.
                If PROCNASA.GLOBAL.ConnectionExistsDbMinetra = CLS_ENUMERATORS.eBoolean.True Then
                    Dim dt As DataTable = PROCNASA.DataAccess.SqlHelper.ExecuteDatatable(String.Format(p.a(-790099047), Id), ConnectionString)
                    If Not dt Is Nothing Then
                        If dt.Rows.Count > 0 Then
                            Return GetEntityHeader(dt.Rows(0))
                        End If
                    End If
                End If
                Return Nothing
            Catch ex As Exception
                Throw New Exception(String.Format(p.a(-789915191), ex.Message))
            End Try
        End Function

        ''' <summary>
        ''' Returns the raw DataTable of every row matching the notification code, without mapping
        ''' rows to entities. NotificationCode is formatted into the query text as given.
        ''' </summary>
        Public Function GetDestinatarios(ByVal NotificationCode As String) As System.Data.DataTable
            Try
                Dim TableName As String = New DataLayer.CLS_MAESTRA With {.ConnectionString = Me.ConnectionString}.GetHeaderTableName(p.a(-790099015))
                If String.IsNullOrWhiteSpace(TableName) Then Throw New Exception(String.Format(p.a(-790095991), p.a(-790099015)))
                Return PROCNASA.DataAccess.SqlHelper.ExecuteDatatable(String.Format(p.a(-790099007), TableName, NotificationCode), Me.ConnectionString)
            Catch ex As Exception
                Throw New Exception(String.Format(p.a(-790099336), ex.Message))
            End Try
        End Function
        ''' <summary>
        ''' Both the table-name lookup and the query go through the same Transact object rather than
        ''' a connection string.
        ''' </summary>
        Public Function GetDestinatarios(ByVal NotificationCode As String, ByVal Transact As PROCNASA.DataAccess.CLS_SqlCommandWithTransaction) As System.Data.DataTable
            Try
                Dim TableName As String = New DataLayer.CLS_MAESTRA().GetHeaderTableName(p.a(-790099015), Transact)
                If String.IsNullOrWhiteSpace(TableName) Then Throw New Exception(String.Format(p.a(-790095991), p.a(-790099015)))
                Dim Sql As String = String.Format(p.a(-790099007), TableName, NotificationCode)
                Return Transact.ExecuteDatable(Sql)
            Catch ex As Exception
                Throw New Exception(String.Format(p.a(-790099336), ex.Message))
            End Try
        End Function
        ''' <summary>
        ''' Uses the same argument given elsewhere to GetHeaderTableName directly as the table slot
        ''' of the query. It returns Nothing when the flag is not True or the code is blank or
        ''' whitespace, so no query runs for an empty code.
        ''' </summary>
        Public Function GetDestinatarios(ByVal NotificationCode As String, ByVal ConnectionString As String) As System.Data.DataTable
            Try
                If PROCNASA.GLOBAL.ConnectionExistsDbMinetra = CLS_ENUMERATORS.eBoolean.True AndAlso Not String.IsNullOrWhiteSpace(NotificationCode) Then
                    Return PROCNASA.DataAccess.SqlHelper.ExecuteDatatable(String.Format(p.a(-790099007), p.a(-790099015), NotificationCode), ConnectionString)
                End If
                Return Nothing
            Catch ex As Exception
                Throw New Exception(String.Format(p.a(-790099336), ex.Message))
            End Try
        End Function
        ''' <summary>
        ''' Maps one row to an entity. The Id column is optional, checked with Columns.Contains, so
        ''' rows from queries that omit it still map. The other four columns are read
        ''' unconditionally, so a row lacking any of them makes the DataRow indexer throw
        ''' ArgumentException, which is rewrapped below. A DBNull value leaves that property at its
        ''' default.
        ''' </summary>
        Public Function GetEntityHeader(ByVal Row As DataRow) As CoreFoundation.eBOOK.EntityObjects.InternalBooks.CLS_DestinatariosNotificacion_Info
            Try
                ' A missing row yields Nothing instead of an exception, and the GetEntityObject
                ' overloads never pass one.
                If Row Is Nothing Then Return Nothing
                Dim Entity As New CoreFoundation.eBOOK.EntityObjects.InternalBooks.CLS_DestinatariosNotificacion_Info
                With Entity
                    If Row.Table.Columns.Contains(p.a(-789945559)) Then
                        ' Assigning the Object-typed row value to a typed property relies on
                        ' implicit conversion. A value that cannot convert throws
                        ' InvalidCastException and is caught below.
                        If Not IsDBNull(Row(p.a(-789945559))) Then .Id = Row(p.a(-789945559))
                    End If
                    If Not IsDBNull(Row(p.a(-790099356))) Then .NotificationCode = Row(p.a(-790099356))
                    If Not IsDBNull(Row(p.a(-790099379))) Then .ReceiverCode = Row(p.a(-790099379))
                    If Not IsDBNull(Row(p.a(-790099266))) Then
                        ' The stored text is matched against three recognized values. When the
                        ' column is DBNull this whole block is skipped, and ReceiverType keeps
                        ' whatever default the entity gives it rather than being set to none.
                        Dim strEnum As String = Row(p.a(-790099266))
                        Select Case strEnum
                            Case p.a(-790074851)
                                .ReceiverType = CoreFoundation.eBOOK.EntityObjects.InternalBooks.CLS_DestinatariosNotificacion_Info.eReceiverType.Authority
                            Case p.a(-789942777)
                                .ReceiverType = CoreFoundation.eBOOK.EntityObjects.InternalBooks.CLS_DestinatariosNotificacion_Info.eReceiverType.User
                            Case p.a(-790099293)
                                .ReceiverType = CoreFoundation.eBOOK.EntityObjects.InternalBooks.CLS_DestinatariosNotificacion_Info.eReceiverType.ComunityGroup
                            ' Any unrecognized text, including an empty string, maps to
                            ' eReceiverType.none instead of failing.
                            Case Else
                                .ReceiverType = CoreFoundation.eBOOK.EntityObjects.InternalBooks.CLS_DestinatariosNotificacion_Info.eReceiverType.none
                        End Select
                    End If
                    If Not IsDBNull(Row(p.a(-790099297))) Then .ReceiverName = Row(p.a(-790099297))
                End With
                Return Entity
            Catch ex As Exception
                Throw New Exception(String.Format(p.a(-790096180), ex.Message))
            End Try
        End Function
#End Region

#Region "INSERT"
        ''' <summary>
        ''' Delegates to Functions.InsertinBook with the field list from PrepareFields and the
        ''' instance connection, and returns whatever InsertinBook returns. A null entity leads to
        ''' the exception below.
        ''' </summary>
        Public Function Insert(ByVal EntityObject As CoreFoundation.eBOOK.EntityObjects.InternalBooks.CLS_DestinatariosNotificacion_Info) As Integer
            Try
                If Not EntityObject Is Nothing Then
                    Return Functions.InsertinBook(p.a(-790099015), PrepareFields(EntityObject), Nothing, Me.ConnectionString)
                End If
                ' Reached only when EntityObject is Nothing. The Catch below wraps this message
                ' like any other failure.
                Throw New Exception(p.a(-790096599))
            Catch ex2 As Exception
                Dim mensaje As String = String.Format(p.a(-790096637), ex2.Message)
                ' The message is printed to the console before being rethrown, so each failure
                ' appears once on the console per method it passes through here.
                Console.WriteLine(mensaje)
                Throw New Exception(mensaje)
            End Try
        End Function
        ''' <summary>
        ''' Assembles the insert text from fixed fragments, filling in the current user's initials
        ''' and the entity's four values, then runs it. When the flag is not True it throws the same
        ''' error as for a null entity, so a caller cannot tell the two cases apart from the
        ''' exception.
        ''' </summary>
        Public Function Insert(ByVal EntityObject As CoreFoundation.eBOOK.EntityObjects.InternalBooks.CLS_DestinatariosNotificacion_Info, ByVal ConnectionString As String) As Integer
            Try
                If PROCNASA.GLOBAL.ConnectionExistsDbMinetra = CLS_ENUMERATORS.eBoolean.True AndAlso Not EntityObject Is Nothing Then
                    Dim sqlBuilder As New Text.StringBuilder(p.a(-790100281))
                    sqlBuilder.AppendLine()
                    sqlBuilder.AppendLine(p.a(-790099328))

                    ' Arguments fill placeholders {0} to {4} in this order: initials, notification
                    ' code, receiver code, receiver type, receiver name. Reordering them would put
                    ' values in the wrong positions. ReceiverType.ToString() writes the member
                    ' name, for example User becomes "User", just as PrepareFields does.
                    sqlBuilder.AppendFormat(p.a(-790099708), PROCNASA.GLOBAL.gUsuario.Iniciales, EntityObject.NotificationCode, EntityObject.ReceiverCode, EntityObject.ReceiverType.ToString(), EntityObject.ReceiverName)
                    sqlBuilder.AppendLine()
                    sqlBuilder.AppendLine(p.a(-790100567))
                    sqlBuilder.AppendLine(p.a(-790099625))
                    sqlBuilder.AppendLine(p.a(-790100937))

                    Return PROCNASA.DataAccess.SqlHelper.ExecuteNonQuery(sqlBuilder.ToString(), ConnectionString)
                End If
                Throw New Exception(p.a(-790096599))
            Catch ex2 As Exception
                Dim mensaje As String = String.Format(p.a(-790096637), ex2.Message)
                Console.WriteLine(mensaje)
                Throw New Exception(mensaje)
            End Try
        End Function
        ''' <summary>
        ''' Same as the first overload, but passes Transact to InsertinBook instead of a connection
        ''' string, and it does not check the global flag.
        ''' </summary>
        Public Function Insert(ByVal EntityObject As CoreFoundation.eBOOK.EntityObjects.InternalBooks.CLS_DestinatariosNotificacion_Info, ByVal Transact As PROCNASA.DataAccess.CLS_SqlCommandWithTransaction) As Integer
            Try
                If Not EntityObject Is Nothing Then
                    Return Functions.InsertinBook(p.a(-790099015), PrepareFields(EntityObject), Nothing, Transact)
                End If
                Throw New Exception(p.a(-790096599))
            Catch ex2 As Exception
                Dim mensaje As String = String.Format(p.a(-790096637), ex2.Message)
                Console.WriteLine(mensaje)
                Throw New Exception(mensaje)
            End Try
        End Function
        ''' <summary>
        ''' Builds the same text as the connection-string overload and runs it on
        ''' Transact.Connection inside Transact. A Nothing transaction fails on Transact.Connection
        ''' with NullReferenceException, which is then wrapped.
        ''' </summary>
        Public Function Insert(ByVal EntityObject As CoreFoundation.eBOOK.EntityObjects.InternalBooks.CLS_DestinatariosNotificacion_Info, ByVal Transact As SqlClient.SqlTransaction) As Integer
            Try
                If PROCNASA.GLOBAL.ConnectionExistsDbMinetra = CLS_ENUMERATORS.eBoolean.True AndAlso Not EntityObject Is Nothing Then
                    Dim sqlBuilder As New Text.StringBuilder(p.a(-790100281))
                    sqlBuilder.AppendLine()
                    sqlBuilder.AppendLine(p.a(-790099328))

                    ' The argument order must match the placeholders exactly as in the
                    ' connection-string overload.
                    sqlBuilder.AppendFormat(p.a(-790099708), PROCNASA.GLOBAL.gUsuario.Iniciales, EntityObject.NotificationCode, EntityObject.ReceiverCode, EntityObject.ReceiverType.ToString(), EntityObject.ReceiverName)
                    sqlBuilder.AppendLine()
                    sqlBuilder.AppendLine(p.a(-790100567))
                    sqlBuilder.AppendLine(p.a(-790099625))
                    sqlBuilder.AppendLine(p.a(-790100937))

                    Return PROCNASA.DataAccess.SqlHelper.ExecuteNonQuery(sqlBuilder.ToString(), Transact.Connection, Transact, 0)
                End If
                Throw New Exception(p.a(-790096599))
            Catch ex2 As Exception
                Dim mensaje As String = String.Format(p.a(-790096637), ex2.Message)
                Console.WriteLine(mensaje)
                Throw New Exception(mensaje)
            End Try
        End Function
#End Region

#Region "UPDATE"
        ''' <summary>
        ''' Sends the same four-field list used for inserts to UpdateinBook, with EntityObject.Id
        ''' identifying the row. Id itself is never part of the field list.
        ''' </summary>
        Public Function Update(ByVal EntityObject As CoreFoundation.eBOOK.EntityObjects.InternalBooks.CLS_DestinatariosNotificacion_Info) As Integer
            Try
                If Not EntityObject Is Nothing Then
                    Return Functions.UpdateinBook(p.a(-790099015), PrepareFields(EntityObject), Nothing, EntityObject.Id, Me.ConnectionString)
                End If
                Throw New Exception(p.a(-790096599))
            Catch ex2 As Exception
                Dim mensaje As String = String.Format(p.a(-790096523), ex2.Message)
                Console.WriteLine(mensaje)
                Throw New Exception(mensaje)
            End Try
        End Function
        ''' <summary>
        ''' Fills six placeholders with a single format string. The arguments are notification code,
        ''' receiver code, receiver type, receiver name, user initials, and then Id last as the row
        ''' key.
        ''' </summary>
        Public Function Update(ByVal EntityObject As CoreFoundation.eBOOK.EntityObjects.InternalBooks.CLS_DestinatariosNotificacion_Info, ByVal ConnectionString As String) As Integer
            Try
                If PROCNASA.GLOBAL.ConnectionExistsDbMinetra = CLS_ENUMERATORS.eBoolean.True AndAlso Not EntityObject Is Nothing Then
                    Dim sql As New System.Text.StringBuilder

                    ' ReceiverType is passed as the enum itself, and composite formatting writes
                    ' its member name, the same text the insert overloads store.
                    sql.AppendFormat(p.a(-790099466), EntityObject.NotificationCode, EntityObject.ReceiverCode, EntityObject.ReceiverType, EntityObject.ReceiverName, PROCNASA.GLOBAL.gUsuario.Iniciales, EntityObject.Id)
                    Return PROCNASA.DataAccess.SqlHelper.ExecuteNonQuery(sql.ToString(), ConnectionString)
                End If
                Throw New Exception(p.a(-790096599))
            Catch ex2 As Exception
                Dim mensaje As String = String.Format(p.a(-790096523), ex2.Message)
                Console.WriteLine(mensaje)
                Throw New Exception(mensaje)
            End Try
        End Function
        ''' <summary>
        ''' Transactional form of the list-based update, with no global flag check, so it runs
        ''' whenever the entity is not Nothing.
        ''' </summary>
        Public Function Update(ByVal EntityObject As CoreFoundation.eBOOK.EntityObjects.InternalBooks.CLS_DestinatariosNotificacion_Info, ByVal Transact As PROCNASA.DataAccess.CLS_SqlCommandWithTransaction) As Integer
            Try
                If Not EntityObject Is Nothing Then
                    Return Functions.UpdateinBook(p.a(-790099015), PrepareFields(EntityObject), Nothing, EntityObject.Id, Transact)
                End If
                Throw New Exception(p.a(-790096599))
            Catch ex2 As Exception
                Dim mensaje As String = String.Format(p.a(-790096523), ex2.Message)
                Console.WriteLine(mensaje)
                Throw New Exception(mensaje)
            End Try
        End Function
        ''' <summary>
        ''' Same text as the connection-string update, executed inside the given SqlTransaction on
        ''' its connection.
        ''' </summary>
        Public Function Update(ByVal EntityObject As CoreFoundation.eBOOK.EntityObjects.InternalBooks.CLS_DestinatariosNotificacion_Info, ByVal Transact As SqlClient.SqlTransaction) As Integer
            Try
                If PROCNASA.GLOBAL.ConnectionExistsDbMinetra = CLS_ENUMERATORS.eBoolean.True AndAlso Not EntityObject Is Nothing Then
                    Dim sql As New System.Text.StringBuilder

                    sql.AppendFormat(p.a(-790099466), EntityObject.NotificationCode, EntityObject.ReceiverCode, EntityObject.ReceiverType, EntityObject.ReceiverName, PROCNASA.GLOBAL.gUsuario.Iniciales, EntityObject.Id)
                    Return PROCNASA.DataAccess.SqlHelper.ExecuteNonQuery(sql.ToString(), Transact.Connection, Transact, 0)
                End If
                Throw New Exception(p.a(-790096599))
            Catch ex2 As Exception
                Dim mensaje As String = String.Format(p.a(-790096523), ex2.Message)
                Console.WriteLine(mensaje)
                Throw New Exception(mensaje)
            End Try
        End Function
#End Region

#Region "Preparaciones"
        ''' <summary>
        ''' Builds the four column/value pairs shared by the list-based Insert and Update overloads,
        ''' in a fixed order. NotificationCode and ReceiverType are tagged FieldType.Clave, and the
        ''' others FieldType.Texto.
        ''' </summary>
        Private Function PrepareFields(ByVal Entidad As CoreFoundation.eBOOK.EntityObjects.InternalBooks.CLS_DestinatariosNotificacion_Info) As List(Of Common.DataLayer.CLS_FieldValues)
            Try
                Dim Campos As New List(Of Common.DataLayer.CLS_FieldValues)
                Dim EmptyDate As New DateTime(1900, 1, 1)
                With Entidad
                    Campos.Add(New Common.DataLayer.CLS_FieldValues(p.a(-790099356), .NotificationCode, ModEnums.FieldType.Clave))
                    Campos.Add(New Common.DataLayer.CLS_FieldValues(p.a(-790099379), .ReceiverCode, ModEnums.FieldType.Texto))
                    ' Stores the enum member name, so a value of Authority is written as
                    ' "Authority", not as its numeric value.
                    Campos.Add(New Common.DataLayer.CLS_FieldValues(p.a(-790099266), .ReceiverType.ToString(), ModEnums.FieldType.Clave))
                    Campos.Add(New Common.DataLayer.CLS_FieldValues(p.a(-790099297), .ReceiverName, ModEnums.FieldType.Texto))
                End With
                Return Campos
            Catch ex As Exception
                Throw New Exception(String.Format(p.a(-790096567), ex.Message))
            End Try
        End Function
#End Region

#Region "Delete"
        ''' <summary>
        ''' Resolves the table name, then runs the delete query by Id. It returns True whenever no
        ''' exception occurs, so deleting an Id that does not exist still returns True.
        ''' </summary>
        Public Function Delete(ByVal Id As Integer) As Boolean
            Try
                Dim TableName As String = New DataLayer.CLS_MAESTRA().GetHeaderTableName(p.a(-790099015))
                Dim sql As String = String.Format(p.a(-790091401), TableName, Id)
                PROCNASA.DataAccess.SqlHelper.ExecuteNonQuery(sql, ConnectionString)
                Return True
            Catch ex As Exception
                Throw New Exception(String.Format(p.a(-790096537), ex.Message))
            End Try
        End Function
        ''' <summary>
        ''' Uses different query text, which also takes the user's initials. It runs only when the
        ''' flag is True and Id is positive. Otherwise execution falls off the end, so the function
        ''' returns the default Boolean False, for example when Id is 0.
        ''' </summary>
        Public Function Delete(ByVal Id As Integer, ByVal ConnectionString As String) As Boolean
            Try
                If PROCNASA.GLOBAL.ConnectionExistsDbMinetra = CLS_ENUMERATORS.eBoolean.True AndAlso Id > 0 Then
                    ' Arguments are, in order: the same argument given to GetHeaderTableName
                    ' elsewhere, then the initials, then Id.
                    Dim sql As String = String.Format(p.a(-790099800), p.a(-790099015), PROCNASA.GLOBAL.gUsuario.Iniciales, Id)
                    PROCNASA.DataAccess.SqlHelper.ExecuteNonQuery(sql, ConnectionString)
                    Return True
                End If
            Catch ex As Exception
                Throw New Exception(String.Format(p.a(-790096537), ex.Message))
            End Try
        End Function
        ''' <summary>
        ''' SqlTransaction form of the previous overload, with the same flag and Id checks and the
        ''' same False result when they fail.
        ''' </summary>
        Public Function Delete(ByVal Id As Integer, ByVal Transact As SqlClient.SqlTransaction) As Boolean
            Try
                If PROCNASA.GLOBAL.ConnectionExistsDbMinetra = CLS_ENUMERATORS.eBoolean.True AndAlso Id > 0 Then
                    Dim sql As String = String.Format(p.a(-790099800), p.a(-790099015), PROCNASA.GLOBAL.gUsuario.Iniciales, Id)
                    PROCNASA.DataAccess.SqlHelper.ExecuteNonQuery(sql, Transact.Connection, Transact, 0)
                    Return True
                End If
            Catch ex As Exception
                Throw New Exception(String.Format(p.a(-790096537), ex.Message))
            End Try
        End Function
        ''' <summary>
        ''' Looks up the table and runs the Id-based delete through the same Transact object. It has
        ''' no flag or Id check and returns True once ExecuteNonQuery completes.
        ''' </summary>
        Public Function Delete(ByVal Id As Integer, ByVal Transact As PROCNASA.DataAccess.CLS_SqlCommandWithTransaction) As Boolean
            Try
                Dim TableName As String = New DataLayer.CLS_MAESTRA().GetHeaderTableName(p.a(-790099015), Transact)
                Dim sql As String = String.Format(p.a(-790091401), TableName, Id)
                Transact.ExecuteNonQuery(sql)
                Return True
            Catch ex As Exception
                Throw New Exception(String.Format(p.a(-790096537), ex.Message))
            End Try
        End Function
#End Region

    End Class
End Namespace
