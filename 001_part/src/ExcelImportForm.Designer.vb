Partial Public NotInheritable Class ExcelImportForm
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ExcelImportForm))
        Me.ValueContextMenu = New System.Windows.Forms.ContextMenu()
        Me.CopyValueItem = New System.Windows.Forms.MenuItem()
        Me.FillValueItem = New System.Windows.Forms.MenuItem()
        Me.NextValueItem = New System.Windows.Forms.MenuItem()
        Me.ToggleValueItem = New System.Windows.Forms.MenuItem()
        Me.TextContextMenu = New System.Windows.Forms.ContextMenu()
        Me.InsertRowItem = New System.Windows.Forms.MenuItem()
        Me.AppendRowItem = New System.Windows.Forms.MenuItem()
        Me.ImportWizard = New DevExpress.XtraWizard.WizardControl()
        Me.WelcomePage = New DevExpress.XtraWizard.WelcomeWizardPage()
        Me.FilePage = New DevExpress.XtraWizard.WizardPage()
        Me.FileGroup = New DevExpress.XtraEditors.GroupControl()
        Me.SourceGroup = New DevExpress.XtraEditors.GroupControl()
        Me.OverwriteCheckBox = New System.Windows.Forms.CheckBox()
        Me.FilePathTextBox = New System.Windows.Forms.TextBox()
        Me.FilePathLabel = New System.Windows.Forms.Label()
        Me.ExistingTemplateRadio = New System.Windows.Forms.RadioButton()
        Me.NewTemplateRadio = New System.Windows.Forms.RadioButton()
        Me.FileNameGroup = New DevExpress.XtraEditors.GroupControl()
        Me.OpenFileButton = New DevExpress.XtraEditors.SimpleButton()
        Me.FileNameLabel = New System.Windows.Forms.Label()
        Me.FileNameTextBox = New System.Windows.Forms.TextBox()
        Me.BrowseFileButton = New DevExpress.XtraEditors.SimpleButton()
        Me.CompletionPage = New DevExpress.XtraWizard.CompletionWizardPage()
        Me.SheetPage = New DevExpress.XtraWizard.WizardPage()
        Me.SheetGroup = New DevExpress.XtraEditors.GroupControl()
        Me.SheetList = New System.Windows.Forms.ListBox()
        Me.MappingPage = New DevExpress.XtraWizard.WizardPage()
        Me.ApplyButton = New DevExpress.XtraEditors.SimpleButton()
        Me.PreviewGroup = New DevExpress.XtraEditors.GroupControl()
        Me.PreviewGrid = New System.Windows.Forms.DataGrid()
        Me.MappingGroup = New DevExpress.XtraEditors.GroupControl()
        Me.MappingGrid = New System.Windows.Forms.DataGrid()
        Me.OptionsPage = New DevExpress.XtraWizard.WizardPage()
        Me.OptionsGroup = New DevExpress.XtraEditors.GroupControl()
        Me.HeaderCheckBox = New System.Windows.Forms.CheckBox()
        Me.ImportNameLabel = New System.Windows.Forms.Label()
        Me.ImportNameTextBox = New System.Windows.Forms.TextBox()
        Me.FinishPage = New DevExpress.XtraWizard.WizardPage()
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ClientPanel.SuspendLayout()
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImportWizard, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ImportWizard.SuspendLayout()
        Me.FilePage.SuspendLayout()
        CType(Me.FileGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FileGroup.SuspendLayout()
        CType(Me.SourceGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SourceGroup.SuspendLayout()
        CType(Me.FileNameGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FileNameGroup.SuspendLayout()
        Me.SheetPage.SuspendLayout()
        CType(Me.SheetGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SheetGroup.SuspendLayout()
        Me.MappingPage.SuspendLayout()
        CType(Me.PreviewGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PreviewGroup.SuspendLayout()
        CType(Me.PreviewGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MappingGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MappingGroup.SuspendLayout()
        CType(Me.MappingGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.OptionsPage.SuspendLayout()
        CType(Me.OptionsGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.OptionsGroup.SuspendLayout()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Size = New System.Drawing.Size(774, 49)
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.ImportWizard)
        Me.ClientPanel.Location = New System.Drawing.Point(0, 49)
        Me.ClientPanel.Size = New System.Drawing.Size(774, 464)
        '
        'GeneralSmallImageCollection
        '
        Me.GeneralSmallImageCollection.ImageStream = CType(resources.GetObject("GeneralSmallImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.GeneralSmallImageCollection.Images.SetKeyName(0, "Hide_record.ico")
        Me.GeneralSmallImageCollection.Images.SetKeyName(1, "Restore_accept.ico")
        Me.GeneralSmallImageCollection.Images.SetKeyName(2, "activarlote.ico")
        Me.GeneralSmallImageCollection.Images.SetKeyName(3, "desactivarlote.ico")
        '
        'ValueContextMenu
        '
        Me.ValueContextMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.CopyValueItem, Me.FillValueItem, Me.NextValueItem, Me.ToggleValueItem})
        '
        'CopyValueItem
        '
        Me.CopyValueItem.Index = 0
        Me.CopyValueItem.Text = ResourceStrings.a(566405685)
        '
        'FillValueItem
        '
        Me.FillValueItem.Index = 1
        Me.FillValueItem.Text = ResourceStrings.a(566421351)
        '
        'NextValueItem
        '
        Me.NextValueItem.Index = 2
        Me.NextValueItem.Text = ResourceStrings.a(566421322)
        '
        'ToggleValueItem
        '
        Me.ToggleValueItem.Index = 3
        Me.ToggleValueItem.Text = "Texto"
        '
        'TextContextMenu
        '
        Me.TextContextMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.InsertRowItem, Me.AppendRowItem})
        '
        'InsertRowItem
        '
        Me.InsertRowItem.Index = 0
        Me.InsertRowItem.Text = "Modificado"
        '
        'AppendRowItem
        '
        Me.AppendRowItem.Index = 1
        Me.AppendRowItem.Text = "Sin Modificar"
        '
        'ImportWizard
        '
        Me.ImportWizard.CancelText = "Cancelar"
        Me.ImportWizard.Controls.Add(Me.WelcomePage)
        Me.ImportWizard.Controls.Add(Me.FilePage)
        Me.ImportWizard.Controls.Add(Me.CompletionPage)
        Me.ImportWizard.Controls.Add(Me.SheetPage)
        Me.ImportWizard.Controls.Add(Me.MappingPage)
        Me.ImportWizard.Controls.Add(Me.OptionsPage)
        Me.ImportWizard.Controls.Add(Me.FinishPage)
        Me.ImportWizard.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ImportWizard.FinishText = "&Finalizar"
        Me.ImportWizard.HeaderImage = CType(resources.GetObject("WizNewExcelTable.HeaderImage"), System.Drawing.Image)
        Me.ImportWizard.HelpText = "Ayuda"
        Me.ImportWizard.Image = CType(resources.GetObject("WizNewExcelTable.Image"), System.Drawing.Image)
        Me.ImportWizard.ImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.ImportWizard.Location = New System.Drawing.Point(0, 0)
        Me.ImportWizard.Name = "ImportWizard"
        Me.ImportWizard.NextText = "&Próximo"
        Me.ImportWizard.Pages.AddRange(New DevExpress.XtraWizard.BaseWizardPage() {Me.WelcomePage, Me.FilePage, Me.SheetPage, Me.MappingPage, Me.OptionsPage, Me.FinishPage, Me.CompletionPage})
        Me.ImportWizard.PreviousText = "&Anterior"
        Me.ImportWizard.Size = New System.Drawing.Size(774, 464)
        Me.ImportWizard.Text = "eBook: Nueva importación de datos"
        '
        'WelcomePage
        '
        Me.WelcomePage.IntroductionText = "Este asistente le facilita la importación de información desde una planilla MS-Ex" & _
    "cel hacia el eBook."
        Me.WelcomePage.Name = "WelcomePage"
        Me.WelcomePage.ProceedText = "Utilizar los datos o parámetros de una importación anterior"
        Me.WelcomePage.Size = New System.Drawing.Size(557, 331)
        Me.WelcomePage.Text = "WizForm"
        '
        'FilePage
        '
        Me.FilePage.Controls.Add(Me.FileGroup)
        Me.FilePage.DescriptionText = "Opciones de importación de libro y hojas desde MS-Excel"
        Me.FilePage.Name = "FilePage"
        Me.FilePage.Size = New System.Drawing.Size(742, 319)
        Me.FilePage.Text = "Definicioón de datos para el nuevo libro a importar"
        '
        'FileGroup
        '
        Me.FileGroup.Controls.Add(Me.SourceGroup)
        Me.FileGroup.Controls.Add(Me.FileNameGroup)
        Me.FileGroup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FileGroup.Location = New System.Drawing.Point(0, 0)
        Me.FileGroup.Name = "FileGroup"
        Me.FileGroup.Size = New System.Drawing.Size(742, 319)
        Me.FileGroup.TabIndex = 21
        Me.FileGroup.Text = "GroupControl2"
        '
        'SourceGroup
        '
        Me.SourceGroup.Controls.Add(Me.OverwriteCheckBox)
        Me.SourceGroup.Controls.Add(Me.FilePathTextBox)
        Me.SourceGroup.Controls.Add(Me.FilePathLabel)
        Me.SourceGroup.Controls.Add(Me.ExistingTemplateRadio)
        Me.SourceGroup.Controls.Add(Me.NewTemplateRadio)
        Me.SourceGroup.Location = New System.Drawing.Point(12, 28)
        Me.SourceGroup.Name = "SourceGroup"
        Me.SourceGroup.Size = New System.Drawing.Size(713, 158)
        Me.SourceGroup.TabIndex = 2
        Me.SourceGroup.Text = "Información del libro (o clase)"
        '
        'OverwriteCheckBox
        '
        Me.OverwriteCheckBox.Enabled = False
        Me.OverwriteCheckBox.Location = New System.Drawing.Point(131, 101)
        Me.OverwriteCheckBox.Name = "OverwriteCheckBox"
        Me.OverwriteCheckBox.Size = New System.Drawing.Size(456, 24)
        Me.OverwriteCheckBox.TabIndex = 13
        Me.OverwriteCheckBox.Text = "Crear documento a partir de esta información"
        '
        'FilePathTextBox
        '
        Me.FilePathTextBox.Location = New System.Drawing.Point(352, 52)
        Me.FilePathTextBox.MaxLength = 50
        Me.FilePathTextBox.Name = "FilePathTextBox"
        Me.FilePathTextBox.Size = New System.Drawing.Size(328, 21)
        Me.FilePathTextBox.TabIndex = 11
        '
        'FilePathLabel
        '
        Me.FilePathLabel.AutoSize = True
        Me.FilePathLabel.Location = New System.Drawing.Point(240, 54)
        Me.FilePathLabel.Name = "FilePathLabel"
        Me.FilePathLabel.Size = New System.Drawing.Size(92, 13)
        Me.FilePathLabel.TabIndex = 12
        Me.FilePathLabel.Text = "Nombre de clase"
        Me.FilePathLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ExistingTemplateRadio
        '
        Me.ExistingTemplateRadio.Location = New System.Drawing.Point(20, 50)
        Me.ExistingTemplateRadio.Name = "ExistingTemplateRadio"
        Me.ExistingTemplateRadio.Size = New System.Drawing.Size(189, 24)
        Me.ExistingTemplateRadio.TabIndex = 1
        Me.ExistingTemplateRadio.Text = "Actualizar información sobre clase"
        '
        'NewTemplateRadio
        '
        Me.NewTemplateRadio.Checked = True
        Me.NewTemplateRadio.Location = New System.Drawing.Point(20, 23)
        Me.NewTemplateRadio.Name = "NewTemplateRadio"
        Me.NewTemplateRadio.Size = New System.Drawing.Size(158, 24)
        Me.NewTemplateRadio.TabIndex = 0
        Me.NewTemplateRadio.TabStop = True
        Me.NewTemplateRadio.Text = "Nueva clase"
        '
        'FileNameGroup
        '
        Me.FileNameGroup.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.FileNameGroup.Controls.Add(Me.OpenFileButton)
        Me.FileNameGroup.Controls.Add(Me.FileNameLabel)
        Me.FileNameGroup.Controls.Add(Me.FileNameTextBox)
        Me.FileNameGroup.Controls.Add(Me.BrowseFileButton)
        Me.FileNameGroup.Location = New System.Drawing.Point(11, 192)
        Me.FileNameGroup.Name = "FileNameGroup"
        Me.FileNameGroup.Size = New System.Drawing.Size(714, 105)
        Me.FileNameGroup.TabIndex = 6
        Me.FileNameGroup.Text = "Datos del nuevo Libro"
        '
        'OpenFileButton
        '
        Me.OpenFileButton.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OpenFileButton.Appearance.Options.UseFont = True
        Me.OpenFileButton.Enabled = False
        Me.OpenFileButton.Location = New System.Drawing.Point(564, 60)
        Me.OpenFileButton.Name = "OpenFileButton"
        Me.OpenFileButton.Size = New System.Drawing.Size(92, 24)
        Me.OpenFileButton.TabIndex = 7
        Me.OpenFileButton.Text = "Definir"
        '
        'FileNameLabel
        '
        Me.FileNameLabel.AutoSize = True
        Me.FileNameLabel.Location = New System.Drawing.Point(90, 32)
        Me.FileNameLabel.Name = "FileNameLabel"
        Me.FileNameLabel.Size = New System.Drawing.Size(47, 13)
        Me.FileNameLabel.TabIndex = 6
        Me.FileNameLabel.Text = "Nombre"
        '
        'FileNameTextBox
        '
        Me.FileNameTextBox.Location = New System.Drawing.Point(149, 31)
        Me.FileNameTextBox.MaxLength = 250
        Me.FileNameTextBox.Name = "FileNameTextBox"
        Me.FileNameTextBox.Size = New System.Drawing.Size(411, 21)
        Me.FileNameTextBox.TabIndex = 0
        '
        'BrowseFileButton
        '
        Me.BrowseFileButton.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BrowseFileButton.Appearance.Options.UseFont = True
        Me.BrowseFileButton.Location = New System.Drawing.Point(564, 29)
        Me.BrowseFileButton.Name = "BrowseFileButton"
        Me.BrowseFileButton.Size = New System.Drawing.Size(92, 24)
        Me.BrowseFileButton.TabIndex = 0
        Me.BrowseFileButton.Text = "Seleccionar"
        '
        'CompletionPage
        '
        Me.CompletionPage.Name = "CompletionPage"
        Me.CompletionPage.Size = New System.Drawing.Size(557, 331)
        '
        'SheetPage
        '
        Me.SheetPage.Controls.Add(Me.SheetGroup)
        Me.SheetPage.DescriptionText = "Seleccione la hoja que desea utilizar para importar la información"
        Me.SheetPage.Name = "SheetPage"
        Me.SheetPage.Size = New System.Drawing.Size(742, 319)
        Me.SheetPage.Text = "Selección del libro o hoja MS-Excel a importar"
        '
        'SheetGroup
        '
        Me.SheetGroup.Controls.Add(Me.SheetList)
        Me.SheetGroup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SheetGroup.Location = New System.Drawing.Point(0, 0)
        Me.SheetGroup.Name = "SheetGroup"
        Me.SheetGroup.Size = New System.Drawing.Size(742, 319)
        Me.SheetGroup.TabIndex = 16
        Me.SheetGroup.Text = "Selección Hoja MS_Excel a importar"
        '
        'SheetList
        '
        Me.SheetList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SheetList.Items.AddRange(New Object() {"TODOS", "Nueva"})
        Me.SheetList.Location = New System.Drawing.Point(2, 21)
        Me.SheetList.Name = "SheetList"
        Me.SheetList.Size = New System.Drawing.Size(738, 296)
        Me.SheetList.TabIndex = 0
        '
        'MappingPage
        '
        Me.MappingPage.Controls.Add(Me.ApplyButton)
        Me.MappingPage.Controls.Add(Me.PreviewGroup)
        Me.MappingPage.Controls.Add(Me.MappingGroup)
        Me.MappingPage.DescriptionText = "Seleccione la planilla que desea revisar e importar y luego seleccione la hoja q" & _
    "ue quiere importar"
        Me.MappingPage.Name = "MappingPage"
        Me.MappingPage.Size = New System.Drawing.Size(742, 319)
        Me.MappingPage.Text = "Selección de planilla (archivo MS-Excel) a importar, y Hoja(s) a revisar"
        '
        'ApplyButton
        '
        Me.ApplyButton.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ApplyButton.Appearance.Options.UseFont = True
        Me.ApplyButton.Location = New System.Drawing.Point(615, 287)
        Me.ApplyButton.Name = "ApplyButton"
        Me.ApplyButton.Size = New System.Drawing.Size(124, 32)
        Me.ApplyButton.TabIndex = 23
        Me.ApplyButton.Text = "Seleccionar Planilla"
        '
        'PreviewGroup
        '
        Me.PreviewGroup.Controls.Add(Me.PreviewGrid)
        Me.PreviewGroup.Dock = System.Windows.Forms.DockStyle.Top
        Me.PreviewGroup.Location = New System.Drawing.Point(0, 137)
        Me.PreviewGroup.Name = "PreviewGroup"
        Me.PreviewGroup.Size = New System.Drawing.Size(742, 137)
        Me.PreviewGroup.TabIndex = 22
        Me.PreviewGroup.Text = "Archivo en revisión"
        '
        'PreviewGrid
        '
        Me.PreviewGrid.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.PreviewGrid.CaptionVisible = False
        Me.PreviewGrid.DataMember = ""
        Me.PreviewGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PreviewGrid.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.PreviewGrid.Location = New System.Drawing.Point(2, 21)
        Me.PreviewGrid.Name = "PreviewGrid"
        Me.PreviewGrid.ReadOnly = True
        Me.PreviewGrid.Size = New System.Drawing.Size(738, 114)
        Me.PreviewGrid.TabIndex = 0
        '
        'MappingGroup
        '
        Me.MappingGroup.Controls.Add(Me.MappingGrid)
        Me.MappingGroup.Dock = System.Windows.Forms.DockStyle.Top
        Me.MappingGroup.Location = New System.Drawing.Point(0, 0)
        Me.MappingGroup.Name = "MappingGroup"
        Me.MappingGroup.Size = New System.Drawing.Size(742, 137)
        Me.MappingGroup.TabIndex = 21
        Me.MappingGroup.Text = "Datos disponibles para importar"
        '
        'MappingGrid
        '
        Me.MappingGrid.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.MappingGrid.CaptionVisible = False
        Me.MappingGrid.DataMember = ""
        Me.MappingGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MappingGrid.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.MappingGrid.Location = New System.Drawing.Point(2, 21)
        Me.MappingGrid.Name = "MappingGrid"
        Me.MappingGrid.Size = New System.Drawing.Size(738, 114)
        Me.MappingGrid.TabIndex = 0
        '
        'OptionsPage
        '
        Me.OptionsPage.Controls.Add(Me.OptionsGroup)
        Me.OptionsPage.DescriptionText = "Configurar el orden de importación y los tipos de datos que serán importados."
        Me.OptionsPage.Name = "OptionsPage"
        Me.OptionsPage.Size = New System.Drawing.Size(742, 319)
        Me.OptionsPage.Text = "Configuración de columnas"
        '
        'OptionsGroup
        '
        Me.OptionsGroup.Controls.Add(Me.HeaderCheckBox)
        Me.OptionsGroup.Controls.Add(Me.ImportNameLabel)
        Me.OptionsGroup.Controls.Add(Me.ImportNameTextBox)
        Me.OptionsGroup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OptionsGroup.Location = New System.Drawing.Point(0, 0)
        Me.OptionsGroup.Name = "OptionsGroup"
        Me.OptionsGroup.Size = New System.Drawing.Size(742, 319)
        Me.OptionsGroup.TabIndex = 16
        Me.OptionsGroup.Text = "Columnas"
        '
        'HeaderCheckBox
        '
        Me.HeaderCheckBox.Location = New System.Drawing.Point(194, 70)
        Me.HeaderCheckBox.Name = "HeaderCheckBox"
        Me.HeaderCheckBox.Size = New System.Drawing.Size(291, 24)
        Me.HeaderCheckBox.TabIndex = 2
        Me.HeaderCheckBox.Text = "Copiar datos de excel en caso de estar vacío"
        '
        'ImportNameLabel
        '
        Me.ImportNameLabel.AutoSize = True
        Me.ImportNameLabel.Location = New System.Drawing.Point(82, 38)
        Me.ImportNameLabel.Name = "ImportNameLabel"
        Me.ImportNameLabel.Size = New System.Drawing.Size(89, 13)
        Me.ImportNameLabel.TabIndex = 6
        Me.ImportNameLabel.Text = "Copiar de la columna"
        '
        'ImportNameTextBox
        '
        Me.ImportNameTextBox.Location = New System.Drawing.Point(192, 36)
        Me.ImportNameTextBox.MaxLength = 50
        Me.ImportNameTextBox.Name = "ImportNameTextBox"
        Me.ImportNameTextBox.Size = New System.Drawing.Size(411, 21)
        Me.ImportNameTextBox.TabIndex = 0
        '
        'FinishPage
        '
        Me.FinishPage.Name = "FinishPage"
        Me.FinishPage.Size = New System.Drawing.Size(742, 319)
        '
        'ExcelImportForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(774, 544)
        Me.KeyPreview = True
        Me.Name = "ExcelImportForm"
        Me.Text = "eBook: Importación desde planilla Excel"
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ClientPanel.ResumeLayout(False)
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImportWizard, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ImportWizard.ResumeLayout(False)
        Me.FilePage.ResumeLayout(False)
        CType(Me.FileGroup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FileGroup.ResumeLayout(False)
        CType(Me.SourceGroup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SourceGroup.ResumeLayout(False)
        Me.SourceGroup.PerformLayout()
        CType(Me.FileNameGroup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FileNameGroup.ResumeLayout(False)
        Me.FileNameGroup.PerformLayout()
        Me.SheetPage.ResumeLayout(False)
        CType(Me.SheetGroup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SheetGroup.ResumeLayout(False)
        Me.MappingPage.ResumeLayout(False)
        CType(Me.PreviewGroup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PreviewGroup.ResumeLayout(False)
        CType(Me.PreviewGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MappingGroup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MappingGroup.ResumeLayout(False)
        CType(Me.MappingGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.OptionsPage.ResumeLayout(False)
        CType(Me.OptionsGroup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.OptionsGroup.ResumeLayout(False)
        Me.OptionsGroup.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
#Region "Declaraciones de Objetos"
    Friend WithEvents ValueContextMenu As System.Windows.Forms.ContextMenu
    Friend WithEvents CopyValueItem As System.Windows.Forms.MenuItem
    Friend WithEvents FillValueItem As System.Windows.Forms.MenuItem
    Friend WithEvents NextValueItem As System.Windows.Forms.MenuItem
    Friend WithEvents ToggleValueItem As System.Windows.Forms.MenuItem
    Friend WithEvents TextContextMenu As System.Windows.Forms.ContextMenu
    Friend WithEvents InsertRowItem As System.Windows.Forms.MenuItem
    Friend WithEvents ImportWizard As DevExpress.XtraWizard.WizardControl
    Friend WithEvents WelcomePage As DevExpress.XtraWizard.WelcomeWizardPage
    Friend WithEvents FilePage As DevExpress.XtraWizard.WizardPage
    Friend WithEvents CompletionPage As DevExpress.XtraWizard.CompletionWizardPage
    Friend WithEvents FileGroup As DevExpress.XtraEditors.GroupControl
    Friend WithEvents SourceGroup As DevExpress.XtraEditors.GroupControl
    Friend WithEvents FilePathTextBox As System.Windows.Forms.TextBox
    Friend WithEvents FilePathLabel As System.Windows.Forms.Label
    Friend WithEvents ExistingTemplateRadio As System.Windows.Forms.RadioButton
    Friend WithEvents NewTemplateRadio As System.Windows.Forms.RadioButton
    Friend WithEvents FileNameGroup As DevExpress.XtraEditors.GroupControl
    Friend WithEvents OpenFileButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents FileNameLabel As System.Windows.Forms.Label
    Friend WithEvents FileNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents BrowseFileButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SheetPage As DevExpress.XtraWizard.WizardPage
    Friend WithEvents MappingPage As DevExpress.XtraWizard.WizardPage
    Friend WithEvents OptionsPage As DevExpress.XtraWizard.WizardPage
    Friend WithEvents FinishPage As DevExpress.XtraWizard.WizardPage
    Friend WithEvents SheetGroup As DevExpress.XtraEditors.GroupControl
    Friend WithEvents SheetList As System.Windows.Forms.ListBox
    Friend WithEvents PreviewGroup As DevExpress.XtraEditors.GroupControl
    Friend WithEvents PreviewGrid As System.Windows.Forms.DataGrid
    Friend WithEvents MappingGroup As DevExpress.XtraEditors.GroupControl
    Friend WithEvents MappingGrid As System.Windows.Forms.DataGrid
    Friend WithEvents OptionsGroup As DevExpress.XtraEditors.GroupControl
    Friend WithEvents HeaderCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ImportNameLabel As System.Windows.Forms.Label
    Friend WithEvents ImportNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents OverwriteCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ApplyButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents AppendRowItem As System.Windows.Forms.MenuItem
#End Region

End Class
