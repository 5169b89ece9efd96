Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer

Namespace CHK_NET.DataLayer

    ''' <summary>
    ''' The satellites (products) installed in a project, table SATELLITES of the project's system
    ''' database, one row per program code, with the columns of CLS_SatelliteInfo.FieldName.
    ''' Program codes are compared without case. A satellite that is unregistered stays in the
    ''' table, inactive, so registering it again keeps its expiration date.
    ''' </summary>
    Public Class CLS_SatelliteDAL
        Public Const TableName As String = "SATELLITES"

        Private m_ConnectionString As String

        ''' <summary>
        ''' The connection set here, or else the open project's system connection.
        ''' </summary>
        Public Property ConnectionString As String
            Get
                If String.IsNullOrEmpty(m_ConnectionString) AndAlso [GLOBAL].CONFIG IsNot Nothing Then Return [GLOBAL].CONFIG.SystemConnectionString
                Return m_ConnectionString
            End Get
            Set(value As String)
                m_ConnectionString = value
            End Set
        End Property

        ''' <summary>
        ''' The active satellite with that program code; Nothing when it is not installed.
        ''' </summary>
        Public Function GetSatellite(ProgramCode As String) As CLS_SatelliteInfo
            Dim dt As DataTable = SqlHelper.ExecuteDatatable("SELECT * FROM SATELLITES WHERE UPPER(ProgramCode) = UPPER(@ProgramCode) AND IsActive = 1", ConnectionString,
                                                             SqlParam("@ProgramCode", ProgramCode))
            If dt.Rows.Count = 0 Then Return Nothing
            Return GetEntityObject(dt.Rows(0))
        End Function

        ''' <summary>
        ''' The active satellites, by program code.
        ''' </summary>
        Public Function GetSatellites() As List(Of CLS_SatelliteInfo)
            Return GetSatellites(ConnectionString)
        End Function

        Public Function GetSatellites(ConnectionString As String) As List(Of CLS_SatelliteInfo)
            Return GetList("SELECT * FROM SATELLITES WHERE IsActive = 1 ORDER BY ProgramCode", ConnectionString)
        End Function

        ''' <summary>
        ''' Every satellite ever registered, the unregistered ones included.
        ''' </summary>
        Public Function GetAllSatellites() As List(Of CLS_SatelliteInfo)
            Return GetList("SELECT * FROM SATELLITES ORDER BY ProgramCode", ConnectionString)
        End Function

        ''' <summary>
        ''' Registers the installed version. A new satellite starts its evaluation today: its
        ''' expiration date is the registration date. A known one is made active again with the new
        ''' version and keeps its dates and serial key.
        ''' </summary>
        Public Function RegisterSatellite(ProgramCode As String, Version As String) As Boolean
            If Exists(ProgramCode) Then
                Return SqlHelper.ExecuteNonQuery("UPDATE SATELLITES SET Version = @Version, IsActive = 1 WHERE UPPER(ProgramCode) = UPPER(@ProgramCode)", ConnectionString,
                                                 SqlParam("@Version", Version), SqlParam("@ProgramCode", ProgramCode)) > 0
            End If
            Return Insert(ProgramCode, Version, Nothing, Date.Today)
        End Function

        ''' <summary>
        ''' Registers the installed version with the expiration date given.
        ''' </summary>
        Public Function RegisterSatellite(ProgramCode As String, Version As String, ExpirationDate As Date) As Boolean
            If Exists(ProgramCode) Then
                Return SqlHelper.ExecuteNonQuery("UPDATE SATELLITES SET Version = @Version, ExpirationDate = @ExpirationDate, IsActive = 1 WHERE UPPER(ProgramCode) = UPPER(@ProgramCode)", ConnectionString,
                                                 SqlParam("@Version", Version), SqlParam("@ExpirationDate", ExpirationDate), SqlParam("@ProgramCode", ProgramCode)) > 0
            End If
            Return Insert(ProgramCode, Version, Nothing, ExpirationDate)
        End Function

        ''' <summary>
        ''' Stores the serial key of a satellite. The licence stays disabled (FIELD07) until a
        ''' verification enables it through UpdateSatellite. A satellite not registered yet is
        ''' added, its evaluation starting today.
        ''' </summary>
        Public Function RegisterSatelliteSerialKey(ByVal ProgramCode As String, ByVal SerialKey As String) As Boolean
            If Exists(ProgramCode) Then
                Return SqlHelper.ExecuteNonQuery("UPDATE SATELLITES SET SerialKey = @SerialKey WHERE UPPER(ProgramCode) = UPPER(@ProgramCode)", ConnectionString,
                                                 SqlParam("@SerialKey", SerialKey), SqlParam("@ProgramCode", ProgramCode)) > 0
            End If
            Return Insert(ProgramCode, Nothing, SerialKey, Date.Today)
        End Function

        Public Function RegisterSatelliteSerialKey(ProgramCode As String, SerialKey As String, ExpirationDate As Date) As Boolean
            If Exists(ProgramCode) Then
                Return SqlHelper.ExecuteNonQuery("UPDATE SATELLITES SET SerialKey = @SerialKey, ExpirationDate = @ExpirationDate WHERE UPPER(ProgramCode) = UPPER(@ProgramCode)", ConnectionString,
                                                 SqlParam("@SerialKey", SerialKey), SqlParam("@ExpirationDate", ExpirationDate), SqlParam("@ProgramCode", ProgramCode)) > 0
            End If
            Return Insert(ProgramCode, Nothing, SerialKey, ExpirationDate)
        End Function

        ''' <summary>
        ''' Marks the satellite inactive; its row, dates and key stay.
        ''' </summary>
        Public Function UnRegisterSatellite(ProgramCode As String) As Boolean
            Return SqlHelper.ExecuteNonQuery("UPDATE SATELLITES SET IsActive = 0 WHERE UPPER(ProgramCode) = UPPER(@ProgramCode)", ConnectionString,
                                             SqlParam("@ProgramCode", ProgramCode)) > 0
        End Function

        ''' <summary>
        ''' Records a licence verification; returns the number of rows changed.
        ''' </summary>
        Public Function UpdateSatellite(ProgramCode As String, ExpirationDate As Date, VerificationDate As Date, LicenseEnabled As Boolean) As Integer
            Return SqlHelper.ExecuteNonQuery("UPDATE SATELLITES SET ExpirationDate = @ExpirationDate, FIELD06 = @VerificationDate, FIELD07 = @LicenseEnabled WHERE UPPER(ProgramCode) = UPPER(@ProgramCode)", ConnectionString,
                                             SqlParam("@ExpirationDate", ExpirationDate), SqlParam("@VerificationDate", VerificationDate), SqlParam("@LicenseEnabled", LicenseEnabled), SqlParam("@ProgramCode", ProgramCode))
        End Function

        Private Function Exists(ProgramCode As String) As Boolean
            Return CInt(SqlHelper.ExecuteScalar("SELECT COUNT(*) FROM SATELLITES WHERE UPPER(ProgramCode) = UPPER(@ProgramCode)", ConnectionString,
                                                SqlParam("@ProgramCode", ProgramCode))) > 0
        End Function

        Private Function Insert(ProgramCode As String, Version As String, SerialKey As String, ExpirationDate As Date) As Boolean
            Return SqlHelper.ExecuteNonQuery("INSERT INTO SATELLITES (ProgramCode, SerialKey, CreationDate, IsActive, ExpirationDate, Version, FIELD07) VALUES (@ProgramCode, @SerialKey, @CreationDate, 1, @ExpirationDate, @Version, 0)", ConnectionString,
                                             SqlParam("@ProgramCode", ProgramCode), SqlParam("@SerialKey", SerialKey), SqlParam("@CreationDate", Now),
                                             SqlParam("@ExpirationDate", ExpirationDate), SqlParam("@Version", Version)) > 0
        End Function

        Private Function GetList(Sql As String, ConnectionString As String) As List(Of CLS_SatelliteInfo)
            Dim Satellites As New List(Of CLS_SatelliteInfo)
            For Each Row As DataRow In SqlHelper.ExecuteDatatable(Sql, ConnectionString).Rows
                Satellites.Add(GetEntityObject(Row))
            Next
            Return Satellites
        End Function

        Private Function GetEntityObject(Row As DataRow) As CLS_SatelliteInfo
            Return New CLS_SatelliteInfo With {
                .ProgramCode = Text(Row(CLS_SatelliteInfo.FieldName.ProgramCode)),
                .SerialKey = Text(Row(CLS_SatelliteInfo.FieldName.SerialKey)),
                .CreationDate = DateValue(Row(CLS_SatelliteInfo.FieldName.CreationDate)),
                .IsActive = Flag(Row(CLS_SatelliteInfo.FieldName.IsActive)),
                .ExpirationDate = DateValue(Row(CLS_SatelliteInfo.FieldName.ExpirationDate)),
                .Version = Text(Row(CLS_SatelliteInfo.FieldName.Version)),
                .VerificationDate = DateValue(Row(CLS_SatelliteInfo.FieldName.VerificationDate)),
                .LicenseEnabled = Flag(Row(CLS_SatelliteInfo.FieldName.LicenseEnabled))}
        End Function

        Private Shared Function Text(Value As Object) As String
            Return If(IsDBNull(Value), String.Empty, CStr(Value).Trim())
        End Function

        Private Shared Function DateValue(Value As Object) As Date
            Return If(IsDBNull(Value), Date.MinValue, CDate(Value))
        End Function

        Private Shared Function Flag(Value As Object) As Boolean
            Return Not IsDBNull(Value) AndAlso CBool(Value)
        End Function

    End Class
End Namespace
