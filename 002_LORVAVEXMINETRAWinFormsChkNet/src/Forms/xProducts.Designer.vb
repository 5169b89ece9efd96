Namespace Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xProducts
    Inherits eBookGeneralRibbonForm

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ProductsGridControl = New DevExpress.XtraGrid.GridControl()
        Me.ProductsGridView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.ProductsGridViewName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ProductsGridViewDescription = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ProductsGridViewRelease_Date = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ProductsGridViewVersiondelaactualizacion = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ProductsGridViewURL = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.CloseSimpleButton = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ClientPanel.SuspendLayout()
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ProductsGridControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ProductsGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Size = New System.Drawing.Size(660, 49)
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.ProductsGridControl)
        Me.ClientPanel.Controls.Add(Me.CloseSimpleButton)
        Me.ClientPanel.Location = New System.Drawing.Point(0, 49)
        Me.ClientPanel.Size = New System.Drawing.Size(660, 450)
        '
        'ProductsGridControl
        '
        Me.ProductsGridControl.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProductsGridControl.Location = New System.Drawing.Point(6, 6)
        Me.ProductsGridControl.MainView = Me.ProductsGridView
        Me.ProductsGridControl.Name = "ProductsGridControl"
        Me.ProductsGridControl.Size = New System.Drawing.Size(648, 404)
        Me.ProductsGridControl.TabIndex = 0
        Me.ProductsGridControl.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.ProductsGridView})
        '
        'ProductsGridView
        '
        Me.ProductsGridView.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.ProductsGridViewName, Me.ProductsGridViewDescription, Me.ProductsGridViewRelease_Date, Me.ProductsGridViewVersiondelaactualizacion, Me.ProductsGridViewURL})
        Me.ProductsGridView.GridControl = Me.ProductsGridControl
        Me.ProductsGridView.Name = "ProductsGridView"
        Me.ProductsGridView.OptionsBehavior.Editable = False
        Me.ProductsGridView.OptionsView.ShowGroupPanel = False
        '
        'ProductsGridViewName
        '
        Me.ProductsGridViewName.Caption = "Producto"
        Me.ProductsGridViewName.FieldName = "Name"
        Me.ProductsGridViewName.Name = "ProductsGridViewName"
        Me.ProductsGridViewName.Visible = True
        Me.ProductsGridViewName.VisibleIndex = 0
        '
        'ProductsGridViewDescription
        '
        Me.ProductsGridViewDescription.Caption = "Descripción"
        Me.ProductsGridViewDescription.FieldName = "Description"
        Me.ProductsGridViewDescription.Name = "ProductsGridViewDescription"
        Me.ProductsGridViewDescription.Visible = True
        Me.ProductsGridViewDescription.VisibleIndex = 1
        '
        'ProductsGridViewRelease_Date
        '
        Me.ProductsGridViewRelease_Date.Caption = "Versión disponible"
        Me.ProductsGridViewRelease_Date.FieldName = "Release_Date"
        Me.ProductsGridViewRelease_Date.Name = "ProductsGridViewRelease_Date"
        Me.ProductsGridViewRelease_Date.Visible = True
        Me.ProductsGridViewRelease_Date.VisibleIndex = 2
        '
        'ProductsGridViewVersiondelaactualizacion
        '
        Me.ProductsGridViewVersiondelaactualizacion.Caption = "Versión instalada"
        Me.ProductsGridViewVersiondelaactualizacion.FieldName = "Versión de la actualización"
        Me.ProductsGridViewVersiondelaactualizacion.Name = "ProductsGridViewVersiondelaactualizacion"
        Me.ProductsGridViewVersiondelaactualizacion.Visible = True
        Me.ProductsGridViewVersiondelaactualizacion.VisibleIndex = 3
        '
        'ProductsGridViewURL
        '
        Me.ProductsGridViewURL.Caption = "Página"
        Me.ProductsGridViewURL.FieldName = "URL"
        Me.ProductsGridViewURL.Name = "ProductsGridViewURL"
        Me.ProductsGridViewURL.Visible = True
        Me.ProductsGridViewURL.VisibleIndex = 4
        '
        'CloseSimpleButton
        '
        Me.CloseSimpleButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseSimpleButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CloseSimpleButton.Image = Global.LORVAVEX.MINETRA.WinForms.Chk_Net.My.Resources.Resources.Cancel16
        Me.CloseSimpleButton.Location = New System.Drawing.Point(554, 418)
        Me.CloseSimpleButton.Name = "CloseSimpleButton"
        Me.CloseSimpleButton.Size = New System.Drawing.Size(100, 23)
        Me.CloseSimpleButton.TabIndex = 1
        Me.CloseSimpleButton.Text = "Cerrar"
        '
        'xProducts
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.CancelButton = Me.CloseSimpleButton
        Me.ClientSize = New System.Drawing.Size(660, 530)
        Me.Name = "xProducts"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Productos"
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ClientPanel.ResumeLayout(False)
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ProductsGridControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ProductsGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ProductsGridControl As DevExpress.XtraGrid.GridControl
    Friend WithEvents ProductsGridView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents ProductsGridViewName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ProductsGridViewDescription As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ProductsGridViewRelease_Date As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ProductsGridViewVersiondelaactualizacion As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ProductsGridViewURL As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents CloseSimpleButton As DevExpress.XtraEditors.SimpleButton
End Class
End Namespace
