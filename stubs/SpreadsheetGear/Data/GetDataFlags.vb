' Stand-in for SpreadsheetGear (the commercial spreadsheet engine), written from this project's
' callers (001 ExcelImportForm, ExcelImportForm2, DataImportForm): how IWorkbook.GetDataSet builds
' its tables. The callers pass 7, all three flags together.
Namespace Data
    <Flags()>
    Public Enum GetDataFlags
        None = 0
        ' Every row is data; columns are named Column1, Column2 ... instead of by the first row.
        NoColumnHeaders = 1
        ' Columns are typed Object instead of by the values they hold.
        NoColumnTypes = 2
        ' Values come as the text the cell shows under its number format.
        FormattedText = 4
    End Enum
End Namespace
