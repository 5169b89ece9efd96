' Runs one of two stored procedures against the database named by CONFIG.CONN_STRING_BOOK, passing
' integer keys as parameters. GUARDAR_ sends a block key and a document number, and ACTUALIZAR_
' sends those plus a third key. Each shared method opens its own connection and runs the procedure
' without reading results. It then closes and disposes everything in Finally, so no state is kept
' and the calls may come in any order.
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.GLOBAL

Namespace eBook
Public Class CLS_IDRELACIONAL

    Public Shared Sub GUARDAR_(ByVal CVE_BLOQ As Integer, ByVal NUM_DOC As Integer)
        Dim CN As SqlConnection = Nothing
        Dim CMD As SqlCommand = Nothing
        Try
            Dim connection_string As String = CONFIG.CONN_STRING_BOOK
            CN = New SqlConnection(connection_string)

            CN.Open()
            CMD = New SqlCommand()
            CMD.Connection = CN
            Dim valTime As Integer = CMD.Connection.ConnectionTimeout
            ' 99 is in seconds and limits only the running of the procedure, not the opening of
            ' the connection.
            CMD.CommandTimeout = 99
            CMD.CommandText = "SP_IMG_RELACIONAL_AAD004"
            CMD.CommandType = CommandType.StoredProcedure
            ' AddWithValue infers the SQL type from the .NET Integer, so both values go as int.
            CMD.Parameters.AddWithValue("@CVE_BLOQ", CVE_BLOQ)
            CMD.Parameters.AddWithValue("@NUM_DOC", NUM_DOC)
            CMD.ExecuteNonQuery()
        Catch ex As Exception
            ' Failures are shown to the user and then rethrown, so the caller can tell that
            ' the row was not saved.
            MessageBox.Show("Ocurrió un error al insertar el registro." & ex.Message)
            Throw
        Finally
            ' Runs on success and failure alike, and the Nothing checks cover a failure that
            ' happens before the connection or command exists.
            If CN IsNot Nothing Then CN.Close()
            If CMD IsNot Nothing Then CMD.Dispose()
            If CN IsNot Nothing Then CN.Dispose()
        End Try
    End Sub

    Public Shared Sub ACTUALIZAR_(ByVal CVE_BLOQ As Integer, ByVal NUM_DOC As Integer, ByVal CVE_ENC As Integer)
        Dim CN As SqlConnection = Nothing
        Dim CMD As SqlCommand = Nothing
        Try
            Dim connection_string As String = CONFIG.CONN_STRING_BOOK
            CN = New SqlConnection(connection_string)

            CN.Open()
            CMD = New SqlCommand()
            CMD.Connection = CN
            Dim valTime As Integer = CMD.Connection.ConnectionTimeout
            CMD.CommandTimeout = 99
            CMD.CommandText = "SP_UPD_REL_COI_AAD004"
            CMD.CommandType = CommandType.StoredProcedure
            CMD.Parameters.AddWithValue("@CVE_BLOQ", CVE_BLOQ)
            CMD.Parameters.AddWithValue("@NUM_DOC", NUM_DOC)
            ' CVE_ENC is the only input added to those of GUARDAR_, and the first two parameters
            ' match it by name and type.
            CMD.Parameters.AddWithValue("@CVE_ENC", CVE_ENC)
            CMD.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show("Ocurrió un error al actualizar el registro." & ex.Message)
            ' A bare Throw keeps the original exception and stack trace for the caller.
            Throw
        Finally
            If CN IsNot Nothing Then CN.Close()
            If CMD IsNot Nothing Then CMD.Dispose()
            If CN IsNot Nothing Then CN.Dispose()
        End Try
    End Sub

End Class
End Namespace
