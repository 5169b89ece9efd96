Imports LORVAVEX.MINETRA.WinForms.Chk_Net.Classes

Namespace Forms
''' <summary>
''' The products registered for the open project (CLS_ProductsProcess.getProductos): each one's
''' description, the version the catalog offers and the one installed. A double click opens the
''' product's page.
''' </summary>
Public Class xProducts

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The main window that opened the list.
    ''' </summary>
    Public Property WelraviaMainForm As Form

    Private Sub xProducts_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        If bStart Then
            bStart = False
            FormNameBarStaticItem.Caption = Name
            Me.Cursor = Cursors.WaitCursor
            Try
                SetProgramMessage("Cargando los productos...")
                Me.ProductsGridControl.DataSource = CLS_ProductsProcess.getProductos()
            Catch ex As Exception
                MessageBox.Show(ex.Message, "Productos", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Finally
                SetProgramMessage(String.Empty)
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    Private Sub ProductsGridView_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles ProductsGridView.DoubleClick
        Dim url As String = CStr(If(Me.ProductsGridView.GetFocusedRowCellValue("URL"), String.Empty).ToString())
        ' Only web addresses are opened.
        If url.StartsWith("http://", StringComparison.OrdinalIgnoreCase) OrElse url.StartsWith("https://", StringComparison.OrdinalIgnoreCase) Then
            Process.Start(url)
        End If
    End Sub

End Class
End Namespace
