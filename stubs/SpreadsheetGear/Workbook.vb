' Stand-in for SpreadsheetGear (the commercial spreadsheet engine), written from this project's
' callers (001 ExcelImportForm, ExcelImportForm2, DataImportForm): a workbook read into memory, its
' sheets and their DataSet.
Imports System.Globalization
Imports SpreadsheetGear.Data

Public Interface IWorkbookSet
End Interface

''' <summary>
''' IWorkbook here has only Sheets and GetDataSet, a small part of SpreadsheetGear's interface,
''' which also gives cells, names and saving.
''' </summary>
Public Interface IWorkbook
    ReadOnly Property Sheets As ISheets
    Function GetDataSet(ByVal flags As GetDataFlags) As DataSet
End Interface

Public Interface ISheets
    ReadOnly Property Count As Integer
    Default ReadOnly Property Item(ByVal index As Integer) As ISheet
End Interface

Public Interface ISheet
    ReadOnly Property Name As String
End Interface

''' <summary>
''' This workbook set holds and opens nothing; SpreadsheetGear's IWorkbookSet owns the workbooks
''' opened through it (Workbooks.Open), while here only Factory.GetWorkbook(fileName) reads a file.
''' </summary>
Friend Class WorkbookSet
    Implements IWorkbookSet
End Class

Friend Class Workbook
    Implements IWorkbook, ISheets

    Private ReadOnly _sheets As New List(Of Worksheet)

    Friend Sub Add(ByVal sheet As Worksheet)
        _sheets.Add(sheet)
    End Sub

    Public ReadOnly Property Sheets As ISheets Implements IWorkbook.Sheets
        Get
            Return Me
        End Get
    End Property

    Public ReadOnly Property Count As Integer Implements ISheets.Count
        Get
            Return _sheets.Count
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal index As Integer) As ISheet Implements ISheets.Item
        Get
            Return _sheets(index)
        End Get
    End Property

    ' One DataTable per sheet, named as the sheet, in sheet order.
    Public Function GetDataSet(ByVal flags As GetDataFlags) As DataSet Implements IWorkbook.GetDataSet
        Dim result As New DataSet()
        For Each sheet As Worksheet In _sheets
            result.Tables.Add(sheet.GetDataTable(flags))
        Next
        Return result
    End Function
End Class

Friend Class Worksheet
    Implements ISheet

    Private ReadOnly _name As String
    Private ReadOnly _values As New List(Of Object())
    Private ReadOnly _formats As New List(Of String())

    Friend Sub New(ByVal name As String)
        _name = name
    End Sub

    Public ReadOnly Property Name As String Implements ISheet.Name
        Get
            Return _name
        End Get
    End Property

    Friend Sub AddRow(ByVal values As Object(), ByVal formats As String())
        _values.Add(values)
        _formats.Add(formats)
    End Sub

    Friend Function GetDataTable(ByVal flags As GetDataFlags) As DataTable
        Dim table As New DataTable(_name)
        Dim headers As Boolean = (flags And GetDataFlags.NoColumnHeaders) = 0 AndAlso _values.Count > 0
        Dim firstRow As Integer = If(headers, 1, 0)
        Dim width As Integer = 0
        For Each row As Object() In _values
            width = Math.Max(width, row.Length)
        Next

        Dim rows As New List(Of Object())
        For r As Integer = firstRow To _values.Count - 1
            Dim cells(width - 1) As Object
            For c As Integer = 0 To width - 1
                cells(c) = CellValue(r, c, flags)
            Next
            rows.Add(cells)
        Next

        For c As Integer = 0 To width - 1
            Dim columnName As String = "Column" & (c + 1).ToString(CultureInfo.InvariantCulture)
            If headers AndAlso CellValue(0, c, GetDataFlags.FormattedText) IsNot DBNull.Value Then
                Dim header As String = CStr(CellValue(0, c, GetDataFlags.FormattedText))
                If header.Length > 0 AndAlso Not table.Columns.Contains(header) Then columnName = header
            End If
            table.Columns.Add(columnName, ColumnType(rows, c, flags))
        Next
        For Each cells As Object() In rows
            table.Rows.Add(cells)
        Next
        Return table
    End Function

    ' The cell's value, or with FormattedText the text it shows; an empty cell is DBNull.
    Private Function CellValue(ByVal r As Integer, ByVal c As Integer, ByVal flags As GetDataFlags) As Object
        If c >= _values(r).Length OrElse _values(r)(c) Is Nothing Then Return DBNull.Value
        Dim value As Object = _values(r)(c)
        If (flags And GetDataFlags.FormattedText) = 0 Then Return value
        Dim format As String = _formats(r)(c)
        If Not String.IsNullOrEmpty(format) Then
            Dim numberFormat As New ExcelNumberFormat.NumberFormat(format)
            If numberFormat.IsValid Then Return numberFormat.Format(value, CultureInfo.CurrentCulture, False)
        End If
        Return Convert.ToString(value, CultureInfo.CurrentCulture)
    End Function

    ' Object with NoColumnTypes; else the one type the column's values share, or Object when they differ.
    Private Shared Function ColumnType(ByVal rows As List(Of Object()), ByVal c As Integer, ByVal flags As GetDataFlags) As Type
        If (flags And GetDataFlags.NoColumnTypes) <> 0 Then Return GetType(Object)
        Dim found As Type = Nothing
        For Each cells As Object() In rows
            If cells(c) Is DBNull.Value Then Continue For
            If found Is Nothing Then
                found = cells(c).GetType()
            ElseIf found IsNot cells(c).GetType() Then
                Return GetType(Object)
            End If
        Next
        Return If(found, GetType(Object))
    End Function
End Class
