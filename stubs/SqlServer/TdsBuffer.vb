' Stand-in for Microsoft SQL Server: writes and reads the TDS byte forms (little-endian numbers,
' UCS-2 strings, tokens and the values of the column types the stand-in answers with).
Imports System.IO
Imports System.Numerics
Imports System.Text

''' <summary>The TDS type a result column is sent as.</summary>
Friend Enum ColumnKind
    Int
    BigInt
    SmallInt
    TinyInt
    Bit
    Float
    [Decimal]
    DateTime
    Guid
    NVarChar
    VarBinary
End Enum

Friend Class TdsBuffer

    ''' <summary>SQL_Latin1_General_CP1_CI_AS, the collation announced at login and sent with every string column.</summary>
    Public Shared ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}

    Private ReadOnly _stream As New MemoryStream()

    Public Function ToArray() As Byte()
        Return _stream.ToArray()
    End Function

    Public ReadOnly Property Length As Integer
        Get
            Return CInt(_stream.Length)
        End Get
    End Property

    Public Sub [Byte](ByVal value As Integer)
        _stream.WriteByte(CByte(value And &HFF))
    End Sub

    Public Sub Bytes(ByVal value As Byte())
        _stream.Write(value, 0, value.Length)
    End Sub

    Public Sub Word16(ByVal value As Integer)
        [Byte](value)
        [Byte](value >> 8)
    End Sub

    Public Sub Int(ByVal value As Integer)
        Bytes(BitConverter.GetBytes(value))
    End Sub

    Public Sub [Long](ByVal value As Long)
        Bytes(BitConverter.GetBytes(value))
    End Sub

    Public Sub Unicode(ByVal value As String)
        Bytes(Encoding.Unicode.GetBytes(value))
    End Sub

    ''' <summary>B_VARCHAR: a length in characters (one byte) and UCS-2 text.</summary>
    Public Sub BVarChar(ByVal value As String)
        [Byte](value.Length)
        Unicode(value)
    End Sub

    ''' <summary>US_VARCHAR: a length in characters (two bytes) and UCS-2 text.</summary>
    Public Sub UsVarChar(ByVal value As String)
        Word16(value.Length)
        Unicode(value)
    End Sub

    ''' <summary>A token with a two-byte length of its body.</summary>
    Public Sub Token(ByVal type As Integer, ByVal body As TdsBuffer)
        [Byte](type)
        Word16(body.Length)
        Bytes(body.ToArray())
    End Sub

    ''' <summary>DONE, DONEPROC or DONEINPROC; command is the statement's kind (&amp;HC1 SELECT, which SqlClient counts only after rows).</summary>
    Public Sub Done(ByVal token As Integer, ByVal status As Integer, ByVal count As Long, Optional ByVal command As Integer = 0)
        [Byte](token)
        Word16(status)
        Word16(command)
        [Long](count)
    End Sub

    Public Sub EnvChange(ByVal type As Integer, ByVal newValue As String, ByVal oldValue As String)
        Dim body As New TdsBuffer()
        body.Byte(type)
        body.BVarChar(newValue)
        body.BVarChar(oldValue)
        Token(&HE3, body)
    End Sub

    Public Sub EnvChangeBinary(ByVal type As Integer, ByVal newValue As Byte(), ByVal oldValue As Byte())
        Dim body As New TdsBuffer()
        body.Byte(type)
        body.Byte(newValue.Length)
        body.Bytes(newValue)
        body.Byte(oldValue.Length)
        body.Bytes(oldValue)
        Token(&HE3, body)
    End Sub

    ''' <summary>
    ''' The ERROR token always carries state 1, line number 1 and an empty procedure name in this
    ''' stub, whereas SQL Server sends the real state, line and procedure where the error arose.
    ''' </summary>
    Public Sub [Error](ByVal number As Integer, ByVal severity As Integer, ByVal message As String)
        Dim body As New TdsBuffer()
        body.Int(number)
        body.Byte(1)
        body.Byte(severity)
        body.UsVarChar(message)
        body.BVarChar(Environment.MachineName)
        body.BVarChar("")
        body.Int(1)
        Token(&HAA, body)
    End Sub

    ''' <summary>TYPE_INFO of a result column.</summary>
    Public Sub TypeInfo(ByVal kind As ColumnKind, ByVal size As Integer, ByVal scale As Integer)
        Select Case kind
            Case ColumnKind.Int : [Byte](&H26) : [Byte](4)
            Case ColumnKind.BigInt : [Byte](&H26) : [Byte](8)
            Case ColumnKind.SmallInt : [Byte](&H26) : [Byte](2)
            Case ColumnKind.TinyInt : [Byte](&H26) : [Byte](1)
            Case ColumnKind.Bit : [Byte](&H68) : [Byte](1)
            Case ColumnKind.Float : [Byte](&H6D) : [Byte](8)
            ' Every decimal column is announced with precision 38 and 17-byte values, whatever
            ' precision it was declared with, whereas SQL Server announces the column's declared
            ' precision.
            Case ColumnKind.Decimal : [Byte](&H6A) : [Byte](17) : [Byte](38) : [Byte](scale)
            Case ColumnKind.DateTime : [Byte](&H6F) : [Byte](8)
            Case ColumnKind.Guid : [Byte](&H24) : [Byte](16)
            Case ColumnKind.NVarChar
                [Byte](&HE7)
                Word16(If(size < 0, &HFFFF, size * 2))
                Bytes(Collation)
            Case ColumnKind.VarBinary
                [Byte](&HA5)
                Word16(If(size < 0, &HFFFF, size))
        End Select
    End Sub

    ''' <summary>A value of a ROW token, in the form TypeInfo announced.</summary>
    Public Sub Value(ByVal kind As ColumnKind, ByVal size As Integer, ByVal scale As Integer, ByVal v As Object)
        Dim isNull As Boolean = v Is Nothing OrElse TypeOf v Is DBNull
        Select Case kind
            Case ColumnKind.NVarChar, ColumnKind.VarBinary
                Dim data As Byte() = Nothing
                If Not isNull Then data = If(kind = ColumnKind.NVarChar, Encoding.Unicode.GetBytes(CStr(v)), CType(v, Byte()))
                If size >= 0 Then
                    If isNull Then Word16(&HFFFF) Else Word16(data.Length) : Bytes(data)
                ElseIf isNull Then
                    [Long](-1)
                Else
                    ' PLP: the total length, one chunk, and the terminator.
                    [Long](data.Length)
                    If data.Length > 0 Then Int(data.Length) : Bytes(data)
                    Int(0)
                End If
                Return
        End Select
        If isNull Then
            [Byte](0)
            Return
        End If
        Select Case kind
            Case ColumnKind.Int : [Byte](4) : Int(CInt(v))
            Case ColumnKind.BigInt : [Byte](8) : [Long](CLng(v))
            Case ColumnKind.SmallInt : [Byte](2) : Word16(CShort(v))
            Case ColumnKind.TinyInt : [Byte](1) : [Byte](CByte(v))
            Case ColumnKind.Bit : [Byte](1) : [Byte](If(CBool(v), 1, 0))
            Case ColumnKind.Float : [Byte](8) : Bytes(BitConverter.GetBytes(CDbl(v)))
            Case ColumnKind.Decimal
                Dim bits = Decimal.GetBits(Math.Round(CDec(v), scale))
                Dim mantissa = (New BigInteger(CUInt(bits(2))) << 64) + (New BigInteger(CUInt(bits(1))) << 32) + New BigInteger(CUInt(bits(0)))
                mantissa *= BigInteger.Pow(10, scale - ((bits(3) >> 16) And &HFF))
                Dim raw = mantissa.ToByteArray()
                [Byte](17)
                [Byte](If(bits(3) < 0, 0, 1))
                For i = 0 To 15
                    [Byte](If(i < raw.Length, raw(i), 0))
                Next
            Case ColumnKind.DateTime
                Dim d = CDate(v)
                Dim days = CInt((d.Date - New Date(1900, 1, 1)).TotalDays)
                Dim ticks = CLng(Math.Round(d.TimeOfDay.TotalMilliseconds * 0.3))
                If ticks >= 25920000 Then days += 1 : ticks = 0
                [Byte](8) : Int(days) : Int(CInt(ticks))
            Case ColumnKind.Guid : [Byte](16) : Bytes(CType(v, Guid).ToByteArray())
        End Select
    End Sub

End Class

''' <summary>Reads the client's messages: numbers, UCS-2 text and the RPC parameter values.</summary>
Friend Class TdsReader

    Private ReadOnly _data As Byte()
    Public Position As Integer

    Public Sub New(ByVal data As Byte())
        _data = data
    End Sub

    Public ReadOnly Property Length As Integer
        Get
            Return _data.Length
        End Get
    End Property

    Public ReadOnly Property AtEnd As Boolean
        Get
            Return Position >= _data.Length
        End Get
    End Property

    Public Function [Byte]() As Integer
        Position += 1
        Return _data(Position - 1)
    End Function

    Public Function Bytes(ByVal count As Integer) As Byte()
        Dim result(count - 1) As Byte
        Array.Copy(_data, Position, result, 0, count)
        Position += count
        Return result
    End Function

    Public Function Word16() As Integer
        Position += 2
        Return BitConverter.ToUInt16(_data, Position - 2)
    End Function

    Public Function Int() As Integer
        Position += 4
        Return BitConverter.ToInt32(_data, Position - 4)
    End Function

    Public Function [Long]() As Long
        Position += 8
        Return BitConverter.ToInt64(_data, Position - 8)
    End Function

    Public Function Unicode(ByVal chars As Integer) As String
        Position += chars * 2
        Return Encoding.Unicode.GetString(_data, Position - chars * 2, chars * 2)
    End Function

    ''' <summary>Skips ALL_HEADERS (TDS 7.2 and later), which open batches, RPC and transaction requests.</summary>
    Public Sub SkipAllHeaders()
        Dim total = BitConverter.ToInt32(_data, Position)
        Position += total
    End Sub

    Private Shared ReadOnly Ansi As Encoding = GetAnsi()

    Private Shared Function GetAnsi() As Encoding
        Try
            Return Encoding.GetEncoding(1252)
        Catch ex As Exception
            Return Encoding.GetEncoding("iso-8859-1")
        End Try
    End Function

    ''' <summary>
    ''' Reads TYPE_INFO and the value of one RPC parameter, giving the .NET value (DBNull for NULL):
    ''' int, bigint, smallint, tinyint, bit, float, real, decimal, numeric, money, datetime,
    ''' smalldatetime, date, datetime2, uniqueidentifier, (n)char, (n)varchar, (n)text, binary,
    ''' varbinary and image.
    ''' </summary>
    Public Function ParameterValue() As Object
        Dim type = [Byte]()
        Select Case type
            Case &H1F : Return DBNull.Value
            Case &H30 : Return CByte([Byte]())
            Case &H32 : Return [Byte]() <> 0
            Case &H34 : Return BitConverter.ToInt16(Bytes(2), 0)
            Case &H38 : Return Int()
            Case &H7F : Return [Long]()
            Case &H3B : Return CDbl(BitConverter.ToSingle(Bytes(4), 0))
            Case &H3E : Return BitConverter.ToDouble(Bytes(8), 0)
            Case &H3D : Return ReadDateTime(8)
            Case &H3A : Return ReadDateTime(4)
            Case &H3C : Return ReadMoney(8)
            Case &H7A : Return ReadMoney(4)
            Case &H26, &H68, &H6D, &H6F, &H24, &H6E
                [Byte]() ' maximum length
                Dim length = [Byte]()
                If length = 0 Then Return DBNull.Value
                Select Case type
                    Case &H26
                        Select Case length
                            Case 1 : Return CByte([Byte]())
                            Case 2 : Return BitConverter.ToInt16(Bytes(2), 0)
                            Case 4 : Return Int()
                            Case Else : Return [Long]()
                        End Select
                    Case &H68 : Return [Byte]() <> 0
                    Case &H6D
                        If length = 4 Then Return CDbl(BitConverter.ToSingle(Bytes(4), 0))
                        Return BitConverter.ToDouble(Bytes(8), 0)
                    Case &H6F : Return ReadDateTime(length)
                    Case &H6E : Return ReadMoney(length)
                    Case Else : Return New Guid(Bytes(16))
                End Select
            Case &H6A, &H6C, &H37, &H3F
                [Byte]() ' maximum length
                [Byte]() ' precision
                Dim scale = [Byte]()
                Dim length = [Byte]()
                If length = 0 Then Return DBNull.Value
                Dim positive = [Byte]() = 1
                Dim raw = Bytes(length - 1).Concat(New Byte(15) {}).ToArray()
                Return New Decimal(BitConverter.ToInt32(raw, 0), BitConverter.ToInt32(raw, 4), BitConverter.ToInt32(raw, 8), Not positive, CByte(scale))
            Case &H28
                Dim length = [Byte]()
                If length = 0 Then Return DBNull.Value
                Return ReadDate()
            Case &H2A, &H29
                Dim scale = [Byte]()
                Dim length = [Byte]()
                If length = 0 Then Return DBNull.Value
                Dim timeLength = If(type = &H2A, length - 3, length)
                Dim timeBytes = Bytes(timeLength).Concat(New Byte(7 - timeLength) {}).ToArray()
                Dim time = TimeSpan.FromTicks(CLng(BitConverter.ToInt64(timeBytes, 0) * Math.Pow(10, 7 - scale)))
                If type = &H29 Then Return time
                Return ReadDate().Add(time)
            Case &HA5, &HA7, &HAD, &HAF, &HE7, &HEF
                Dim maxLength = Word16()
                If type = &HA7 OrElse type = &HAF OrElse type = &HE7 OrElse type = &HEF Then Bytes(5) ' collation
                Dim data As Byte()
                If maxLength = &HFFFF Then
                    data = ReadPlp()
                Else
                    Dim length = Word16()
                    data = If(length = &HFFFF, Nothing, Bytes(length))
                End If
                If data Is Nothing Then Return DBNull.Value
                Return Decode(type, data)
            Case &H22, &H23, &H63
                Int() ' maximum length
                If type <> &H22 Then Bytes(5) ' collation
                Dim length = Int()
                If length = -1 Then Return DBNull.Value
                Return Decode(type, Bytes(length))
            Case Else
                ' Parameter types not handled above, such as datetimeoffset, sql_variant or xml,
                ' raise error 8016 in this stub, although SQL Server accepts them.
                Throw New TSqlException(8016, String.Format("The stand-in does not read parameters of TDS type 0x{0:X2}.", type))
        End Select
    End Function

    Private Shared Function Decode(ByVal type As Integer, ByVal data As Byte()) As Object
        Select Case type
            Case &HE7, &HEF, &H63 : Return Encoding.Unicode.GetString(data)
            ' Non-Unicode parameter text is decoded as code page 1252 (or ISO-8859-1) whatever
            ' collation came with it, whereas SQL Server uses the code page of the value's
            ' collation.
            Case &HA7, &HAF, &H23 : Return Ansi.GetString(data)
            Case Else : Return data
        End Select
    End Function

    Private Function ReadPlp() As Byte()
        Dim total = [Long]()
        If total = -1 Then Return Nothing
        Dim result As New MemoryStream()
        Do
            Dim chunk = Int()
            If chunk = 0 Then Exit Do
            result.Write(Bytes(chunk), 0, chunk)
        Loop
        Return result.ToArray()
    End Function

    Private Function ReadDateTime(ByVal length As Integer) As Date
        Dim origin As New Date(1900, 1, 1)
        If length = 4 Then
            Dim days = Word16()
            Return origin.AddDays(days).AddMinutes(Word16())
        End If
        Dim wholeDays = Int()
        Dim ticks = BitConverter.ToUInt32(Bytes(4), 0)
        Return origin.AddDays(wholeDays).AddMilliseconds(Math.Round(ticks / 0.3))
    End Function

    Private Function ReadDate() As Date
        Dim raw = Bytes(3)
        Return New Date(1, 1, 1).AddDays(CInt(raw(0)) Or (CInt(raw(1)) << 8) Or (CInt(raw(2)) << 16))
    End Function

    Private Function ReadMoney(ByVal length As Integer) As Decimal
        If length = 4 Then Return CDec(Int()) / 10000D
        Dim high = Int()
        Dim low = CUInt(Int())
        Return CDec((CLng(high) << 32) Or low) / 10000D
    End Function

End Class
