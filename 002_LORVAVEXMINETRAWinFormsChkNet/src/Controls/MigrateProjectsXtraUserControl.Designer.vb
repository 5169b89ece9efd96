Namespace Controls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class MigrateProjectsXtraUserControl
    Inherits DevExpress.XtraEditors.XtraUserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MigrateProjectsXtraUserControl))
        Me.GridView2 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.dvProyectosLocales = New DevExpress.XtraGrid.GridControl()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.SeleccionarTodosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeseleccionarTodosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.gvLocalProjects = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.gcImportStatus = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemCheckEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.gcProjectCode = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcProjectName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcDbMinetraStatus = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemImageComboBox1 = New DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox()
        Me.ImageCollection1 = New DevExpress.Utils.ImageCollection(Me.components)
        Me.gcProductsStatus = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcMessage = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.btnReload = New DevExpress.XtraEditors.SimpleButton()
        Me.btSeleccionar = New DevExpress.XtraEditors.SimpleButton()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(Me.GridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dvProyectosLocales, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.gvLocalProjects, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemImageComboBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GridView2
        '
        Me.GridView2.GridControl = Me.dvProyectosLocales
        Me.GridView2.Name = "GridView2"
        Me.GridView2.OptionsBehavior.Editable = False
        Me.GridView2.OptionsFind.AllowFindPanel = False
        Me.GridView2.OptionsView.ShowGroupPanel = False
        '
        'dvProyectosLocales
        '
        Me.dvProyectosLocales.ContextMenuStrip = Me.ContextMenuStrip1
        Me.dvProyectosLocales.Location = New System.Drawing.Point(2, 2)
        Me.dvProyectosLocales.MainView = Me.gvLocalProjects
        Me.dvProyectosLocales.Name = "dvProyectosLocales"
        Me.dvProyectosLocales.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemCheckEdit1, Me.RepositoryItemImageComboBox1})
        Me.dvProyectosLocales.Size = New System.Drawing.Size(541, 261)
        Me.dvProyectosLocales.TabIndex = 4
        Me.dvProyectosLocales.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvLocalProjects, Me.GridView2})
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SeleccionarTodosToolStripMenuItem, Me.DeseleccionarTodosToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(165, 48)
        '
        'SeleccionarTodosToolStripMenuItem
        '
        Me.SeleccionarTodosToolStripMenuItem.Name = "SeleccionarTodosToolStripMenuItem"
        Me.SeleccionarTodosToolStripMenuItem.Size = New System.Drawing.Size(164, 22)
        Me.SeleccionarTodosToolStripMenuItem.Text = "Seleccionar todos"
        '
        'DeseleccionarTodosToolStripMenuItem
        '
        Me.DeseleccionarTodosToolStripMenuItem.Name = "DeseleccionarTodosToolStripMenuItem"
        Me.DeseleccionarTodosToolStripMenuItem.Size = New System.Drawing.Size(164, 22)
        Me.DeseleccionarTodosToolStripMenuItem.Text = "Deseleccionar todos"
        '
        'gvLocalProjects
        '
        Me.gvLocalProjects.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.gcImportStatus, Me.gcProjectCode, Me.gcProjectName, Me.gcDbMinetraStatus, Me.gcProductsStatus, Me.gcMessage})
        Me.gvLocalProjects.GridControl = Me.dvProyectosLocales
        Me.gvLocalProjects.Name = "gvLocalProjects"
        Me.gvLocalProjects.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvLocalProjects.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvLocalProjects.OptionsSelection.CheckBoxSelectorField = "IMPORT_STATUS"
        Me.gvLocalProjects.OptionsSelection.MultiSelect = True
        Me.gvLocalProjects.OptionsSelection.ShowCheckBoxSelectorInColumnHeader = DevExpress.Utils.DefaultBoolean.[True]
        Me.gvLocalProjects.OptionsView.ShowGroupPanel = False
        Me.gvLocalProjects.OptionsView.ShowIndicator = False
        '
        'gcImportStatus
        '
        Me.gcImportStatus.Caption = "Seleccionar"
        Me.gcImportStatus.ColumnEdit = Me.RepositoryItemCheckEdit1
        Me.gcImportStatus.FieldName = "IMPORT_STATUS"
        Me.gcImportStatus.Name = "gcImportStatus"
        Me.gcImportStatus.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.gcImportStatus.UnboundType = DevExpress.Data.UnboundColumnType.[Boolean]
        Me.gcImportStatus.Visible = True
        Me.gcImportStatus.VisibleIndex = 0
        '
        'RepositoryItemCheckEdit1
        '
        Me.RepositoryItemCheckEdit1.AutoHeight = False
        Me.RepositoryItemCheckEdit1.Name = "RepositoryItemCheckEdit1"
        '
        'gcProjectCode
        '
        Me.gcProjectCode.Caption = "Código"
        Me.gcProjectCode.FieldName = "PROJECT_CODE"
        Me.gcProjectCode.Name = "gcProjectCode"
        Me.gcProjectCode.OptionsColumn.AllowEdit = False
        Me.gcProjectCode.Visible = True
        Me.gcProjectCode.VisibleIndex = 1
        Me.gcProjectCode.Width = 83
        '
        'gcProjectName
        '
        Me.gcProjectName.Caption = "Proyecto"
        Me.gcProjectName.FieldName = "PROJECT_NAME"
        Me.gcProjectName.Name = "gcProjectName"
        Me.gcProjectName.OptionsColumn.AllowEdit = False
        Me.gcProjectName.Visible = True
        Me.gcProjectName.VisibleIndex = 2
        Me.gcProjectName.Width = 241
        '
        'gcDbMinetraStatus
        '
        Me.gcDbMinetraStatus.AppearanceCell.Options.UseTextOptions = True
        Me.gcDbMinetraStatus.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.gcDbMinetraStatus.Caption = "Importación"
        Me.gcDbMinetraStatus.FieldName = "DbMinetra_CLASS"
        Me.gcDbMinetraStatus.Name = "gcDbMinetraStatus"
        Me.gcDbMinetraStatus.OptionsColumn.AllowEdit = False
        Me.gcDbMinetraStatus.UnboundType = DevExpress.Data.UnboundColumnType.[Integer]
        Me.gcDbMinetraStatus.Visible = True
        Me.gcDbMinetraStatus.VisibleIndex = 3
        Me.gcDbMinetraStatus.Width = 168
        '
        'RepositoryItemImageComboBox1
        '
        Me.RepositoryItemImageComboBox1.AutoHeight = False
        Me.RepositoryItemImageComboBox1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemImageComboBox1.GlyphAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.RepositoryItemImageComboBox1.Items.AddRange(New DevExpress.XtraEditors.Controls.ImageComboBoxItem() {New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", 0, 0), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", 1, 1), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", 2, 2), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", 3, 3)})
        Me.RepositoryItemImageComboBox1.LargeImages = Me.ImageCollection1
        Me.RepositoryItemImageComboBox1.Name = "RepositoryItemImageComboBox1"
        Me.RepositoryItemImageComboBox1.SmallImages = Me.ImageCollection1
        '
        'ImageCollection1
        '
        Me.ImageCollection1.ImageStream = CType(resources.GetObject("ImageCollection1.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImageCollection1.Images.SetKeyName(0, "notprocessed.png")
        Me.ImageCollection1.Images.SetKeyName(1, "processing.png")
        Me.ImageCollection1.Images.SetKeyName(2, "success.png")
        Me.ImageCollection1.Images.SetKeyName(3, "fail.png")
        '
        'gcProductsStatus
        '
        Me.gcProductsStatus.AppearanceCell.Options.UseTextOptions = True
        Me.gcProductsStatus.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.gcProductsStatus.Caption = "Productos"
        Me.gcProductsStatus.FieldName = "G_CLASS"
        Me.gcProductsStatus.Name = "gcProductsStatus"
        Me.gcProductsStatus.OptionsColumn.AllowEdit = False
        Me.gcProductsStatus.UnboundType = DevExpress.Data.UnboundColumnType.[Integer]
        Me.gcProductsStatus.Visible = True
        Me.gcProductsStatus.VisibleIndex = 4
        Me.gcProductsStatus.Width = 163
        '
        'gcMessage
        '
        Me.gcMessage.Caption = "Mensaje"
        Me.gcMessage.FieldName = "DbMinetra_MESSAGE"
        Me.gcMessage.Name = "gcMessage"
        Me.gcMessage.OptionsColumn.AllowEdit = False
        Me.gcMessage.Visible = True
        Me.gcMessage.VisibleIndex = 5
        Me.gcMessage.Width = 303
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.btnReload)
        Me.LayoutControl1.Controls.Add(Me.btSeleccionar)
        Me.LayoutControl1.Controls.Add(Me.dvProyectosLocales)
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl1.Margin = New System.Windows.Forms.Padding(0)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Drawing.Rectangle(592, 20, 650, 400)
        Me.LayoutControl1.Root = Me.LayoutControlGroup1
        Me.LayoutControl1.Size = New System.Drawing.Size(545, 299)
        Me.LayoutControl1.TabIndex = 0
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'btnReload
        '
        Me.btnReload.ImageOptions.Image = Global.LORVAVEX.MINETRA.WinForms.Chk_Net.My.Resources.Resources.refresh_16x16
        Me.btnReload.Location = New System.Drawing.Point(2, 267)
        Me.btnReload.Name = "btnReload"
        Me.btnReload.Size = New System.Drawing.Size(80, 30)
        Me.btnReload.StyleController = Me.LayoutControl1
        Me.btnReload.TabIndex = 6
        Me.btnReload.Text = "Actualizar"
        '
        'btSeleccionar
        '
        Me.btSeleccionar.ImageOptions.Image = CType(resources.GetObject("btSeleccionar.ImageOptions.Image"), System.Drawing.Image)
        Me.btSeleccionar.Location = New System.Drawing.Point(455, 267)
        Me.btSeleccionar.Name = "btSeleccionar"
        Me.btSeleccionar.Size = New System.Drawing.Size(88, 30)
        Me.btSeleccionar.StyleController = Me.LayoutControl1
        Me.btSeleccionar.TabIndex = 5
        Me.btSeleccionar.Text = "Seleccionar"
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem1, Me.LayoutControlItem2, Me.LayoutControlItem3, Me.EmptySpaceItem1})
        Me.LayoutControlGroup1.Name = "LayoutControlGroup1"
        Me.LayoutControlGroup1.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(545, 299)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.Control = Me.dvProyectosLocales
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(545, 265)
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem1.TextVisible = False
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.Control = Me.btSeleccionar
        Me.LayoutControlItem2.Location = New System.Drawing.Point(453, 265)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(92, 34)
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem2.TextVisible = False
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.Control = Me.btnReload
        Me.LayoutControlItem3.Location = New System.Drawing.Point(0, 265)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Size = New System.Drawing.Size(84, 34)
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem3.TextVisible = False
        '
        'EmptySpaceItem1
        '
        Me.EmptySpaceItem1.AllowHotTrack = False
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(84, 265)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(369, 34)
        Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
        '
        'MigrateProjectsXtraUserControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.LayoutControl1)
        Me.Name = "MigrateProjectsXtraUserControl"
        Me.Size = New System.Drawing.Size(545, 299)
        CType(Me.GridView2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dvProyectosLocales, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.gvLocalProjects, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemImageComboBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LayoutControl1 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents btSeleccionar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents dvProyectosLocales As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvLocalProjects As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents gcProjectCode As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcProjectName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcProductsStatus As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcMessage As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcDbMinetraStatus As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents EmptySpaceItem1 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents ImageCollection1 As DevExpress.Utils.ImageCollection
    Friend WithEvents btnReload As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents gcImportStatus As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemCheckEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents RepositoryItemImageComboBox1 As DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents SeleccionarTodosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeseleccionarTodosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GridView2 As DevExpress.XtraGrid.Views.Grid.GridView

End Class
End Namespace
