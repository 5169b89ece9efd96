Partial Class TableEditorForm

    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    ' Dispose para limpiar los recursos utilizados.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents MainPanel As System.Windows.Forms.Panel
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents GridGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents EmptyMessageLabel As System.Windows.Forms.Label
    Friend WithEvents DataGrid As GridControl
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents OptionsGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents AllowZerosCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ProgressLabel As System.Windows.Forms.Label
    Friend WithEvents LoadProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents ColumnListBox As System.Windows.Forms.ListBox
    Friend WithEvents SortListBox As System.Windows.Forms.ListBox
    Friend WithEvents RefreshItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents MainPage As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents ActionsGroup As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents LargeImageList As DevExpress.Utils.ImageCollection
    Friend WithEvents ToolsGroup As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents OpenReportItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ExitItem As DevExpress.XtraBars.BarButtonItem
    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms requiere el siguiente método
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim SuperToolTip7 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem11 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem8 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim ToolTipSeparatorItem11 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem
        Dim ToolTipTitleItem12 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim KeyTips12 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip
        Dim ToolTipTitleItem14 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim ToolTipItem10 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem
        Dim ToolTipSeparatorItem12 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem
        Dim ToolTipTitleItem15 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TableEditorForm))
        Me.MainPanel = New System.Windows.Forms.Panel
        Me.TitleLabel = New System.Windows.Forms.Label
        Me.GridGroupBox = New System.Windows.Forms.GroupBox
        Me.EmptyMessageLabel = New System.Windows.Forms.Label
        Me.DataGrid = New GridControl
        Me.StatusLabel = New System.Windows.Forms.Label
        Me.OptionsGroupBox = New System.Windows.Forms.GroupBox
        Me.AllowZerosCheckBox = New System.Windows.Forms.CheckBox
        Me.ProgressLabel = New System.Windows.Forms.Label
        Me.LoadProgressBar = New System.Windows.Forms.ProgressBar
        Me.ColumnListBox = New System.Windows.Forms.ListBox
        Me.SortListBox = New System.Windows.Forms.ListBox
        Me.MainPage = New DevExpress.XtraBars.Ribbon.RibbonPage
        Me.ActionsGroup = New DevExpress.XtraBars.Ribbon.RibbonPageGroup
        Me.RefreshItem = New DevExpress.XtraBars.BarButtonItem
        Me.ToolsGroup = New DevExpress.XtraBars.Ribbon.RibbonPageGroup
        Me.OpenReportItem = New DevExpress.XtraBars.BarButtonItem
        Me.ExitItem = New DevExpress.XtraBars.BarButtonItem
        Me.LargeImageList = New DevExpress.Utils.ImageCollection
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ClientPanel.SuspendLayout()
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MainPanel.SuspendLayout()
        Me.GridGroupBox.SuspendLayout()
        CType(Me.DataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.OptionsGroupBox.SuspendLayout()
        CType(Me.LargeImageList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.RefreshItem, Me.OpenReportItem, Me.ExitItem})
        Me.RibbonControl.LargeImages = Me.LargeImageList
        Me.RibbonControl.MaxItemId = 11
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.MainPage})
        Me.RibbonControl.Size = New System.Drawing.Size(784, 131)
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.MainPanel)
        Me.ClientPanel.Location = New System.Drawing.Point(0, 131)
        Me.ClientPanel.Size = New System.Drawing.Size(784, 394)
        '
        'GeneralSmallImageCollection
        '
        Me.GeneralSmallImageCollection.ImageStream = CType(resources.GetObject("GeneralSmallImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.GeneralSmallImageCollection.Images.SetKeyName(0, "Form3_RunReport_1.bmp")
        Me.GeneralSmallImageCollection.Images.SetKeyName(1, "Form3_ImportData_1.bmp")
        Me.GeneralSmallImageCollection.Images.SetKeyName(2, "1_ExportaExcel_1.bmp")
        Me.GeneralSmallImageCollection.Images.SetKeyName(3, "Trafic_ViewMessage_1.ico")
        '
        'MainPanel
        '
        Me.MainPanel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MainPanel.Controls.Add(Me.TitleLabel)
        Me.MainPanel.Controls.Add(Me.GridGroupBox)
        Me.MainPanel.Controls.Add(Me.StatusLabel)
        Me.MainPanel.Controls.Add(Me.OptionsGroupBox)
        Me.MainPanel.Controls.Add(Me.SortListBox)
        Me.MainPanel.Location = New System.Drawing.Point(8, 6)
        Me.MainPanel.Name = "MainPanel"
        Me.MainPanel.Size = New System.Drawing.Size(768, 385)
        Me.MainPanel.TabIndex = 60
        '
        'TitleLabel
        '
        Me.TitleLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TitleLabel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TitleLabel.Location = New System.Drawing.Point(0, 0)
        Me.TitleLabel.Name = "TitleLabel"
        Me.TitleLabel.Size = New System.Drawing.Size(765, 24)
        Me.TitleLabel.TabIndex = 67
        Me.TitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GridGroupBox
        '
        Me.GridGroupBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridGroupBox.Controls.Add(Me.EmptyMessageLabel)
        Me.GridGroupBox.Controls.Add(Me.DataGrid)
        Me.GridGroupBox.Location = New System.Drawing.Point(0, 21)
        Me.GridGroupBox.Name = "GridGroupBox"
        Me.GridGroupBox.Size = New System.Drawing.Size(768, 330)
        Me.GridGroupBox.TabIndex = 66
        Me.GridGroupBox.TabStop = False
        '
        'EmptyMessageLabel
        '
        Me.EmptyMessageLabel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EmptyMessageLabel.BackColor = System.Drawing.Color.White
        Me.EmptyMessageLabel.Font = New System.Drawing.Font("Arial", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EmptyMessageLabel.ForeColor = System.Drawing.Color.Navy
        Me.EmptyMessageLabel.Location = New System.Drawing.Point(24, 178)
        Me.EmptyMessageLabel.Name = "EmptyMessageLabel"
        Me.EmptyMessageLabel.Size = New System.Drawing.Size(720, 34)
        Me.EmptyMessageLabel.TabIndex = 11
        Me.EmptyMessageLabel.Text = "Cargando Diseño - Espere un momento por favor..."
        Me.EmptyMessageLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.EmptyMessageLabel.Visible = False
        '
        'DataGrid
        '
        Me.DataGrid.AllowSorting = False
        Me.DataGrid.AlternatingBackColor = System.Drawing.Color.PapayaWhip
        Me.DataGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGrid.BackgroundColor = System.Drawing.Color.White
        Me.DataGrid.CaptionFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataGrid.CaptionVisible = False
        Me.DataGrid.HeaderFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataGrid.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGrid.Location = New System.Drawing.Point(8, 16)
        Me.DataGrid.Name = "DataGrid"
        Me.DataGrid.RowHeaderWidth = 25
        Me.DataGrid.Size = New System.Drawing.Size(752, 306)
        Me.DataGrid.TabIndex = 1
        '
        'StatusLabel
        '
        Me.StatusLabel.AutoSize = True
        Me.StatusLabel.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusLabel.Location = New System.Drawing.Point(16, 40)
        Me.StatusLabel.Name = "StatusLabel"
        Me.StatusLabel.Size = New System.Drawing.Size(0, 18)
        Me.StatusLabel.TabIndex = 46
        '
        'OptionsGroupBox
        '
        Me.OptionsGroupBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OptionsGroupBox.Controls.Add(Me.AllowZerosCheckBox)
        Me.OptionsGroupBox.Controls.Add(Me.ProgressLabel)
        Me.OptionsGroupBox.Controls.Add(Me.LoadProgressBar)
        Me.OptionsGroupBox.Controls.Add(Me.ColumnListBox)
        Me.OptionsGroupBox.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.OptionsGroupBox.Location = New System.Drawing.Point(0, 349)
        Me.OptionsGroupBox.Name = "OptionsGroupBox"
        Me.OptionsGroupBox.Size = New System.Drawing.Size(768, 36)
        Me.OptionsGroupBox.TabIndex = 43
        Me.OptionsGroupBox.TabStop = False
        '
        'AllowZerosCheckBox
        '
        Me.AllowZerosCheckBox.Checked = True
        Me.AllowZerosCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.AllowZerosCheckBox.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AllowZerosCheckBox.Location = New System.Drawing.Point(3, 8)
        Me.AllowZerosCheckBox.Name = "AllowZerosCheckBox"
        Me.AllowZerosCheckBox.Size = New System.Drawing.Size(104, 24)
        Me.AllowZerosCheckBox.TabIndex = 74
        Me.AllowZerosCheckBox.Text = "Permitir Ceros"
        '
        'ProgressLabel
        '
        Me.ProgressLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressLabel.ForeColor = System.Drawing.Color.Navy
        Me.ProgressLabel.Location = New System.Drawing.Point(244, 16)
        Me.ProgressLabel.Name = "ProgressLabel"
        Me.ProgressLabel.Size = New System.Drawing.Size(240, 16)
        Me.ProgressLabel.TabIndex = 73
        Me.ProgressLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ProgressLabel.Visible = False
        '
        'LoadProgressBar
        '
        Me.LoadProgressBar.Location = New System.Drawing.Point(240, 16)
        Me.LoadProgressBar.Name = "LoadProgressBar"
        Me.LoadProgressBar.Size = New System.Drawing.Size(248, 16)
        Me.LoadProgressBar.TabIndex = 70
        Me.LoadProgressBar.Visible = False
        '
        'ColumnListBox
        '
        Me.ColumnListBox.Items.AddRange(New Object() {"lngRef", "dtmFechaAux", "strRef", "strRefCampAnt", "strRefCampAct", "strRefCampPos", "strDescripcion", "strNumeroPlano", "strNumeroEsquema", "strClaseMaterial", "strGrupo", "strNumeroEspecificacion", "strMonedaLocal", "strMsg"})
        Me.ColumnListBox.Location = New System.Drawing.Point(6, 11)
        Me.ColumnListBox.Name = "ColumnListBox"
        Me.ColumnListBox.Size = New System.Drawing.Size(56, 17)
        Me.ColumnListBox.TabIndex = 68
        Me.ColumnListBox.Visible = False
        '
        'SortListBox
        '
        Me.SortListBox.Items.AddRange(New Object() {"lngRef", "dtmFechaAux", "strRef", "strRefCampAnt", "strRefCampAct", "strRefCampPos", "strDescripcion", "strNumeroPlano", "strNumeroEsquema", "strClaseMaterial", "strGrupo", "strNumeroEspecificacion", "strMonedaLocal", "strMsg"})
        Me.SortListBox.Location = New System.Drawing.Point(8, 440)
        Me.SortListBox.Name = "SortListBox"
        Me.SortListBox.Size = New System.Drawing.Size(56, 17)
        Me.SortListBox.TabIndex = 56
        Me.SortListBox.Visible = False
        '
        'MainPage
        '
        Me.MainPage.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.ActionsGroup, Me.ToolsGroup})
        Me.MainPage.Name = "MainPage"
        Me.MainPage.Text = "Acciones"
        '
        'ActionsGroup
        '
        Me.ActionsGroup.ItemLinks.Add(Me.RefreshItem)
        Me.ActionsGroup.Name = "ActionsGroup"
        Me.ActionsGroup.Text = "Ejecutar"
        '
        'RefreshItem
        '
        Me.RefreshItem.Caption = "Aceptar"
        Me.RefreshItem.Id = 8
        Me.RefreshItem.LargeImageIndex = 0
        Me.RefreshItem.Name = "RefreshItem"
        '
        'ToolsGroup
        '
        Me.ToolsGroup.ItemLinks.Add(Me.OpenReportItem)
        Me.ToolsGroup.ItemLinks.Add(Me.ExitItem)
        Me.ToolsGroup.Name = "ToolsGroup"
        Me.ToolsGroup.Text = "Acciones"
        '
        'OpenReportItem
        '
        Me.OpenReportItem.Caption = "Visualizar Excel"
        Me.OpenReportItem.Id = 9
        Me.OpenReportItem.LargeImageIndex = 1
        Me.OpenReportItem.Name = "OpenReportItem"
        ToolTipTitleItem11.Text = "Visualizar Excel"
        ToolTipItem8.LeftIndent = 6
        ToolTipItem8.Text = "Utilice esta opción para ver el archivo generado de Excel."
        ToolTipTitleItem12.LeftIndent = 6
        ToolTipTitleItem12.Text = "Presione F1 para ver la ayuda en línea."
        SuperToolTip7.Items.Add(ToolTipTitleItem11)
        SuperToolTip7.Items.Add(ToolTipItem8)
        SuperToolTip7.Items.Add(ToolTipSeparatorItem11)
        SuperToolTip7.Items.Add(ToolTipTitleItem12)
        Me.OpenReportItem.SuperTip = SuperToolTip7
        Me.OpenReportItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'ExitItem
        '
        Me.ExitItem.Caption = "Opciones"
        Me.ExitItem.Id = 10
        Me.ExitItem.LargeImageIndex = 2
        Me.ExitItem.Name = "ExitItem"
        ToolTipTitleItem14.Text = "Opciones de impresión"
        ToolTipItem10.LeftIndent = 6
        ToolTipItem10.Text = "Este ayuda a configurar las opciones para este reporte."
        ToolTipTitleItem15.LeftIndent = 6
        ToolTipTitleItem15.Text = "Presione F1 para ver la ayuda en línea."
        KeyTips12.Items.Add(ToolTipTitleItem14)
        KeyTips12.Items.Add(ToolTipItem10)
        KeyTips12.Items.Add(ToolTipSeparatorItem12)
        KeyTips12.Items.Add(ToolTipTitleItem15)
        Me.ExitItem.SuperTip = KeyTips12
        Me.ExitItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'LargeImageList
        '
        Me.LargeImageList.ImageSize = New System.Drawing.Size(32, 32)
        Me.LargeImageList.ImageStream = CType(resources.GetObject("lalDD.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.LargeImageList.Images.SetKeyName(0, "SaveHS.ico")
        Me.LargeImageList.Images.SetKeyName(1, "gerenciales_excel_32x32.ico")
        Me.LargeImageList.Images.SetKeyName(2, "1_ExportaExcel_3.bmp")
        '
        'TableEditorForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(784, 556)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "TALD012"
        Me.Text = "Consulta General"
        Me.UrlDocumentation = "ayudas/source/eBook/TALD012.asp"
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ClientPanel.ResumeLayout(False)
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MainPanel.ResumeLayout(False)
        Me.MainPanel.PerformLayout()
        Me.GridGroupBox.ResumeLayout(False)
        CType(Me.DataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.OptionsGroupBox.ResumeLayout(False)
        CType(Me.LargeImageList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
