' Stand-in for Oracle.ManagedDataAccess.Client (Oracle's data provider), written from this project's
' callers (001 TableScriptBuilder's Oracle branch): no Oracle server is available here, so opening a
' connection or filling from one throws NotSupportedException.

Public Class OracleConnection
    Public Sub New(ByVal connectionString As String)
    End Sub

    Public Sub Open()
        Throw New NotSupportedException("No Oracle server is available: Oracle.ManagedDataAccess is a stand-in.")
    End Sub

    Public Sub Close()
    End Sub
End Class

Public Class OracleDataAdapter
    Public Sub New(ByVal selectCommandText As String, ByVal selectConnection As OracleConnection)
    End Sub

    Public Function Fill(ByVal dataSet As DataSet, ByVal srcTable As String) As Integer
        Throw New NotSupportedException("No Oracle server is available: Oracle.ManagedDataAccess is a stand-in.")
    End Function
End Class
