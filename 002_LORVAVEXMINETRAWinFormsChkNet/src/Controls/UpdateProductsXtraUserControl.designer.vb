Namespace Controls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UpdateProductsXtraUserControl
    Inherits DevExpress.XtraEditors.XtraUserControl

    'UserControl reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim GridLevelNode1 As DevExpress.XtraGrid.GridLevelNode = New DevExpress.XtraGrid.GridLevelNode()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UpdateProductsXtraUserControl))
        Me.GridView2 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridColumn6 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn_Satelites = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn_NombreProducto = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn_DateCreated = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn_Modulo = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn_Version = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn_StatusLicense = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridControl_Proyects = New DevExpress.XtraGrid.GridControl()
        Me.GridView_Projects = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridColumn_ProjectName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.Grid_ColArea = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn_RepositoryItemImageComboBox_StatusProduct = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn_RepositoryItemImageComboBoxStatusLicense = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn_ColStatus = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnStatus = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemImageCombo_StatusProduct = New DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox()
        Me.Images_StatusProduct = New DevExpress.Utils.ImageCollection(Me.components)
        Me.RepositoryItemImageComboBoxStatusLicense = New DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox()
        CType(Me.GridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridControl_Proyects, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView_Projects, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemImageCombo_StatusProduct, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Images_StatusProduct, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemImageComboBoxStatusLicense, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GridView2
        '
        Me.GridView2.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumn6, Me.GridColumn_Satelites, Me.GridColumn_NombreProducto, Me.GridColumn_DateCreated, Me.GridColumn_Modulo, Me.GridColumn_Version, Me.GridColumn_StatusLicense})
        Me.GridView2.GridControl = Me.GridControl_Proyects
        Me.GridView2.Name = "GridView2"
        Me.GridView2.OptionsBehavior.AutoExpandAllGroups = True
        Me.GridView2.OptionsView.ShowGroupPanel = False
        Me.GridView2.OptionsView.ShowIndicator = False
        '
        'GridColumn6
        '
        Me.GridColumn6.Caption = "Proyecto"
        Me.GridColumn6.FieldName = "Nombre"
        Me.GridColumn6.Name = "GridColumn6"
        '
        'GridColumn_Satelites
        '
        Me.GridColumn_Satelites.Caption = "Satélite"
        Me.GridColumn_Satelites.FieldName = "NombreCorto"
        Me.GridColumn_Satelites.Name = "GridColumn_Satelites"
        Me.GridColumn_Satelites.Visible = True
        Me.GridColumn_Satelites.VisibleIndex = 0
        Me.GridColumn_Satelites.Width = 107
        '
        'GridColumn_NombreProducto
        '
        Me.GridColumn_NombreProducto.Caption = "Nombre Producto"
        Me.GridColumn_NombreProducto.FieldName = "ProductName"
        Me.GridColumn_NombreProducto.Name = "GridColumn_NombreProducto"
        '
        'GridColumn_DateCreated
        '
        Me.GridColumn_DateCreated.Caption = "Fecha Creación"
        Me.GridColumn_DateCreated.FieldName = "DateCreated"
        Me.GridColumn_DateCreated.Name = "GridColumn_DateCreated"
        Me.GridColumn_DateCreated.Visible = True
        Me.GridColumn_DateCreated.VisibleIndex = 1
        Me.GridColumn_DateCreated.Width = 60
        '
        'GridColumn_Modulo
        '
        Me.GridColumn_Modulo.Caption = "Licencia"
        Me.GridColumn_Modulo.FieldName = "Modulo"
        Me.GridColumn_Modulo.Name = "GridColumn_Modulo"
        Me.GridColumn_Modulo.Visible = True
        Me.GridColumn_Modulo.VisibleIndex = 2
        Me.GridColumn_Modulo.Width = 60
        '
        'GridColumn_Version
        '
        Me.GridColumn_Version.Caption = "Versión"
        Me.GridColumn_Version.FieldName = "CurrentVersion"
        Me.GridColumn_Version.Name = "GridColumn_Version"
        Me.GridColumn_Version.Visible = True
        Me.GridColumn_Version.VisibleIndex = 3
        Me.GridColumn_Version.Width = 125
        '
        'GridColumn_StatusLicense
        '
        Me.GridColumn_StatusLicense.Caption = "Licencia"
        Me.GridColumn_StatusLicense.FieldName = "StatusLicense"
        Me.GridColumn_StatusLicense.Name = "GridColumn_StatusLicense"
        Me.GridColumn_StatusLicense.Visible = True
        Me.GridColumn_StatusLicense.VisibleIndex = 4
        Me.GridColumn_StatusLicense.Width = 130
        '
        'GridControl_Proyects
        '
        Me.GridControl_Proyects.Dock = System.Windows.Forms.DockStyle.Fill
        GridLevelNode1.LevelTemplate = Me.GridView2
        GridLevelNode1.RelationName = "RelacionProyecto_Satelite"
        Me.GridControl_Proyects.LevelTree.Nodes.AddRange(New DevExpress.XtraGrid.GridLevelNode() {GridLevelNode1})
        Me.GridControl_Proyects.Location = New System.Drawing.Point(0, 0)
        Me.GridControl_Proyects.MainView = Me.GridView_Projects
        Me.GridControl_Proyects.Name = "GridControl_Proyects"
        Me.GridControl_Proyects.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemImageCombo_StatusProduct, Me.RepositoryItemImageComboBoxStatusLicense})
        Me.GridControl_Proyects.ShowOnlyPredefinedDetails = True
        Me.GridControl_Proyects.Size = New System.Drawing.Size(472, 281)
        Me.GridControl_Proyects.TabIndex = 0
        Me.GridControl_Proyects.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView_Projects, Me.GridView2})
        '
        'GridView_Projects
        '
        Me.GridView_Projects.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumn_ProjectName, Me.Grid_ColArea, Me.GridColumn_RepositoryItemImageComboBox_StatusProduct, Me.GridColumn_RepositoryItemImageComboBoxStatusLicense, Me.GridColumn_ColStatus, Me.GridColumnStatus})
        Me.GridView_Projects.GridControl = Me.GridControl_Proyects
        Me.GridView_Projects.GroupCount = 1
        Me.GridView_Projects.Name = "GridView_Projects"
        Me.GridView_Projects.OptionsBehavior.AutoExpandAllGroups = True
        Me.GridView_Projects.OptionsDetail.ShowDetailTabs = False
        Me.GridView_Projects.OptionsSelection.MultiSelect = True
        Me.GridView_Projects.OptionsSelection.MultiSelectMode = DevExpress.XtraGrid.Views.Grid.GridMultiSelectMode.CheckBoxRowSelect
        Me.GridView_Projects.OptionsView.ShowGroupPanel = False
        Me.GridView_Projects.OptionsView.ShowIndicator = False
        Me.GridView_Projects.SortInfo.AddRange(New DevExpress.XtraGrid.Columns.GridColumnSortInfo() {New DevExpress.XtraGrid.Columns.GridColumnSortInfo(Me.GridColumn_RepositoryItemImageComboBox_StatusProduct, DevExpress.Data.ColumnSortOrder.Ascending)})
        '
        'GridColumn_ProjectName
        '
        Me.GridColumn_ProjectName.Caption = "Proyecto"
        Me.GridColumn_ProjectName.FieldName = "Nombre"
        Me.GridColumn_ProjectName.Name = "GridColumn_ProjectName"
        '
        'Grid_ColArea
        '
        Me.Grid_ColArea.Caption = "Área"
        Me.Grid_ColArea.FieldName = "Area"
        Me.Grid_ColArea.Name = "Grid_ColArea"
        Me.Grid_ColArea.Visible = True
        Me.Grid_ColArea.VisibleIndex = 1
        Me.Grid_ColArea.Width = 100
        '
        'GridColumn_RepositoryItemImageComboBox_StatusProduct
        '
        Me.GridColumn_RepositoryItemImageComboBox_StatusProduct.Caption = "Licencia"
        Me.GridColumn_RepositoryItemImageComboBox_StatusProduct.FieldName = "NombreCorto"
        Me.GridColumn_RepositoryItemImageComboBox_StatusProduct.Name = "GridColumn_RepositoryItemImageComboBox_StatusProduct"
        Me.GridColumn_RepositoryItemImageComboBox_StatusProduct.Visible = True
        Me.GridColumn_RepositoryItemImageComboBox_StatusProduct.VisibleIndex = 2
        '
        'GridColumn_RepositoryItemImageComboBoxStatusLicense
        '
        Me.GridColumn_RepositoryItemImageComboBoxStatusLicense.Caption = "Licencia"
        Me.GridColumn_RepositoryItemImageComboBoxStatusLicense.FieldName = "StatusLicense"
        Me.GridColumn_RepositoryItemImageComboBoxStatusLicense.Name = "GridColumn_RepositoryItemImageComboBoxStatusLicense"
        Me.GridColumn_RepositoryItemImageComboBoxStatusLicense.Visible = True
        Me.GridColumn_RepositoryItemImageComboBoxStatusLicense.VisibleIndex = 2
        Me.GridColumn_RepositoryItemImageComboBoxStatusLicense.Width = 80
        '
        'GridColumn_ColStatus
        '
        Me.GridColumn_ColStatus.Caption = "Versión"
        Me.GridColumn_ColStatus.FieldName = "CurrentVersionProduct"
        Me.GridColumn_ColStatus.Name = "GridColumn_ColStatus"
        Me.GridColumn_ColStatus.Visible = True
        Me.GridColumn_ColStatus.VisibleIndex = 3
        Me.GridColumn_ColStatus.Width = 110
        '
        'GridColumnStatus
        '
        Me.GridColumnStatus.Caption = "Status"
        Me.GridColumnStatus.FieldName = "StatusProduct"
        Me.GridColumnStatus.Name = "GridColumnStatus"
        Me.GridColumnStatus.UnboundType = DevExpress.Data.UnboundColumnType.[Integer]
        Me.GridColumnStatus.Visible = True
        Me.GridColumnStatus.VisibleIndex = 4
        Me.GridColumnStatus.Width = 105
        '
        'RepositoryItemImageCombo_StatusProduct
        '
        Me.RepositoryItemImageCombo_StatusProduct.AutoHeight = False
        Me.RepositoryItemImageCombo_StatusProduct.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemImageCombo_StatusProduct.GlyphAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.RepositoryItemImageCombo_StatusProduct.Items.AddRange(New DevExpress.XtraEditors.Controls.ImageComboBoxItem() {New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", 0, 0), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", 1, 1), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", 2, 2), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", 3, 3), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", 4, 4)})
        Me.RepositoryItemImageCombo_StatusProduct.LargeImages = Me.Images_StatusProduct
        Me.RepositoryItemImageCombo_StatusProduct.Name = "RepositoryItemImageCombo_StatusProduct"
        Me.RepositoryItemImageCombo_StatusProduct.SmallImages = Me.Images_StatusProduct
        '
        'Images_StatusProduct
        '
        Me.Images_StatusProduct.ImageStream = CType(resources.GetObject("Images_StatusProduct.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.Images_StatusProduct.Images.SetKeyName(0, "Outdated.png")
        Me.Images_StatusProduct.InsertImage(My.Resources.Outdated, "Outdated.png", GetType(My.Resources.Resources), 1)
        Me.Images_StatusProduct.Images.SetKeyName(1, "Outdated.png")
        Me.Images_StatusProduct.InsertImage(My.Resources.Updated, "Updated.png", GetType(My.Resources.Resources), 2)
        Me.Images_StatusProduct.Images.SetKeyName(2, "Updated.png")
        Me.Images_StatusProduct.InsertImage(My.Resources.Add, "Add.png", GetType(My.Resources.Resources), 3)
        Me.Images_StatusProduct.Images.SetKeyName(3, "Add.png")
        Me.Images_StatusProduct.InsertImage(My.Resources.Discontinued, "Discontinued.png", GetType(My.Resources.Resources), 4)
        Me.Images_StatusProduct.Images.SetKeyName(4, "Discontinued.png")
        '
        'RepositoryItemImageComboBoxStatusLicense
        '
        Me.RepositoryItemImageComboBoxStatusLicense.AutoHeight = False
        Me.RepositoryItemImageComboBoxStatusLicense.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemImageComboBoxStatusLicense.Name = "RepositoryItemImageComboBoxStatusLicense"
        '
        'UpdateProductsXtraUserControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GridControl_Proyects)
        Me.Name = "UpdateProductsXtraUserControl"
        Me.Size = New System.Drawing.Size(472, 281)
        CType(Me.GridView2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControl_Proyects, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView_Projects, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemImageCombo_StatusProduct, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Images_StatusProduct, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemImageComboBoxStatusLicense, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GridControl_Proyects As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView_Projects As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridColumn_ProjectName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn6 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridView2 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridColumn_Satelites As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn_DateCreated As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn_RepositoryItemImageComboBox_StatusProduct As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Grid_ColArea As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn_Version As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn_NombreProducto As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn_StatusLicense As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemImageCombo_StatusProduct As DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox
    Private WithEvents Images_StatusProduct As DevExpress.Utils.ImageCollection
    Friend WithEvents GridColumn_Modulo As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn_RepositoryItemImageComboBoxStatusLicense As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemImageComboBoxStatusLicense As DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox
    Friend WithEvents GridColumn_ColStatus As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumnStatus As DevExpress.XtraGrid.Columns.GridColumn
End Class
End Namespace
