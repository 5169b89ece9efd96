' Stand-in for SpreadsheetGear (the commercial spreadsheet engine), written from this project's
' callers (001 SpreadsheetHelper, ExcelImportForm, ExcelImportForm2, DataImportForm): opens .xls and
' .xlsx workbooks through ExcelDataReader.
Imports System.IO
Imports ExcelDataReader

Public NotInheritable Class Factory
    Private Sub New()
    End Sub

    Public Shared Function GetWorkbookSet() As IWorkbookSet
        Return New WorkbookSet()
    End Function

    ' A new empty workbook with one sheet, as Excel starts one.
    Public Shared Function GetWorkbook() As IWorkbook
        Dim book As New Workbook()
        book.Add(New Worksheet("Sheet1"))
        Return book
    End Function

    ' Opens the workbook in fileName; ExcelDataReader tells .xls from .xlsx by the content.
    ' A missing or unreadable file throws.
    Public Shared Function GetWorkbook(ByVal fileName As String) As IWorkbook
        Dim book As New Workbook()
        Using stream As FileStream = File.Open(fileName, FileMode.Open, FileAccess.Read, FileShare.Read)
            Using reader As IExcelDataReader = ExcelReaderFactory.CreateReader(stream)
                Do
                    Dim sheet As New Worksheet(reader.Name)
                    While reader.Read()
                        Dim values(reader.FieldCount - 1) As Object
                        Dim formats(reader.FieldCount - 1) As String
                        For i As Integer = 0 To reader.FieldCount - 1
                            values(i) = reader.GetValue(i)
                            formats(i) = reader.GetNumberFormatString(i)
                        Next
                        sheet.AddRow(values, formats)
                    End While
                    book.Add(sheet)
                Loop While reader.NextResult()
            End Using
        End Using
        Return book
    End Function
End Class
