Namespace DataAccess
''' <summary>
''' The general data accessor; it works on SQL Server through CLS_SQL_DATA, so it can be cast to
''' that class.
''' </summary>
Public Class CLS_DATA
    Inherits CLS_SQL_DATA

    Public Sub New(ByVal ConnectionString As String)
        MyBase.New(ConnectionString)
    End Sub

End Class
End Namespace
