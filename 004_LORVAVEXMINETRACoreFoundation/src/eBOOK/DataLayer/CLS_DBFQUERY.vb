Imports System.Globalization
Imports System.IO
Imports System.Text

Namespace eBook.DataLayer
''' <summary>
''' Reads dBase (.dbf) tables: character, numeric, float, date and logical fields; rows marked as
''' deleted are left out.
''' </summary>
Public NotInheritable Class CLS_DBFQUERY
    Private Sub New()
    End Sub

    ''' <summary>
    ''' The rows of table TableName (the file TableName, with .dbf added when it has no extension)
    ''' in folder Path.
    ''' </summary>
    Public Shared Function QueryDBF(ByVal TableName As String, ByVal Path As String) As DataTable
        ' Path and TableName are trimmed before they are combined, and an extension already on
        ' TableName is kept, so "ORDERS.DBF" is opened as given while "ORDERS" becomes
        ' "ORDERS.dbf".
        Dim FileName As String = IO.Path.Combine(Path.Trim, TableName.Trim)
        If Not IO.Path.HasExtension(FileName) Then FileName &= ".dbf"
        ' FileShare.ReadWrite lets the table be read while another process has it open for
        ' writing; the Using block closes the file once Read has built the whole DataTable.
        Using Stream As New FileStream(FileName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            Return Read(Stream, IO.Path.GetFileNameWithoutExtension(FileName))
        End Using
    End Function

    ''' <summary>
    ''' The table that Stream holds in dBase format.
    ''' </summary>
    Public Shared Function Read(ByVal Stream As Stream, ByVal TableName As String) As DataTable
        ' Field names and character data are decoded with code page 1252.
        Dim Text As Encoding = Encoding.GetEncoding(1252)
        Dim Reader As New BinaryReader(Stream)
        ' The dBase header is 32 bytes; a shorter read means the stream is too short to be a
        ' table.
        Dim Header As Byte() = Reader.ReadBytes(32)
        If Header.Length < 32 Then Throw New InvalidDataException("El archivo no es una tabla dBase.")
        ' These are the header fields at offsets 4, 8 and 10: the number of records, the byte
        ' where the first record starts, and the size of one record including its leading
        ' deletion-flag byte.
        Dim RecordCount As Integer = BitConverter.ToInt32(Header, 4)
        Dim HeaderLength As Integer = BitConverter.ToInt16(Header, 8)
        Dim RecordLength As Integer = BitConverter.ToInt16(Header, 10)

        Dim Table As New DataTable(TableName)
        Dim Types As New List(Of Char)
        Dim Lengths As New List(Of Integer)
        ' One 32-byte descriptor per field follows the header; the loop stops at the 0x0D
        ' terminator, at the end of the stream, or once the stream reaches HeaderLength.
        Do
            Dim Descriptor As Byte() = Reader.ReadBytes(32)
            If Descriptor.Length = 0 OrElse Descriptor(0) = &HD Then Exit Do
            If Descriptor.Length < 32 Then Throw New InvalidDataException("La cabecera de la tabla dBase está incompleta.")
            ' The name fills the first 11 bytes, padded with zero bytes; only the text before the
            ' first zero is kept.
            Dim Name As String = Text.GetString(Descriptor, 0, 11).Split(ChrW(0))(0).Trim
            ' The type letter is upper-cased so that lower-case types match the cases below.
            Dim FieldType As Char = Char.ToUpperInvariant(ChrW(Descriptor(11)))
            Types.Add(FieldType)
            ' Types, Lengths and Table.Columns are filled in the same order, so a column index
            ' addresses all three; the length is one byte, 0 to 255.
            Lengths.Add(Descriptor(16))
            Select Case FieldType
                Case "N"c, "F"c : Table.Columns.Add(Name, GetType(Decimal))
                Case "D"c : Table.Columns.Add(Name, GetType(Date))
                Case "L"c : Table.Columns.Add(Name, GetType(Boolean))
                Case Else : Table.Columns.Add(Name, GetType(String))
            End Select
            ' This stops the loop before record data when a header has no 0x0D terminator.
            If Stream.Position >= HeaderLength Then Exit Do
        Loop

        ' Jumping to HeaderLength skips the terminator and any bytes between it and the first
        ' record.
        Stream.Position = HeaderLength
        For RecordIndex As Integer = 1 To RecordCount
            Dim Record As Byte() = Reader.ReadBytes(RecordLength)
            ' A truncated file ends the loop here instead of throwing.
            If Record.Length < RecordLength Then Exit For
            ' The first byte of a record is the deletion flag; a record marked '*' gets no row.
            If Record(0) = AscW("*"c) Then Continue For
            Dim Row As DataRow = Table.NewRow
            ' Fields follow the flag byte in descriptor order: with lengths 10 and 8, field 0 is
            ' bytes 1 to 10 and field 1 bytes 11 to 18.
            Dim Offset As Integer = 1
            For Column As Integer = 0 To Types.Count - 1
                Dim Raw As String = Text.GetString(Record, Offset, Lengths(Column))
                Offset += Lengths(Column)
                Row(Column) = ToValue(Types(Column), Raw)
            Next
            Table.Rows.Add(Row)
        Next
        Return Table
    End Function

    ''' <summary>
    ''' Blank or unparsable N, F, D and L values become DBNull.
    ''' </summary>
    Private Shared Function ToValue(ByVal FieldType As Char, ByVal Raw As String) As Object
        Dim Value As String = Raw.Trim(" "c, ChrW(0))
        Select Case FieldType
            Case "N"c, "F"c
                Dim Number As Decimal
                ' Invariant culture needs a period as the decimal point; "  -12.50" gives -12.50
                ' and an all-blank field gives DBNull.
                If Decimal.TryParse(Value, NumberStyles.Float, CultureInfo.InvariantCulture, Number) Then Return Number
                Return DBNull.Value
            Case "D"c
                Dim Day As Date
                ' Dates are stored as eight digits, year, month and day; a blank date fails the
                ' parse and becomes DBNull.
                If Date.TryParseExact(Value, "yyyyMMdd", CultureInfo.InvariantCulture, DateTimeStyles.None, Day) Then Return Day
                Return DBNull.Value
            Case "L"c
                ' '?' is an unset logical; T, t, Y and y give True and any other letter gives
                ' False.
                If Value.Length = 0 OrElse Value = "?" Then Return DBNull.Value
                Return "TtYy".Contains(Value.Chars(0))
            Case Else
                ' Other fields keep their leading spaces; only trailing spaces and zero bytes are
                ' cut.
                Return Raw.TrimEnd(" "c, ChrW(0))
        End Select
    End Function
End Class
End Namespace
