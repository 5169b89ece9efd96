Imports System.IO
Imports System.IO.Compression
Imports System.Text
Imports Xunit

''' <summary>
''' IsExcelFile is checked against a workbook assembled on disk from raw package parts, with no
''' spreadsheet library used to write it.
''' </summary>
Public Class SpreadsheetHelperTests
    ' IsExcelFile opens only .xls names (through SpreadsheetGear) and takes .xlsx on its name. The
    ' workbook reader goes by the content, so a small .xlsx written here under an .xls name is opened.
    <Fact>
    Public Sub XlsNamedWorkbookIsOpenedAndAccepted()
        ' A GUID-named folder under the temp path keeps parallel runs apart, and the recursive
        ' delete in Finally removes the workbook even when an assertion fails.
        Dim dir As String = Path.Combine(Path.GetTempPath(), "SpreadsheetHelperTests_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        Try
            ' The name ends in .xls while the content is an OpenXML package, so acceptance depends
            ' on the file's content being read.
            Dim book As String = Path.Combine(dir, "libro.xls")
            WriteWorkbook(book)
            Assert.True(SpreadsheetHelper.IsExcelFile(book))
            ' This file is not created; it is expected to pass on its name alone, with the
            ' extension matched regardless of case.
            Assert.True(SpreadsheetHelper.IsExcelFile(Path.Combine(dir, "sin_abrir.XLSX")))
            ' A .csv name is expected to be rejected; this file does not exist either.
            Assert.False(SpreadsheetHelper.IsExcelFile(Path.Combine(dir, "datos.csv")))
        Finally
            Directory.Delete(dir, True)
        End Try
    End Sub

    ' A one-sheet workbook in the smallest OpenXML package: cells as inline strings and numbers.
    Friend Shared Sub WriteWorkbook(ByVal fileName As String)
        ' There are five parts: content types, the package relationship to the workbook, a
        ' workbook naming one sheet "Hoja1", its relationship to that sheet, and the sheet itself,
        ' with a header row and one data row holding text and the number 1234.5.
        Dim parts As New Dictionary(Of String, String) From {
            {"[Content_Types].xml", "<?xml version=""1.0"" encoding=""UTF-8""?><Types xmlns=""http://schemas.openxmlformats.org/package/2006/content-types""><Default Extension=""rels"" ContentType=""application/vnd.openxmlformats-package.relationships+xml""/><Default Extension=""xml"" ContentType=""application/xml""/><Override PartName=""/xl/workbook.xml"" ContentType=""application/vnd.openxmlformats-officedocument.spreadsheetml.sheet.main+xml""/><Override PartName=""/xl/worksheets/sheet1.xml"" ContentType=""application/vnd.openxmlformats-officedocument.spreadsheetml.worksheet+xml""/></Types>"},
            {"_rels/.rels", "<?xml version=""1.0"" encoding=""UTF-8""?><Relationships xmlns=""http://schemas.openxmlformats.org/package/2006/relationships""><Relationship Id=""rId1"" Type=""http://schemas.openxmlformats.org/officeDocument/2006/relationships/officeDocument"" Target=""xl/workbook.xml""/></Relationships>"},
            {"xl/workbook.xml", "<?xml version=""1.0"" encoding=""UTF-8""?><workbook xmlns=""http://schemas.openxmlformats.org/spreadsheetml/2006/main"" xmlns:r=""http://schemas.openxmlformats.org/officeDocument/2006/relationships""><sheets><sheet name=""Hoja1"" sheetId=""1"" r:id=""rId1""/></sheets></workbook>"},
            {"xl/_rels/workbook.xml.rels", "<?xml version=""1.0"" encoding=""UTF-8""?><Relationships xmlns=""http://schemas.openxmlformats.org/package/2006/relationships""><Relationship Id=""rId1"" Type=""http://schemas.openxmlformats.org/officeDocument/2006/relationships/worksheet"" Target=""worksheets/sheet1.xml""/></Relationships>"},
            {"xl/worksheets/sheet1.xml", "<?xml version=""1.0"" encoding=""UTF-8""?><worksheet xmlns=""http://schemas.openxmlformats.org/spreadsheetml/2006/main""><sheetData><row r=""1""><c r=""A1"" t=""inlineStr""><is><t>Cuenta</t></is></c><c r=""B1"" t=""inlineStr""><is><t>Saldo</t></is></c></row><row r=""2""><c r=""A2"" t=""inlineStr""><is><t>1101</t></is></c><c r=""B2""><v>1234.5</v></c></row></sheetData></worksheet>"}}
        ' Create mode opens the file with FileMode.CreateNew, so it throws if the file already
        ' exists; disposing the archive writes its central directory.
        Using zip As ZipArchive = ZipFile.Open(fileName, ZipArchiveMode.Create)
            For Each part As KeyValuePair(Of String, String) In parts
                ' UTF8Encoding(False) writes no byte-order mark, matching the parts' encoding
                ' declarations. Each entry stream is closed before the next entry is created,
                ' since Create mode allows only one open entry at a time.
                Using writer As New StreamWriter(zip.CreateEntry(part.Key).Open(), New UTF8Encoding(False))
                    writer.Write(part.Value)
                End Using
            Next
        End Using
    End Sub
End Class
