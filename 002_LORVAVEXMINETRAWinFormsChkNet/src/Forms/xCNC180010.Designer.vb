Namespace Forms
    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Class xCNC180010
        Inherits eBookGeneralRibbonForm

        'Form overrides dispose to clean up the component list.
        <System.Diagnostics.DebuggerNonUserCode()> _
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
            MyBase.Dispose(disposing)
        End Sub

        'Required by the Windows Form Designer
        Private components As System.ComponentModel.IContainer

        'NOTE: The following procedure is required by the Windows Form Designer
        'It can be modified using the Windows Form Designer.  
        'Do not modify it using the code editor.
        <System.Diagnostics.DebuggerStepThrough()> _
        Private Sub InitializeComponent()
            Me.components = New System.ComponentModel.Container()
            Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xCNC180010))
            Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
            Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
            Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
            Dim ToolTipSeparatorItem1 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
            Dim ToolTipTitleItem2 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
            Dim SuperToolTip2 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
            Dim ToolTipTitleItem3 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
            Dim ToolTipItem2 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
            Dim ToolTipSeparatorItem2 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
            Dim ToolTipTitleItem4 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
            Dim SuperToolTip3 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
            Dim ToolTipTitleItem5 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
            Dim ToolTipItem3 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
            Dim ToolTipSeparatorItem3 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
            Dim ToolTipTitleItem6 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
            Dim SuperToolTip4 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
            Dim ToolTipTitleItem7 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
            Dim ToolTipItem4 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
            Dim ToolTipSeparatorItem4 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
            Dim ToolTipTitleItem8 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
            Dim SuperToolTip5 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
            Dim ToolTipTitleItem9 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
            Dim ToolTipItem5 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
            Dim ToolTipSeparatorItem5 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
            Dim ToolTipTitleItem10 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
            Dim SuperToolTip6 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
            Dim ToolTipTitleItem11 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
            Dim ToolTipItem6 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
            Dim ToolTipSeparatorItem6 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
            Dim ToolTipTitleItem12 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
            Dim SuperToolTip7 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
            Dim ToolTipTitleItem13 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
            Dim ToolTipItem7 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
            Dim ToolTipSeparatorItem7 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
            Dim ToolTipTitleItem14 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
            Dim SuperToolTip8 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
            Dim ToolTipTitleItem15 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
            Dim ToolTipItem8 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
            Dim ToolTipSeparatorItem8 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
            Dim ToolTipTitleItem16 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
            Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
            Me.AdvBandedGridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
            Me.colCode = New DevExpress.XtraGrid.Columns.GridColumn()
            Me.colConfigurationName = New DevExpress.XtraGrid.Columns.GridColumn()
            Me.colDescription = New DevExpress.XtraGrid.Columns.GridColumn()
            Me.colSystem = New DevExpress.XtraGrid.Columns.GridColumn()
            Me.colMocaId = New DevExpress.XtraGrid.Columns.GridColumn()
            Me.GeneralLargeImageCollection = New DevExpress.Utils.ImageCollection(Me.components)
            Me.PROJECTS_GROUP = New DevExpress.XtraBars.Ribbon.RibbonPage()
            Me.PROJECT_TOOLS = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
            Me.PROJECT_EDIT_TOOL = New DevExpress.XtraBars.BarButtonItem()
            Me.PROJECT_PROPIERTIES_TOOL = New DevExpress.XtraBars.BarButtonItem()
            Me.PROJECT_NEW_TOOL = New DevExpress.XtraBars.BarButtonItem()
            Me.PROJECT_DELETE_TOOL = New DevExpress.XtraBars.BarButtonItem()
            Me.PROJECT_COPY_TOOL = New DevExpress.XtraBars.BarButtonItem()
            Me.BLOCK_USERS_TOOL = New DevExpress.XtraBars.BarButtonItem()
            Me.PROJECTS_GROUPS = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
            Me.PROJECT_CONTENT_TOOL = New DevExpress.XtraBars.BarButtonItem()
            Me.PASSWORD_EDIT_TOOL = New DevExpress.XtraBars.BarButtonItem()
            Me.DefaultLookAndFeel1 = New DevExpress.LookAndFeel.DefaultLookAndFeel(Me.components)
            CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.ClientPanel.SuspendLayout()
            CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.AdvBandedGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.GeneralLargeImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.SuspendLayout()
            '
            'RibbonControl
            '
            Me.RibbonControl.ApplicationButtonImageOptions.Image = CType(resources.GetObject("RibbonControl.ApplicationButtonImageOptions.Image"), System.Drawing.Image)
            Me.RibbonControl.ExpandCollapseItem.Id = 0
            Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.PROJECT_EDIT_TOOL, Me.PROJECT_PROPIERTIES_TOOL, Me.PROJECT_NEW_TOOL, Me.PROJECT_DELETE_TOOL, Me.PASSWORD_EDIT_TOOL, Me.PROJECT_CONTENT_TOOL, Me.PROJECT_COPY_TOOL, Me.BLOCK_USERS_TOOL})
            Me.RibbonControl.LargeImages = Me.GeneralLargeImageCollection
            Me.RibbonControl.MaxItemId = 15
            Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.PROJECTS_GROUP})
            Me.RibbonControl.SearchEditItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
            Me.RibbonControl.SearchEditItem.EditWidth = 150
            Me.RibbonControl.SearchEditItem.Id = -5000
            Me.RibbonControl.SearchEditItem.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
            Me.RibbonControl.Size = New System.Drawing.Size(776, 132)
            Me.RibbonControl.Toolbar.ShowCustomizeItem = False
            '
            'ClientPanel
            '
            Me.ClientPanel.Controls.Add(Me.GridControl1)
            Me.ClientPanel.Location = New System.Drawing.Point(0, 132)
            Me.ClientPanel.Size = New System.Drawing.Size(776, 420)
            '
            'GeneralSmallImageCollection
            '
            Me.GeneralSmallImageCollection.ImageStream = CType(resources.GetObject("GeneralSmallImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
            Me.GeneralSmallImageCollection.Images.SetKeyName(0, "Copy.png")
            Me.GeneralSmallImageCollection.Images.SetKeyName(1, "DeleteHS.png")
            Me.GeneralSmallImageCollection.Images.SetKeyName(2, "edittextfile.png")
            Me.GeneralSmallImageCollection.Images.SetKeyName(3, "addtable.png")
            '
            'GridControl1
            '
            Me.GridControl1.Dock = System.Windows.Forms.DockStyle.Fill
            Me.GridControl1.Location = New System.Drawing.Point(0, 0)
            Me.GridControl1.MainView = Me.AdvBandedGridView1
            Me.GridControl1.MenuManager = Me.RibbonControl
            Me.GridControl1.Name = "GridControl1"
            Me.GridControl1.Size = New System.Drawing.Size(776, 420)
            Me.GridControl1.TabIndex = 0
            Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.AdvBandedGridView1})
            '
            'AdvBandedGridView1
            '
            Me.AdvBandedGridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colCode, Me.colConfigurationName, Me.colDescription, Me.colSystem, Me.colMocaId})
            Me.AdvBandedGridView1.GridControl = Me.GridControl1
            Me.AdvBandedGridView1.GroupPanelText = "Agrupar los proyectos por el campo que desee. Sólo debe arrastralo hasta esta zon" & _
        "a"
            Me.AdvBandedGridView1.GroupSummary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridGroupSummaryItem(DevExpress.Data.SummaryItemType.Count, "Description", Me.colDescription, "{Count} {PrefixText}")})
            Me.AdvBandedGridView1.Name = "AdvBandedGridView1"
            Me.AdvBandedGridView1.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
            Me.AdvBandedGridView1.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
            Me.AdvBandedGridView1.OptionsBehavior.Editable = False
            Me.AdvBandedGridView1.OptionsSelection.EnableAppearanceFocusedCell = False
            Me.AdvBandedGridView1.OptionsView.ShowFooter = True
            Me.AdvBandedGridView1.SortInfo.AddRange(New DevExpress.XtraGrid.Columns.GridColumnSortInfo() {New DevExpress.XtraGrid.Columns.GridColumnSortInfo(Me.colDescription, DevExpress.Data.ColumnSortOrder.Ascending)})
            '
            'colCode
            '
            Me.colCode.Caption = "Code"
            Me.colCode.FieldName = "Code"
            Me.colCode.Name = "colCode"
            Me.colCode.ToolTip = "Código Interno del proyecto"
            Me.colCode.Visible = True
            Me.colCode.VisibleIndex = 0
            '
            'colConfigurationName
            '
            Me.colConfigurationName.Caption = "Proyecto"
            Me.colConfigurationName.FieldName = "ConfigurationName"
            Me.colConfigurationName.Name = "colConfigurationName"
            Me.colConfigurationName.ToolTip = "Nombre del Proyecto"
            Me.colConfigurationName.Visible = True
            Me.colConfigurationName.VisibleIndex = 1
            '
            'colDescription
            '
            Me.colDescription.Caption = "Descripción"
            Me.colDescription.FieldName = "Description"
            Me.colDescription.Name = "colDescription"
            Me.colDescription.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(DevExpress.Data.SummaryItemType.Count, "Description", "{Count} {PrefixText}")})
            Me.colDescription.ToolTip = "Descripcion del Proyecto"
            Me.colDescription.Visible = True
            Me.colDescription.VisibleIndex = 2
            '
            'colSystem
            '
            Me.colSystem.Caption = "Sistema (Ventana)"
            Me.colSystem.FieldName = "VentanaAnalisis"
            Me.colSystem.Name = "colSystem"
            Me.colSystem.ToolTip = "Sistema o Centro de Trabajo"
            Me.colSystem.Visible = True
            Me.colSystem.VisibleIndex = 3
            '
            'colMocaId
            '
            Me.colMocaId.Caption = "MOCA"
            Me.colMocaId.FieldName = "MocaAccountNumber"
            Me.colMocaId.Name = "colMocaId"
            Me.colMocaId.ToolTip = "Código de la cuenta MOCA a la cual se asocia el proyecto"
            Me.colMocaId.Visible = True
            Me.colMocaId.VisibleIndex = 4
            '
            'GeneralLargeImageCollection
            '
            Me.GeneralLargeImageCollection.ImageSize = New System.Drawing.Size(32, 32)
            Me.GeneralLargeImageCollection.ImageStream = CType(resources.GetObject("GeneralLargeImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
            Me.GeneralLargeImageCollection.Images.SetKeyName(0, "common-icons-3.png")
            Me.GeneralLargeImageCollection.Images.SetKeyName(1, "property.png")
            Me.GeneralLargeImageCollection.Images.SetKeyName(2, "Open.png")
            Me.GeneralLargeImageCollection.Images.SetKeyName(3, "Save.png")
            Me.GeneralLargeImageCollection.Images.SetKeyName(4, "cross.png")
            Me.GeneralLargeImageCollection.Images.SetKeyName(5, "ccsr_general.PNG")
            Me.GeneralLargeImageCollection.Images.SetKeyName(6, "ccsr_sourcestatus.PNG")
            '
            'PROJECTS_GROUP
            '
            Me.PROJECTS_GROUP.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.PROJECT_TOOLS, Me.PROJECTS_GROUPS})
            Me.PROJECTS_GROUP.Name = "PROJECTS_GROUP"
            Me.PROJECTS_GROUP.Text = "Editar Configuraciones"
            '
            'PROJECT_TOOLS
            '
            Me.PROJECT_TOOLS.ItemLinks.Add(Me.PROJECT_EDIT_TOOL)
            Me.PROJECT_TOOLS.ItemLinks.Add(Me.PROJECT_PROPIERTIES_TOOL)
            Me.PROJECT_TOOLS.ItemLinks.Add(Me.PROJECT_NEW_TOOL)
            Me.PROJECT_TOOLS.ItemLinks.Add(Me.PROJECT_DELETE_TOOL)
            Me.PROJECT_TOOLS.ItemLinks.Add(Me.PROJECT_COPY_TOOL)
            Me.PROJECT_TOOLS.ItemLinks.Add(Me.BLOCK_USERS_TOOL)
            Me.PROJECT_TOOLS.Name = "PROJECT_TOOLS"
            Me.PROJECT_TOOLS.Text = "Herramientas"
            '
            'PROJECT_EDIT_TOOL
            '
            Me.PROJECT_EDIT_TOOL.Caption = "Abrir Proyecto"
            Me.PROJECT_EDIT_TOOL.Id = 7
            Me.PROJECT_EDIT_TOOL.ImageOptions.LargeImageIndex = 1
            Me.PROJECT_EDIT_TOOL.Name = "PROJECT_EDIT_TOOL"
            ToolTipTitleItem1.Text = "Abrir Proyecto"
            ToolTipItem1.LeftIndent = 6
            ToolTipItem1.Text = "Modificar las direcciones de las estaciones de trabajo que componen la ventana de" & _
        " análisis de proyecto"
            ToolTipTitleItem2.LeftIndent = 6
            ToolTipTitleItem2.Text = "(F1) para más ayuda"
            SuperToolTip1.Items.Add(ToolTipTitleItem1)
            SuperToolTip1.Items.Add(ToolTipItem1)
            SuperToolTip1.Items.Add(ToolTipSeparatorItem1)
            SuperToolTip1.Items.Add(ToolTipTitleItem2)
            Me.PROJECT_EDIT_TOOL.SuperTip = SuperToolTip1
            '
            'PROJECT_PROPIERTIES_TOOL
            '
            Me.PROJECT_PROPIERTIES_TOOL.Caption = "Propiedades"
            Me.PROJECT_PROPIERTIES_TOOL.Id = 8
            Me.PROJECT_PROPIERTIES_TOOL.ImageOptions.LargeImageIndex = 3
            Me.PROJECT_PROPIERTIES_TOOL.Name = "PROJECT_PROPIERTIES_TOOL"
            ToolTipTitleItem3.Text = "Propiedades"
            ToolTipItem2.LeftIndent = 6
            ToolTipItem2.Text = "Editar las variables de configuración del proyecto."
            ToolTipTitleItem4.LeftIndent = 6
            ToolTipTitleItem4.Text = "(F1) para más ayuda"
            SuperToolTip2.Items.Add(ToolTipTitleItem3)
            SuperToolTip2.Items.Add(ToolTipItem2)
            SuperToolTip2.Items.Add(ToolTipSeparatorItem2)
            SuperToolTip2.Items.Add(ToolTipTitleItem4)
            Me.PROJECT_PROPIERTIES_TOOL.SuperTip = SuperToolTip2
            '
            'PROJECT_NEW_TOOL
            '
            Me.PROJECT_NEW_TOOL.Caption = "Añadir Proyecto"
            Me.PROJECT_NEW_TOOL.Id = 9
            Me.PROJECT_NEW_TOOL.ImageOptions.LargeImageIndex = 0
            Me.PROJECT_NEW_TOOL.Name = "PROJECT_NEW_TOOL"
            ToolTipTitleItem5.Text = "Añadir Proyecto"
            ToolTipItem3.LeftIndent = 6
            ToolTipItem3.Text = "Crear una Bases de Datos para el nuevo proyecto."
            ToolTipTitleItem6.LeftIndent = 6
            ToolTipTitleItem6.Text = "(F1) para más ayuda"
            SuperToolTip3.Items.Add(ToolTipTitleItem5)
            SuperToolTip3.Items.Add(ToolTipItem3)
            SuperToolTip3.Items.Add(ToolTipSeparatorItem3)
            SuperToolTip3.Items.Add(ToolTipTitleItem6)
            Me.PROJECT_NEW_TOOL.SuperTip = SuperToolTip3
            '
            'PROJECT_DELETE_TOOL
            '
            Me.PROJECT_DELETE_TOOL.Caption = "Eliminar Proyecto"
            Me.PROJECT_DELETE_TOOL.Id = 10
            Me.PROJECT_DELETE_TOOL.ImageOptions.LargeImageIndex = 2
            Me.PROJECT_DELETE_TOOL.Name = "PROJECT_DELETE_TOOL"
            ToolTipTitleItem7.Text = "Eliminar Proyecto"
            ToolTipItem4.LeftIndent = 6
            ToolTipItem4.Text = "Se eliminará el proyecto así como el registro en la base de datos"
            ToolTipTitleItem8.LeftIndent = 6
            ToolTipTitleItem8.Text = "(F1) para más ayuda"
            SuperToolTip4.Items.Add(ToolTipTitleItem7)
            SuperToolTip4.Items.Add(ToolTipItem4)
            SuperToolTip4.Items.Add(ToolTipSeparatorItem4)
            SuperToolTip4.Items.Add(ToolTipTitleItem8)
            Me.PROJECT_DELETE_TOOL.SuperTip = SuperToolTip4
            '
            'PROJECT_COPY_TOOL
            '
            Me.PROJECT_COPY_TOOL.Caption = "Copiar Proyecto"
            Me.PROJECT_COPY_TOOL.Id = 13
            Me.PROJECT_COPY_TOOL.ImageOptions.LargeImageIndex = 6
            Me.PROJECT_COPY_TOOL.Name = "PROJECT_COPY_TOOL"
            ToolTipTitleItem9.Text = "Copiar Proyecto"
            ToolTipItem5.LeftIndent = 6
            ToolTipItem5.Text = "Se creará una copia del proyecto seleccionado"
            ToolTipTitleItem10.LeftIndent = 6
            ToolTipTitleItem10.Text = "(F1) para más ayuda"
            SuperToolTip5.Items.Add(ToolTipTitleItem9)
            SuperToolTip5.Items.Add(ToolTipItem5)
            SuperToolTip5.Items.Add(ToolTipSeparatorItem5)
            SuperToolTip5.Items.Add(ToolTipTitleItem10)
            Me.PROJECT_COPY_TOOL.SuperTip = SuperToolTip5
            '
            'BLOCK_USERS_TOOL
            '
            Me.BLOCK_USERS_TOOL.Caption = "Bloquear Usuarios"
            Me.BLOCK_USERS_TOOL.Id = 14
            Me.BLOCK_USERS_TOOL.ImageOptions.LargeImageIndex = 6
            Me.BLOCK_USERS_TOOL.Name = "BLOCK_USERS_TOOL"
            ToolTipTitleItem11.Text = "Bloquear Usuarios"
            ToolTipItem6.LeftIndent = 6
            ToolTipItem6.Text = "Evitar que se conecten a las Bases de Datos del Proyecto desde el Software Chk-Net" & _
        "WinForms"
            ToolTipTitleItem12.LeftIndent = 6
            ToolTipTitleItem12.Text = "(F1) para más ayuda"
            SuperToolTip6.Items.Add(ToolTipTitleItem11)
            SuperToolTip6.Items.Add(ToolTipItem6)
            SuperToolTip6.Items.Add(ToolTipSeparatorItem6)
            SuperToolTip6.Items.Add(ToolTipTitleItem12)
            Me.BLOCK_USERS_TOOL.SuperTip = SuperToolTip6
            '
            'PROJECTS_GROUPS
            '
            Me.PROJECTS_GROUPS.ItemLinks.Add(Me.PROJECT_CONTENT_TOOL)
            Me.PROJECTS_GROUPS.ItemLinks.Add(Me.PASSWORD_EDIT_TOOL)
            Me.PROJECTS_GROUPS.Name = "PROJECTS_GROUPS"
            Me.PROJECTS_GROUPS.Text = "Grupos de Proyectos"
            '
            'PROJECT_CONTENT_TOOL
            '
            Me.PROJECT_CONTENT_TOOL.Caption = "Contenido"
            Me.PROJECT_CONTENT_TOOL.Id = 12
            Me.PROJECT_CONTENT_TOOL.ImageOptions.LargeImageIndex = 5
            Me.PROJECT_CONTENT_TOOL.Name = "PROJECT_CONTENT_TOOL"
            ToolTipTitleItem13.Text = "Contenido"
            ToolTipItem7.LeftIndent = 6
            ToolTipItem7.Text = "Verificar el contenido por códigos del último mapeo"
            ToolTipTitleItem14.LeftIndent = 6
            ToolTipTitleItem14.Text = "(F1) para más ayuda"
            SuperToolTip7.Items.Add(ToolTipTitleItem13)
            SuperToolTip7.Items.Add(ToolTipItem7)
            SuperToolTip7.Items.Add(ToolTipSeparatorItem7)
            SuperToolTip7.Items.Add(ToolTipTitleItem14)
            Me.PROJECT_CONTENT_TOOL.SuperTip = SuperToolTip7
            '
            'PASSWORD_EDIT_TOOL
            '
            Me.PASSWORD_EDIT_TOOL.Caption = "Edición de Clave"
            Me.PASSWORD_EDIT_TOOL.Id = 11
            Me.PASSWORD_EDIT_TOOL.ImageOptions.LargeImageIndex = 4
            Me.PASSWORD_EDIT_TOOL.Name = "PASSWORD_EDIT_TOOL"
            ToolTipTitleItem15.Text = "Edición de Clave"
            ToolTipItem8.LeftIndent = 6
            ToolTipItem8.Text = "Actualizar la Clave de Acceso del Proyecto, ésta no puede ser visualizada por el " & _
        "usuario"
            ToolTipTitleItem16.LeftIndent = 6
            ToolTipTitleItem16.Text = "(F1) para más ayuda"
            SuperToolTip8.Items.Add(ToolTipTitleItem15)
            SuperToolTip8.Items.Add(ToolTipItem8)
            SuperToolTip8.Items.Add(ToolTipSeparatorItem8)
            SuperToolTip8.Items.Add(ToolTipTitleItem16)
            Me.PASSWORD_EDIT_TOOL.SuperTip = SuperToolTip8
            '
            'DefaultLookAndFeel1
            '
            Me.DefaultLookAndFeel1.LookAndFeel.SkinName = "Stardust"
            '
            'xCNC180010
            '
            Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
            Me.ClientSize = New System.Drawing.Size(776, 579)
            Me.IconOptions.Icon = CType(resources.GetObject("xCNC180010.IconOptions.Icon"), System.Drawing.Icon)
            Me.Name = "xCNC180010"
            Me.Text = "Proyectos"
            Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
            CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
            Me.ClientPanel.ResumeLayout(False)
            CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.AdvBandedGridView1, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.GeneralLargeImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
            Me.ResumeLayout(False)
            Me.PerformLayout()

        End Sub

        Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
        Friend WithEvents AdvBandedGridView1 As DevExpress.XtraGrid.Views.Grid.GridView
        Friend WithEvents colCode As DevExpress.XtraGrid.Columns.GridColumn
        Friend WithEvents colConfigurationName As DevExpress.XtraGrid.Columns.GridColumn
        Friend WithEvents colDescription As DevExpress.XtraGrid.Columns.GridColumn
        Friend WithEvents colSystem As DevExpress.XtraGrid.Columns.GridColumn
        Friend WithEvents colMocaId As DevExpress.XtraGrid.Columns.GridColumn
        Friend WithEvents GeneralLargeImageCollection As DevExpress.Utils.ImageCollection
        Friend WithEvents PROJECT_EDIT_TOOL As DevExpress.XtraBars.BarButtonItem
        Friend WithEvents PROJECTS_GROUP As DevExpress.XtraBars.Ribbon.RibbonPage
        Friend WithEvents PROJECT_TOOLS As DevExpress.XtraBars.Ribbon.RibbonPageGroup
        Friend WithEvents PROJECT_PROPIERTIES_TOOL As DevExpress.XtraBars.BarButtonItem
        Friend WithEvents PROJECT_NEW_TOOL As DevExpress.XtraBars.BarButtonItem
        Friend WithEvents PROJECT_DELETE_TOOL As DevExpress.XtraBars.BarButtonItem
        Friend WithEvents PASSWORD_EDIT_TOOL As DevExpress.XtraBars.BarButtonItem
        Friend WithEvents PROJECT_CONTENT_TOOL As DevExpress.XtraBars.BarButtonItem
        Friend WithEvents PROJECTS_GROUPS As DevExpress.XtraBars.Ribbon.RibbonPageGroup
        Friend WithEvents PROJECT_COPY_TOOL As DevExpress.XtraBars.BarButtonItem
        Friend WithEvents DefaultLookAndFeel1 As DevExpress.LookAndFeel.DefaultLookAndFeel
        Friend WithEvents BLOCK_USERS_TOOL As DevExpress.XtraBars.BarButtonItem

    End Class
End Namespace
