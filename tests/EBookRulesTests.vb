Imports System.IO
Imports System.Text
Imports LORVAVEX.MINETRA.CoreFoundation.eBook
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.DataLayer
Imports Xunit

Public Class EBookRulesTests
    <Fact>
    Public Sub ReservedNamesAreFoundWithoutRegardToCaseOrBlanks()
        ' Leading and trailing blanks and letter case do not matter, and Nothing answers False
        ' instead of throwing.
        Assert.True(ModFunciones.isReservedName(" CON "))
        Assert.True(ModFunciones.isReservedName("Xlsx"))
        Assert.False(ModFunciones.isReservedName("Cliente"))
        Assert.False(ModFunciones.isReservedName(Nothing))
    End Sub

    <Fact>
    Public Sub ATemplateRefusesASecondFieldOfTheSameNameAndSplitsItsSections()
        Dim Fields As New CLS_Template_Field_Collection
        ' A section can be given as a character or through Enumtype. Nota keeps the default and so
        ' falls in neither section queried below.
        Fields.Add(New CLS_Template_Fields With {.FieldName = "Codigo", .SectionType = "E"c})
        Fields.Add(New CLS_Template_Fields With {.FieldName = "Importe", .SectionType = CLS_Template_Fields.Enumtype.Details})
        Fields.Add(New CLS_Template_Fields With {.FieldName = "Nota"})

        ' " CODIGO " collides with "Codigo" because names are compared trimmed and without regard
        ' to case. A blank name is refused with the same exception type.
        Assert.Throws(Of ArgumentException)(Sub() Fields.Add(New CLS_Template_Fields With {.FieldName = " CODIGO "}))
        Assert.Throws(Of ArgumentException)(Sub() Fields.Add(New CLS_Template_Fields With {.FieldName = " "}))
        ' The section character is matched without regard to case.
        Assert.Equal({"Codigo"}, Fields.GetSectionFields("e"c).Select(Function(f) f.FieldName).ToArray())
        Assert.Equal({"Importe"}, Fields.GetSectionFields("D"c).Select(Function(f) f.FieldName).ToArray())
        ' Index 2 is Nota, because the refused Adds left the collection at three fields. GetField
        ' returns that same instance for "nota".
        Assert.Same(Fields(2), Fields.GetField("nota"))
    End Sub

    <Fact>
    Public Sub FieldTypesMapToSqlServerTypes()
        ' Traced: Texto with size 0 falls back to 50, and a String with 120 keeps its size.
        ' Busqueda at 5000 exceeds SQL Server's 4000-character limit for NVARCHAR(n) and becomes
        ' MAX. Memo is MAX at any size, Int16 widens to INT, and Moneda is DECIMAL(18, 4).
        ' GetType(Date).ToString yields "System.DateTime".
        Assert.Equal("NVARCHAR(50)", CLS_MAESTRA.GetSqlType("Texto", 0))
        Assert.Equal("NVARCHAR(120)", CLS_MAESTRA.GetSqlType(GetType(String).ToString, 120))
        Assert.Equal("NVARCHAR(MAX)", CLS_MAESTRA.GetSqlType("Busqueda", 5000))
        Assert.Equal("NVARCHAR(MAX)", CLS_MAESTRA.GetSqlType("memo", 10))
        Assert.Equal("INT", CLS_MAESTRA.GetSqlType("Int16", 50))
        Assert.Equal("DECIMAL(18, 4)", CLS_MAESTRA.GetSqlType("Moneda", 50))
        Assert.Equal("DATETIME", CLS_MAESTRA.GetSqlType(GetType(Date).ToString, 0))
        Assert.Equal("BIT", CLS_MAESTRA.GetSqlType("SiNo", 0))
    End Sub

    <Fact>
    Public Sub AnInternalBookAnswersTheInterfaceWithItsOwnPublicMembers()
        ' CLS_ResultadoProceso_BAL implements only BookName; the rest comes from its public members.
        Dim Book As InternalBooks.IInternalBook = New InternalBooks.CLS_ResultadoProceso_BAL()
        Assert.Equal("Resultados del proceso", Book.BookName)
        Assert.Equal("Libro de resultados del proceso", Book.BookDescription)
        Assert.Equal("1.00.000", Book.Version)
        Assert.True(Book.FixedHeaderTable)
        Assert.Equal("Codigo Empresa", Book.GetTemplateFieldStruct()(0).FieldName)

        ' The base class alone is an empty book without a template.
        Dim Empty As InternalBooks.IInternalBook = New CLS_InternalBook()
        ' The base book gives an empty name and Nothing for its template, so callers must check
        ' for Nothing.
        Assert.Equal(String.Empty, Empty.BookName)
        Assert.Null(Empty.GetTemplateFieldStruct())
    End Sub

    <Fact>
    Public Sub ADbaseTableIsReadWithoutItsDeletedRows()
        Dim Table As DataTable = CLS_DBFQUERY.Read(New MemoryStream(DbaseFile()), "CLIENTES")
        Assert.Equal({"CODIGO", "SALDO", "ALTA", "ACTIVO"}, Table.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName).ToArray())
        ' Two records were written and the second is marked deleted, so one row remains.
        Assert.Equal(1, Table.Rows.Count)
        Assert.Equal("A01", Table.Rows(0)("CODIGO"))
        ' The padded text "12.5", "20240301" and "T" come back as Decimal, Date and True.
        Assert.Equal(12.5D, Table.Rows(0)("SALDO"))
        Assert.Equal(New Date(2024, 3, 1), Table.Rows(0)("ALTA"))
        Assert.Equal(True, Table.Rows(0)("ACTIVO"))
    End Sub

    ''' <summary>
    ''' A dBase III table with four fields and two records, the second one deleted.
    ''' </summary>
    Private Shared Function DbaseFile() As Byte()
        Dim Fields = {("CODIGO", "C"c, 5), ("SALDO", "N"c, 8), ("ALTA", "D"c, 8), ("ACTIVO", "L"c, 1)}
        ' 23 bytes: one deletion-flag byte per record plus 5 + 8 + 8 + 1 field bytes.
        Dim RecordLength As Integer = 1 + Fields.Sum(Function(f) f.Item3)
        ' 161 bytes: a 32-byte file header, one 32-byte descriptor per field, and one terminator
        ' byte.
        Dim HeaderLength As Integer = 32 + 32 * Fields.Length + 1
        Dim Output As New MemoryStream
        Dim Writer As New BinaryWriter(Output)
        ' The file header is 32 bytes: 1 + 3 + a 4-byte record count (2) + a 2-byte header length
        ' + a 2-byte record length + 20 zero bytes. BinaryWriter writes the numbers little-endian.
        Writer.Write(CByte(3)) : Writer.Write(New Byte() {124, 3, 1}) : Writer.Write(2) : Writer.Write(CShort(HeaderLength)) : Writer.Write(CShort(RecordLength)) : Writer.Write(New Byte(19) {})
        For Each Field In Fields
            ' Name(10) declares 11 bytes, and the zero fill pads names shorter than 11 characters.
            Dim Name(10) As Byte
            Encoding.ASCII.GetBytes(Field.Item1).CopyTo(Name, 0)
            ' Each descriptor is 11 + 1 + 4 + 1 + 15 = 32 bytes: name, type letter, reserved
            ' bytes, field length, reserved bytes.
            Writer.Write(Name) : Writer.Write(CByte(AscW(Field.Item2))) : Writer.Write(New Byte(3) {}) : Writer.Write(CByte(Field.Item3)) : Writer.Write(New Byte(14) {})
        Next
        ' This byte closes the descriptor list and brings the header to its declared 161 bytes.
        Writer.Write(CByte(&HD))
        ' A space flag marks a live record. The fields follow in descriptor order at their fixed
        ' widths, 23 bytes in all.
        Writer.Write(Encoding.ASCII.GetBytes(" " & "A01".PadRight(5) & "12.5".PadLeft(8) & "20240301" & "T"))
        ' The asterisk flag marks this record as deleted.
        Writer.Write(Encoding.ASCII.GetBytes("*" & "B02".PadRight(5) & "3.0".PadLeft(8) & "20240302" & "F"))
        Return Output.ToArray()
    End Function
End Class
