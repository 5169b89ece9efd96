' Stand-in for the DevExpress WinForms controls, written from this project's callers.
' Members that CHK_NET (002) calls and the first cut of the stand-in lacked, added to its classes.
Imports System.ComponentModel

Namespace DevExpress.XtraGrid.Views.Grid

    Partial Public Class GridView
        ''' <summary>Raised after an in-place editor opens in a cell; ActiveEditor is that editor.</summary>
        Public Event ShownEditor As EventHandler
    End Class

End Namespace
