' Business-layer front for a log store: it writes log entries, runs queries and purges against the
' jr data layer, and uploads pending entries to a remote statistics web service. Each user-based
' PushBitacora overload ends in the five-argument one, which writes through jr and also through
' the statistics layer js. While a marker file exists on disk, the push overloads write nothing
' and return 0. SendStatistics claims a sending flag in jr and reads one batch of pending rows. It
' packs the batch as compressed Base64 XML with ToCompressSend, sends it, marks the returned ids
' with UpdateSended, and releases the flag in its Finally block.
Imports LORVAVEX.MINETRA.CoreFoundation.Welravia.EntityObjects
Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.Classes

Namespace Welravia.BusinessLayer
    Public Class CLS_Bitacora
        ''' <summary>
        ''' Data-layer instance that every query, write, cleanup and the sending-state flag in this
        ''' class are delegated to.
        ''' </summary>
        Private jr As New LORVAVEX.MINETRA.CoreFoundation.Welravia.DataLayer.CLS_Bitacora
        ''' <summary>
        ''' Only the five-argument user-based PushBitacora writes through this statistics layer.
        ''' </summary>
        Private js As New LORVAVEX.MINETRA.CoreFoundation.Corp.BusinessLayer.CLS_BitacoraEstadisticas_BAL

        ''' <summary>
        ''' Only jr receives the connection string; js is not given it here.
        ''' </summary>
        Public Property ConnectionString() As String
            Get
                Return jr.ConnectionString
            End Get
            Set(ByVal value As String)
                Me.jr.ConnectionString = value
            End Set
        End Property


        <Obsolete("Función obsoleta")> _
        Public Function PushBitacora(ByVal UserId As Int32, ByVal LogType As CLS_BitacoraInfo.eType, ByVal LogMessage As String, ByVal StationName As String) As Int32

            ' While the marker file exists, nothing is logged and 0 is returned in place of a log
            ' id.
            If Me.NotificationRequired() Then
                Return 0
            End If

            Return Me.jr.PushBitacora(UserId, LogType, LogMessage, StationName)
        End Function

        <Obsolete("Función obsoleta")> _
        Public Function PushBitacora(ByVal UserId As Int32, ByVal LogType As CLS_BitacoraInfo.eType, ByVal LogMessage As String) As Int32
            If Me.NotificationRequired Then Return 0
            ' The local machine name becomes the station name.
            Return Me.jr.PushBitacora(UserId, LogType, LogMessage, System.Windows.Forms.SystemInformation.ComputerName)
        End Function

        Public Function PushBitacora(ByVal User As CLS_USUARIO, ByVal LogType As CLS_BitacoraInfo.eType, ByVal LogMessage As String, ByVal formName As String, ByVal element As CLS_OptionTypeInfo.eMinetraElement) As Integer
            If Me.NotificationRequired Then Return 0
            ' The id returned by jr is the method's result; String.Empty fills the final argument.
            Dim logId As Integer = Me.jr.PushBitacora(User, LogType, LogMessage, System.Windows.Forms.SystemInformation.ComputerName, [GLOBAL].SateliteProductName, formName, element, String.Empty)
            ' The project code is sent only when it is numeric, otherwise 0. The js call's result
            ' is not used.
            Me.js.PushBitacora(User, LogType, LogMessage, formName, element, If(IsNumeric([GLOBAL].CONFIG.ProjectCode), [GLOBAL].CONFIG.ProjectCode, 0))
            Return logId
        End Function

        Public Function PushBitacora(ByVal User As CLS_USUARIO, ByVal LogType As CLS_BitacoraInfo.eType, ByVal LogMessage As String, ByVal element As CLS_OptionTypeInfo.eMinetraElement) As Integer
            ' An empty form name is used.
            Return Me.PushBitacora(User, LogType, LogMessage, String.Empty, element)
        End Function

        Public Function PushBitacora(ByVal User As CLS_USUARIO, ByVal LogType As CLS_BitacoraInfo.eType, ByVal LogMessage As String, ByVal formName As String) As Integer
            ' IndefinidoFirstValue is the default element.
            Return Me.PushBitacora(User, LogType, LogMessage, formName, CLS_OptionTypeInfo.eMinetraElement.IndefinidoFirstValue)
        End Function

        Public Function PushBitacora(ByVal User As CLS_USUARIO, ByVal LogType As CLS_BitacoraInfo.eType, ByVal LogMessage As String) As Integer
            ' Both defaults apply: empty form name and IndefinidoFirstValue.
            Return Me.PushBitacora(User, LogType, LogMessage, String.Empty, CLS_OptionTypeInfo.eMinetraElement.IndefinidoFirstValue)
        End Function

        ''' <summary>
        ''' Report, query and cleanup methods pass straight to jr and skip the marker-file check.
        ''' </summary>
        Public Function GetSimpleReport(ByVal InitialDate As DateTime, ByVal FinalDate As DateTime) As System.Data.DataTable
            Return Me.jr.GetSimpleReport(InitialDate, FinalDate)
        End Function

        Public Function GetSimpleReport(ByVal InitialDate As DateTime, ByVal FinalDate As DateTime, ByVal UserId As String) As System.Data.DataTable
            Return Me.jr.GetSimpleReport(InitialDate, FinalDate, UserId)
        End Function

        Public Function ExisteEnBitacora(ByVal InitialDate As DateTime, ByVal FinalDate As DateTime, ByVal TipoBitacora As CLS_BitacoraInfo.eType) As Boolean
            Return Me.jr.ExisteEnBitacora(InitialDate, FinalDate, TipoBitacora)
        End Function

        Public Function GetBitacora(ByVal InitialDate As DateTime, ByVal FinalDate As DateTime, ByVal TipoBitacora As CLS_BitacoraInfo.eType, ByVal Mensaje As String) As List(Of CLS_BitacoraInfo)
            Return Me.jr.GetBitacora(InitialDate, FinalDate, TipoBitacora, Mensaje)
        End Function

        Public Function SpaceUsed(ByVal Dias As Int32) As Single
            Return Me.jr.SpaceUsed(Dias)
        End Function

        Public Function CleanBitacora(ByVal Dias As Int32) As Boolean
            Return Me.jr.CleanBitacora(Dias)
        End Function

        ''' <summary>
        ''' Checks a fixed local path on each push, so creating or deleting that file changes
        ''' logging without a restart.
        ''' </summary>
        Private Function NotificationRequired() As Object
            Return System.IO.File.Exists("C:/ARCHIVOS DE PROGRAMA/MINETRA/SC-500/modo administrador.txt")
        End Function

        ''' <summary>
        ''' The caller supplies a connection string here rather than using the ConnectionString
        ''' property.
        ''' </summary>
        Public Function GetSCCBitacora(ByVal ConnectionString As String) As System.Data.DataTable
            Return Me.jr.GetSCCBitacora(ConnectionString)
        End Function

        Public Function GetBitacora(ByVal Row As DataRow) As CLS_BitacoraInfo
            Return Me.jr.GetBitacora(Row)
        End Function

        Public Function UpdateSCCBitacora(ByVal Id As Integer, ByVal ConnectionString As String) As Boolean
            Return Me.jr.UpdateSCCBitacora(Id, ConnectionString)
        End Function

        Public Sub SendStatisticsAsync()
            ' Runs SendStatistics on a thread-pool thread without awaiting it. SendStatistics
            ' catches its own exceptions, so the task does not end faulted.
            Threading.Tasks.Task.Run(AddressOf Me.SendStatistics)
        End Sub

        Public Sub SendStatistics()
            ' Becomes True only after the pending check passes, so the Finally block resets the
            ' flag only when this call got past that check.
            Dim usedState As Boolean = False

            Try
                'Se verifica si existen registros pendientes de ser enviados.
                If Me.jr.VerifySendingStatistics = False Then Exit Sub

                'Se indica que ya se esta enviando la información
                usedState = True

                'Se validar si el usuario configuro para enviar estadisticas
                Dim config As New CLS_ClientConfiguration
                ' Exiting here still reaches the Finally block, and the flag is reset because
                ' usedState is already True.
                If Not config.GetConfig.SendStatistics Then Exit Sub


                Dim service As New LORVAVEX.EVRERA.BusinessLayer.CLS_SupportServiceModel("http://supportcenter.example/WS/Service.svc")
                With service
                    ' Sends and opens time out after 30 seconds and closes after one minute;
                    ' replies larger than 5242880 bytes are rejected.
                    .WSHttpBinding_.SendTimeout = TimeSpan.Parse("00:00:30")
                    .WSHttpBinding_.CloseTimeout = TimeSpan.Parse("00:01:00")
                    .WSHttpBinding_.OpenTimeout = TimeSpan.Parse("00:00:30")
                    .WSHttpBinding_.MaxReceivedMessageSize = 5242880

                    Dim credentials As New db.SupportData
                    ' The client reuses the binding and endpoint that the service object
                    ' configured.
                    Dim client As New CoreFoundation.StatisticalService.ServiceClient(.WSHttpBinding_, .EndpointAddress_)
                    With client
                        .ClientCredentials.UserName.UserName = credentials.WsUser
                        .ClientCredentials.UserName.Password = credentials.WsPassword

                        Try
                            'Se intenta tres veces enviar la información
                            Dim attempts As Integer = 3

                            ' One call sends at most one batch. After a batch is handled, or the
                            ' send retries run out, the loop is left; remaining pending rows wait
                            ' for the next call.
                            While (attempts > 0)
                                Try
                                    Dim result() As Integer

                                    'Se cuenta el numero de registros que se envían.
                                    Dim dtPending As DataTable = Me.jr.GetTopBitacora

                                    ' A Nothing or empty batch ends the loop without contacting
                                    ' the service.
                                    If dtPending Is Nothing OrElse dtPending.Rows.Count = 0 Then Exit While


                                    'Se comprimen los datos para el envio de la información
                                    Dim package As String = ToCompressSend(dtPending)

                                    Dim RetryTimes As Integer = 3
                                    ' Up to three sends of the same package with 30-second pauses.
                                    ' For example, RetryTimes goes 3 to 2 (sleep), 2 to 1 (sleep),
                                    ' 1 to 0 (Exit Sub); the Finally blocks still close the client
                                    ' and reset the flag.
                                    While (RetryTimes > 0)
                                        Try
                                            'Se envia la información al WS
                                            result = client.SaveStatistics(package)

                                            'Si se logro guardar todo se actualiza el indicador
                                            UpdateSended(dtPending, result)

                                            ' An exception thrown by UpdateSended is caught below
                                            ' and counts as a failed send, so the same package is
                                            ' sent again.
                                            Exit While

                                        Catch ex As Exception
                                            'Si sobrepasa cierta memoria
                                            'Se agota el número de intentos
                                            RetryTimes -= 1

                                            ' An inner exception with this exact message, compared
                                            ' after uppercasing and trimming, ends the whole call
                                            ' at once without further retries.
                                            If ex.InnerException IsNot Nothing AndAlso ex.InnerException.Message.ToUpper.Trim() = "INSUFFICIENT MEMORY TO CONTINUE THE EXECUTION OF THE PROGRAM." Then
                                                'Se sobrepaso la capacidad de procesamiento del WebService
                                                Exit Sub
                                            Else
                                                If RetryTimes > 0 Then
                                                    System.Threading.Thread.Sleep(30000)
                                                Else
                                                    Exit Sub
                                                End If
                                            End If
                                        End Try
                                    End While

                                    Exit While

                                Catch ex As Exception
                                    ' Reached when reading or packing the batch throws. There are
                                    ' three attempts in all, with a 60-second wait between them
                                    ' and none after the last; then the loop ends normally.
                                    attempts -= 1
                                    If attempts > 0 Then
                                        System.Threading.Thread.Sleep(60000)
                                    End If
                                End Try
                            End While

                        Finally
                            ' The client is closed when Opened; in any other state it is aborted.
                            If client.State = ServiceModel.CommunicationState.Opened Then client.Close() Else client.Abort()
                        End Try
                    End With
                End With

            Catch ex As Exception
                ' Errors outside the retry loops are only written to the console, never rethrown.
                Console.WriteLine(String.Format("Excepcion al eviar los registros de bitacora. {0}", ex.Message), ex)

            Finally
                'Si se ejecuto de manera exitosa o hubo error, se indica que el proceso de envio se libera.
                If usedState Then Me.jr.ResetSendingStatistics()
            End Try
        End Sub

        ''' <summary>
        ''' Returns an empty string for a Nothing or zero-row table. Otherwise each row goes through
        ''' jr.GetBitacora and becomes one register with its fields in a fixed order. The whole XML
        ''' text is compressed with CLS_GZip and Base64-encoded.
        ''' </summary>
        Private Function ToCompressSend(ByVal dataTable As DataTable) As String

            Try
                Dim result As String = String.Empty

                'Se obtiene la cadena de informacion a enviar en formato XML.
                If Not dataTable Is Nothing Then
                    If dataTable.Rows.Count > 0 Then
                        Dim xmlStringBuilder As New System.Text.StringBuilder("<?xml version=""1.0"" encoding=""UTF-8""?>")
                        Dim BitacoraInfo As CLS_BitacoraInfo
                        Dim BitacoraDataRow As DataRow

                        With xmlStringBuilder
                            For Each BitacoraDataRow In dataTable.Rows
                                BitacoraInfo = Me.jr.GetBitacora(BitacoraDataRow)
                                .Append("<register>")
                                .AppendFormat("<id>{0}</id>", BitacoraInfo.Id)
                                ' For example, a creation date of 5 March 2024 14:07:09 is written
                                ' as 05/03/2024 14:07:09.
                                .AppendFormat("<id>{0}</id>", BitacoraInfo.CreationDate.ToString("dd/MM/yyyy HH:mm:ss"))
                                .AppendFormat("<id>{0}</id>", Integer.Parse(BitacoraInfo.LogType))
                                .AppendFormat("<id>{0}</id>", BitacoraInfo.Message)
                                .AppendFormat("<id>{0}</id>", BitacoraInfo.ModuBita)
                                .AppendFormat("<id>{0}</id>", BitacoraInfo.FormBita)
                                .AppendFormat("<id>{0}</id>", BitacoraInfo.ElmtBita)
                                .AppendFormat("<id>{0}</id>", BitacoraInfo.Version)
                                .AppendFormat("<id>{0}</id>", BitacoraInfo.UsrNameBita)
                                ' The same numeric-or-0 rule for the project code as in
                                ' PushBitacora. The license serial is repeated in every register.
                                .AppendFormat("<id>{0}</id>", If(IsNumeric([GLOBAL].CONFIG.ProjectCode), [GLOBAL].CONFIG.ProjectCode, 0))
                                .AppendFormat("<serial>{0}</serial>", [GLOBAL].CONFIG.LicenseSerial)
                            Next
                        End With

                        result = Convert.ToBase64String(LORVAVEX.EVRERA.BusinessLayer.CLS_GZip.CompressString(xmlStringBuilder.ToString))
                    End If
                End If

                Return result

            Catch ex As Exception
                ' Any failure is wrapped and reaches the outer catch in SendStatistics, where it
                ' counts as one failed attempt.
                Throw New Exception(String.Format("No se creo el paquete a comprimir. {0}", ex.Message), ex)
            End Try
        End Function

        ''' <summary>
        ''' Marks the sent column 1 only on rows whose ID is in result; a Nothing result marks none.
        ''' For example, a batch with ids 10, 11 and 12 and a result of {10, 12} marks 10 and 12 and
        ''' leaves 11 unmarked. The whole table, marked rows or not, is then handed to
        ''' UpdateSentAttempt.
        ''' </summary>
        Private Sub UpdateSended(ByVal dataTable As DataTable, ByVal result() As Integer)
            Try
                For Each dataRow As DataRow In dataTable.Rows
                    If Not result Is Nothing AndAlso result.Contains(CInt(dataRow(db.Bitacora.ID))) Then
                        dataRow(db.Bitacora.COLUMN_ENVIADO) = 1
                    End If
                Next

                'Se actualiza el valor de intento de envio
                Me.jr.UpdateSentAttempt(dataTable)

            Catch ex As Exception
                ' The wrapped exception is caught by the send retry loop in SendStatistics.
                Throw New Exception(String.Format("No se actualizaron datos enviados de bitacora. {0}", ex.Message), ex)
            End Try
        End Sub

        Private Sub CleanSend()
            Me.jr.CleanSent()
        End Sub
    End Class
End Namespace
