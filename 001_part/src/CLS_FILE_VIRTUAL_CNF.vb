''' <summary>
''' The saved column mapping of a virtual book made from a sheet or flat file: the Excel import's
''' mapping plus, by position, each column's key mark and original name.
''' </summary>
Public Class CLS_FILE_VIRTUAL_CNF
    Inherits CLS_EXCEL_IMPORT_CNF

    Public Property KeyColumn As String() = New String() {}
    Public Property OriginalName As String() = New String() {}

    Protected Overrides ReadOnly Property IsVirtual As Boolean
        Get
            Return True
        End Get
    End Property

    Protected Overrides Function WriteColumns() As XElement
        Dim Columns As XElement = MyBase.WriteColumns()
        Columns.Add(Values("Clave", KeyColumn), Values("Original", OriginalName))
        Return Columns
    End Function

    Protected Overrides Sub ReadColumns(ByVal Columns As XElement)
        MyBase.ReadColumns(Columns)
        KeyColumn = Values(Columns, "Clave")
        OriginalName = Values(Columns, "Original")
    End Sub

End Class
