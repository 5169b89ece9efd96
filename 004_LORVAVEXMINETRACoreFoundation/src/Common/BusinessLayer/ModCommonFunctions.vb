' Holds shared business-layer helpers: SMTP connection settings, three GetDataTable overloads that
' check their arguments and pass the query to DataLayer.Functions, and a character-stripping
' routine. Each GetDataTable overload writes any failure to the console and throws it again,
' including a failure of its own argument check, so callers still see the exception. Module fields
' are set once, on first use of the module, and the two decrypted SMTP values are produced at that
' point.
Imports LORVAVEX.MINETRA.CoreFoundation.MinetraLicenseService
Imports LORVAVEX.EVRERA.BusinessLayer

Namespace Common.BusinessLayer
Public Module ModCommonFunctions

    Public LorvavexSmtpServer As String = "smtp.gmail.com"
    Public LorvavexSmtpPort As Integer = 587
    ''' <summary>
    ''' The login and password are stored encrypted and are decrypted by
    ''' CLS_Encryption.AES256_Decrypt while the module initialises. If that call throws, the first
    ''' use of the module fails with a type initialisation error.
    ''' </summary>
    Public LorvavexSmtpLogin As String = CLS_Encryption.AES256_Decrypt("F4Kn9nmtw4UT4WCk4h+pwR98b8/h8TbYBlVR4dbw5dnL5vVTnoO8Or6k6Dja0MCm")
    Public LorvavexSmtpPass As String = CLS_Encryption.AES256_Decrypt("3pe8LSCuJUsSSHEICthhNXrWItR26JfuggoNR8O4Fjw=")
    Enum Systems
        eBook
        Welravia
        Password
    End Enum

    ''' <summary>
    ''' The checks use Trim, so a statement or connection string made only of spaces is rejected
    ''' before it reaches the data layer. ProgressValue and ProgressMaximum are passed on by
    ''' reference, so anything the data layer writes to them reaches the caller.
    ''' </summary>
    Public Function GetDataTable(ByVal SQLStatement As String, ByVal ConnectionString As String, ByRef ProgressValue As Integer, ByRef ProgressMaximum As Integer) As DataTable
        Dim result As DataTable = Nothing
        Try
            If Not SQLStatement Is Nothing AndAlso SQLStatement.Trim <> String.Empty AndAlso Not ConnectionString Is Nothing AndAlso ConnectionString.Trim <> String.Empty Then
                Dim tempresult As DataTable = DataLayer.Functions.GetDataTable(SQLStatement, ConnectionString, ProgressValue, ProgressMaximum)
                result = tempresult
            Else
                Throw New Exception("TableName or Connection string is inavlid.")
            End If
        Catch exp As Exception
            Console.WriteLine("Error in GetDataTable: " & exp.Message)
            Throw exp
        End Try
        Return result
    End Function

    Public Function GetDataTable(ByVal SQLStatement As String, ByVal ConnectionString As String) As DataTable
        Dim result As DataTable = Nothing
        Try
            If Not SQLStatement Is Nothing AndAlso SQLStatement.Trim <> String.Empty AndAlso Not ConnectionString Is Nothing AndAlso ConnectionString.Trim <> String.Empty Then
                Dim tempresult As DataTable = DataLayer.Functions.GetDataTable(SQLStatement, ConnectionString)
                result = tempresult
            Else
                Throw New Exception("TableName or Connection string is inavlid.")
            End If
        Catch exp As Exception
            Console.WriteLine("Error in GetDataTable: " & exp.Message)
            Throw exp
        End Try
        Return result
    End Function

    '<param name="Fields">pass list(of string) with all fields to return</param>' 
    '<param name="TableName">Name of the table to query (Passed as parameter because of Transactioning)</param>' 
    '<param name="FilterString">Append WHERE clause if it's necessary, do not append Where keyword</param>' 
    Public Function GetDataTable(ByVal Fields As List(Of String), ByVal TableName As String, ByVal FilterString As String, ByVal ConnectionString As String, ByRef ProgressValue As Integer, ByRef ProgressMaximum As Integer) As DataTable
        Dim result As DataTable = Nothing
        Try
            ' This check uses IsNullOrEmpty, unlike the two overloads above, so a table name made
            ' of spaces passes. Fields and FilterString are not checked and go to the data layer
            ' as given.
            If Not String.IsNullOrEmpty(TableName) AndAlso (Not String.IsNullOrEmpty(ConnectionString)) Then
                Dim tempresult As DataTable = DataLayer.Functions.GetDataTable(Fields, TableName, FilterString, ConnectionString, ProgressValue, ProgressMaximum)
                result = tempresult
            Else
                Throw New Exception("TableName or Connection string is inavlid.")
            End If
        Catch exp As Exception
            Console.WriteLine("Error in GetDataTable: " & exp.Message)
            Throw exp
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Removes every occurrence of each character in NotAllowedChars, handling one character per
    ''' pass. For example, the source "a-b_c" with the characters "-_" gives "ab_c" after the first
    ''' pass and "abc" after the second. A null or empty NotAllowedChars returns the source
    ''' unchanged.
    ''' </summary>
    Public Function RemoveNotAllowedChars(ByVal stringSource As String, ByVal NotAllowedChars As String) As String

        Try

            If Not String.IsNullOrEmpty(NotAllowedChars) Then
                Dim chars As String = NotAllowedChars
                Dim i As Integer
                For i = 0 To chars.Length - 1
                    Dim c As Char = chars.Chars(i)
                    stringSource = Replace(stringSource, c.ToString, String.Empty)
                Next
            End If
            Return stringSource
        Catch ex As Exception
            Dim stringmsg As String = "RemoveNotAllowedChars Error: " & ex.Message
            Console.WriteLine(stringmsg)
            Throw ex
        End Try

    End Function

End Module
End Namespace
