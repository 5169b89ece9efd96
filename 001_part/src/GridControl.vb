''' <summary>
''' The grid of the program's table editor: a System.Windows.Forms.DataGrid, used with that grid's
''' API (table styles, CurrentCell, CurrentRowIndex, the [row, column] indexer).
''' </summary>
Public Class GridControl
    Inherits DataGrid
End Class
