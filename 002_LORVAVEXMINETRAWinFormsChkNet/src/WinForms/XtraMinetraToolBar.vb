Namespace Global.LORVAVEX.MINETRA.WinForms
''' <summary>
''' The tool bar at the right of the main windows. Its CHK_NET button opens the CHK_NET product and
''' project manager with the signed-in user's permissions and, once the manager is closed, raises
''' ProductsFormClosed so that the window reloads its menus.
''' </summary>
Public Class XtraMinetraToolBar
    Inherits DevExpress.XtraEditors.XtraUserControl

    Private WithEvents ToolStrip As New ToolStrip With {.Dock = DockStyle.Fill, .GripStyle = ToolStripGripStyle.Hidden, .LayoutStyle = ToolStripLayoutStyle.VerticalStackWithOverflow}
    Private WithEvents ChkNetButton As New ToolStripButton With {.Text = "CHK_NET", .ToolTipText = "Productos y proyectos (CHK_NET)", .TextImageRelation = TextImageRelation.ImageAboveText}

    ''' <summary>
    ''' Raised when the CHK_NET manager opened from this bar has been closed.
    ''' </summary>
    Public Event ProductsFormClosed()

    Public Sub New()
        Me.ToolStrip.Items.Add(Me.ChkNetButton)
        Me.Controls.Add(Me.ToolStrip)
        Me.Size = New Size(47, 300)
    End Sub

    Private Sub ChkNetButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ChkNetButton.Click
        Dim level As Integer = If(LORVAVEX.EVRERA.GLOBAL.gUsuario IsNot Nothing AndAlso LORVAVEX.EVRERA.GLOBAL.gUsuario.Nivel = 1, 1, 0)
        Try
            Me.Cursor = Cursors.WaitCursor
            Me.OpenProductsManager(level)
        Catch ex As Exception
            MessageBox.Show(String.Format("Ocurrió un error al abrir CHK_NET.{0}{1}", Environment.NewLine, ex.Message), "CHK_NET", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            Me.Cursor = Cursors.Default
        End Try
        RaiseEvent ProductsFormClosed()
    End Sub

    ''' <summary>
    ''' Opens the CHK_NET manager (XtraMinetraToolBar.ChkNet.vb, built with CHK_NET's forms).
    ''' </summary>
    Partial Private Sub OpenProductsManager(ByVal Level As Integer)
    End Sub

End Class
End Namespace
