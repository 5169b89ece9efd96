Partial Class ExcelImportForm2
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms requiere el siguiente procedimiento
    'Se puede modificar mediante el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ExcelImportForm2))
        Me.ValueContextMenu = New System.Windows.Forms.ContextMenu()
        Me.ValueMenuItemOne = New System.Windows.Forms.MenuItem()
        Me.ValueMenuItemTwo = New System.Windows.Forms.MenuItem()
        Me.ValueMenuItemThree = New System.Windows.Forms.MenuItem()
        Me.ValueMenuItemFour = New System.Windows.Forms.MenuItem()
        Me.NameContextMenu = New System.Windows.Forms.ContextMenu()
        Me.NameMenuItemOne = New System.Windows.Forms.MenuItem()
        Me.NameMenuItemTwo = New System.Windows.Forms.MenuItem()
        Me.Wizard = New DevExpress.XtraWizard.WizardControl()
        Me.WelcomePage = New DevExpress.XtraWizard.WelcomeWizardPage()
        Me.FilePage = New DevExpress.XtraWizard.WizardPage()
        Me.BookInfoGroup = New DevExpress.XtraEditors.GroupControl()
        Me.BookNameBox = New DevExpress.XtraEditors.TextEdit()
        Me.BookNameLabel = New System.Windows.Forms.Label()
        Me.FileGroup = New DevExpress.XtraEditors.GroupControl()
        Me.CheckFileButton = New DevExpress.XtraEditors.SimpleButton()
        Me.FileNameLabel = New System.Windows.Forms.Label()
        Me.FileNameBox = New DevExpress.XtraEditors.TextEdit()
        Me.BrowseButton = New DevExpress.XtraEditors.SimpleButton()
        Me.CompletionPage = New DevExpress.XtraWizard.CompletionWizardPage()
        Me.SheetPage = New DevExpress.XtraWizard.WizardPage()
        Me.SheetGroup = New DevExpress.XtraEditors.GroupControl()
        Me.SheetListBox = New System.Windows.Forms.ListBox()
        Me.PreviewPage = New DevExpress.XtraWizard.WizardPage()
        Me.GridGroup = New DevExpress.XtraEditors.GroupControl()
        Me.SourceGridGroup = New DevExpress.XtraEditors.GroupControl()
        Me.SourceGrid = New System.Windows.Forms.DataGrid()
        Me.MappingGroup = New DevExpress.XtraEditors.GroupControl()
        Me.MappingGrid = New System.Windows.Forms.DataGrid()
        Me.MappingPage = New DevExpress.XtraWizard.WizardPage()
        Me.ColumnGroup = New DevExpress.XtraEditors.GroupControl()
        Me.ColumnFieldsGroup = New DevExpress.XtraEditors.GroupControl()
        Me.KeyColumnButton = New DevExpress.XtraEditors.SimpleButton()
        Me.KeyColumnBox = New DevExpress.XtraEditors.TextEdit()
        Me.KeyColumnLabel = New System.Windows.Forms.Label()
        Me.RowOneGroup = New DevExpress.XtraEditors.GroupControl()
        Me.RowOneValueBox = New DevExpress.XtraEditors.TextEdit()
        Me.RowOneValueLabel = New System.Windows.Forms.Label()
        Me.RowOneNameBox = New DevExpress.XtraEditors.TextEdit()
        Me.RowOneNameLabel = New System.Windows.Forms.Label()
        Me.RowTwoGroup = New DevExpress.XtraEditors.GroupControl()
        Me.RowTwoValueBox = New DevExpress.XtraEditors.TextEdit()
        Me.RowTwoValueLabel = New System.Windows.Forms.Label()
        Me.RowTwoNameBox = New DevExpress.XtraEditors.TextEdit()
        Me.RowTwoNameLabel = New System.Windows.Forms.Label()
        Me.RowThreeGroup = New DevExpress.XtraEditors.GroupControl()
        Me.RowThreeValueBox = New DevExpress.XtraEditors.TextEdit()
        Me.RowThreeValueLabel = New System.Windows.Forms.Label()
        Me.RowThreeNameBox = New DevExpress.XtraEditors.TextEdit()
        Me.RowThreeNameLabel = New System.Windows.Forms.Label()
        Me.RowFourGroup = New DevExpress.XtraEditors.GroupControl()
        Me.RowFourValueBox = New DevExpress.XtraEditors.TextEdit()
        Me.RowFourValueLabel = New System.Windows.Forms.Label()
        Me.RowFourNameBox = New DevExpress.XtraEditors.TextEdit()
        Me.RowFourNameLabel = New System.Windows.Forms.Label()
        Me.RowFiveGroup = New DevExpress.XtraEditors.GroupControl()
        Me.RowFiveValueBox = New DevExpress.XtraEditors.TextEdit()
        Me.RowFiveValueLabel = New System.Windows.Forms.Label()
        Me.RowFiveNameBox = New DevExpress.XtraEditors.TextEdit()
        Me.RowFiveNameLabel = New System.Windows.Forms.Label()
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ClientPanel.SuspendLayout()
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Wizard, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Wizard.SuspendLayout()
        Me.FilePage.SuspendLayout()
        CType(Me.BookInfoGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BookInfoGroup.SuspendLayout()
        CType(Me.BookNameBox.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FileGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FileGroup.SuspendLayout()
        CType(Me.FileNameBox.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SheetPage.SuspendLayout()
        CType(Me.SheetGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SheetGroup.SuspendLayout()
        Me.PreviewPage.SuspendLayout()
        CType(Me.GridGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GridGroup.SuspendLayout()
        CType(Me.SourceGridGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SourceGridGroup.SuspendLayout()
        CType(Me.SourceGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MappingGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MappingGroup.SuspendLayout()
        CType(Me.MappingGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MappingPage.SuspendLayout()
        CType(Me.ColumnGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ColumnGroup.SuspendLayout()
        CType(Me.ColumnFieldsGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ColumnFieldsGroup.SuspendLayout()
        CType(Me.KeyColumnBox.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RowOneGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RowOneGroup.SuspendLayout()
        CType(Me.RowOneValueBox.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RowOneNameBox.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RowTwoGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RowTwoGroup.SuspendLayout()
        CType(Me.RowTwoValueBox.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RowTwoNameBox.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RowThreeGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RowThreeGroup.SuspendLayout()
        CType(Me.RowThreeValueBox.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RowThreeNameBox.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RowFourGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RowFourGroup.SuspendLayout()
        CType(Me.RowFourValueBox.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RowFourNameBox.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RowFiveGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RowFiveGroup.SuspendLayout()
        CType(Me.RowFiveValueBox.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RowFiveNameBox.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Size = New System.Drawing.Size(774, 49)
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.Wizard)
        Me.ClientPanel.Location = New System.Drawing.Point(0, 49)
        Me.ClientPanel.Size = New System.Drawing.Size(774, 464)
        '
        'GeneralSmallImageCollection
        '
        Me.GeneralSmallImageCollection.ImageStream = CType(resources.GetObject("GeneralSmallImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.GeneralSmallImageCollection.Images.SetKeyName(0, "copy.gif")
        Me.GeneralSmallImageCollection.Images.SetKeyName(1, "del_red.gif")
        Me.GeneralSmallImageCollection.Images.SetKeyName(2, "plus.gif")
        Me.GeneralSmallImageCollection.Images.SetKeyName(3, "minus.gif")
        '
        'ValueContextMenu
        '
        Me.ValueContextMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.ValueMenuItemOne, Me.ValueMenuItemTwo, Me.ValueMenuItemThree, Me.ValueMenuItemFour})
        '
        'ValueMenuItemOne
        '
        Me.ValueMenuItemOne.Index = 0
        Me.ValueMenuItemOne.Text = "Tipo de archivo:"
        '
        'ValueMenuItemTwo
        '
        Me.ValueMenuItemTwo.Index = 1
        Me.ValueMenuItemTwo.Text = "Importar libro"
        '
        'ValueMenuItemThree
        '
        Me.ValueMenuItemThree.Index = 2
        Me.ValueMenuItemThree.Text = "Exportar libro"
        '
        'ValueMenuItemFour
        '
        Me.ValueMenuItemFour.Index = 3
        Me.ValueMenuItemFour.Text = "Exportar Detalle de Cuentas"
        '
        'NameContextMenu
        '
        Me.NameContextMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.NameMenuItemOne, Me.NameMenuItemTwo})
        '
        'NameMenuItemOne
        '
        Me.NameMenuItemOne.Index = 0
        Me.NameMenuItemOne.Text = "Abrir"
        '
        'NameMenuItemTwo
        '
        Me.NameMenuItemTwo.Index = 1
        Me.NameMenuItemTwo.Text = "Exportar"
        '
        'Wizard
        '
        Me.Wizard.Controls.Add(Me.WelcomePage)
        Me.Wizard.Controls.Add(Me.FilePage)
        Me.Wizard.Controls.Add(Me.CompletionPage)
        Me.Wizard.Controls.Add(Me.SheetPage)
        Me.Wizard.Controls.Add(Me.PreviewPage)
        Me.Wizard.Controls.Add(Me.MappingPage)
        Me.Wizard.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Wizard.Location = New System.Drawing.Point(0, 0)
        Me.Wizard.Name = "Wizard"
        Me.Wizard.Pages.AddRange(New DevExpress.XtraWizard.BaseWizardPage() {Me.WelcomePage, Me.FilePage, Me.SheetPage, Me.PreviewPage, Me.MappingPage, Me.CompletionPage})
        Me.Wizard.Size = New System.Drawing.Size(774, 464)
        '
        'WelcomePage
        '
        Me.WelcomePage.IntroductionText = "El proceso de Importación toma información de un documento XLS/(X) y la inserta en" & _
            " la Base de Datos del sistema de acuerdo a las características del formato."
        Me.WelcomePage.Name = "WelcomePage"
        Me.WelcomePage.ProceedText = "Para poder continuar, de click en Siguiente."
        Me.WelcomePage.Size = New System.Drawing.Size(557, 308)
        Me.WelcomePage.Text = "Bienvenido al asistente de Importación de Libros"
        '
        'FilePage
        '
        Me.FilePage.Controls.Add(Me.BookInfoGroup)
        Me.FilePage.DescriptionText = "El libro que se va a cotejar ( Excel )"
        Me.FilePage.Name = "FilePage"
        Me.FilePage.Size = New System.Drawing.Size(742, 319)
        Me.FilePage.Text = "Seleccionar el archivo"
        '
        'BookInfoGroup
        '
        Me.BookInfoGroup.Controls.Add(Me.BookNameBox)
        Me.BookInfoGroup.Controls.Add(Me.BookNameLabel)
        Me.BookInfoGroup.Controls.Add(Me.FileGroup)
        Me.BookInfoGroup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BookInfoGroup.Location = New System.Drawing.Point(0, 0)
        Me.BookInfoGroup.Name = "BookInfoGroup"
        Me.BookInfoGroup.Size = New System.Drawing.Size(742, 319)
        Me.BookInfoGroup.TabIndex = 22
        Me.BookInfoGroup.Text = " "
        '
        'BookNameBox
        '
        Me.BookNameBox.Location = New System.Drawing.Point(171, 34)
        Me.BookNameBox.Name = "BookNameBox"
        Me.BookNameBox.Size = New System.Drawing.Size(411, 20)
        Me.BookNameBox.TabIndex = 4
        '
        'BookNameLabel
        '
        Me.BookNameLabel.AutoSize = True
        Me.BookNameLabel.Location = New System.Drawing.Point(20, 36)
        Me.BookNameLabel.Name = "BookNameLabel"
        Me.BookNameLabel.Size = New System.Drawing.Size(106, 13)
        Me.BookNameLabel.TabIndex = 7
        Me.BookNameLabel.Text = "Archivo ( Excel )"
        Me.BookNameLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FileGroup
        '
        Me.FileGroup.Controls.Add(Me.CheckFileButton)
        Me.FileGroup.Controls.Add(Me.FileNameLabel)
        Me.FileGroup.Controls.Add(Me.FileNameBox)
        Me.FileGroup.Controls.Add(Me.BrowseButton)
        Me.FileGroup.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FileGroup.Location = New System.Drawing.Point(2, 89)
        Me.FileGroup.Name = "FileGroup"
        Me.FileGroup.Size = New System.Drawing.Size(738, 228)
        Me.FileGroup.TabIndex = 6
        Me.FileGroup.Text = " "
        '
        'CheckFileButton
        '
        Me.CheckFileButton.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckFileButton.Appearance.Options.UseFont = True
        Me.CheckFileButton.Enabled = False
        Me.CheckFileButton.Location = New System.Drawing.Point(564, 59)
        Me.CheckFileButton.Name = "CheckFileButton"
        Me.CheckFileButton.Size = New System.Drawing.Size(92, 24)
        Me.CheckFileButton.TabIndex = 8
        Me.CheckFileButton.Text = "&Siguiente"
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
        'FileNameBox
        '
        Me.FileNameBox.Location = New System.Drawing.Point(149, 31)
        Me.FileNameBox.Name = "FileNameBox"
        Me.FileNameBox.Size = New System.Drawing.Size(411, 20)
        Me.FileNameBox.TabIndex = 0
        '
        'BrowseButton
        '
        Me.BrowseButton.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BrowseButton.Appearance.Options.UseFont = True
        Me.BrowseButton.Location = New System.Drawing.Point(564, 29)
        Me.BrowseButton.Name = "BrowseButton"
        Me.BrowseButton.Size = New System.Drawing.Size(92, 24)
        Me.BrowseButton.TabIndex = 0
        Me.BrowseButton.Text = "Importar"
        '
        'CompletionPage
        '
        Me.CompletionPage.Name = "CompletionPage"
        Me.CompletionPage.Size = New System.Drawing.Size(557, 331)
        '
        'SheetPage
        '
        Me.SheetPage.Controls.Add(Me.SheetGroup)
        Me.SheetPage.DescriptionText = "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.SheetPage.Name = "SheetPage"
        Me.SheetPage.Size = New System.Drawing.Size(742, 319)
        Me.SheetPage.Text = " De Click en Siguiente para seleccionar las hojas"
        '
        'SheetGroup
        '
        Me.SheetGroup.Controls.Add(Me.SheetListBox)
        Me.SheetGroup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SheetGroup.Location = New System.Drawing.Point(0, 0)
        Me.SheetGroup.Name = "SheetGroup"
        Me.SheetGroup.Size = New System.Drawing.Size(742, 319)
        Me.SheetGroup.TabIndex = 16
        Me.SheetGroup.Text = " "
        '
        'SheetListBox
        '
        Me.SheetListBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SheetListBox.Items.AddRange(New Object() {"Incluir / Excluir using Click Key", "Columna Clave using Click Key"})
        Me.SheetListBox.Location = New System.Drawing.Point(2, 21)
        Me.SheetListBox.Name = "SheetListBox"
        Me.SheetListBox.Size = New System.Drawing.Size(738, 296)
        Me.SheetListBox.TabIndex = 0
        '
        'PreviewPage
        '
        Me.PreviewPage.Controls.Add(Me.GridGroup)
        Me.PreviewPage.DescriptionText = "Se han detectado los siguinetes cuentas a agregarse)"
        Me.PreviewPage.Name = "PreviewPage"
        Me.PreviewPage.Size = New System.Drawing.Size(742, 319)
        Me.PreviewPage.Text = "Relación de Cuentas"
        '
        'GridGroup
        '
        Me.GridGroup.Controls.Add(Me.SourceGridGroup)
        Me.GridGroup.Controls.Add(Me.MappingGroup)
        Me.GridGroup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridGroup.Location = New System.Drawing.Point(0, 0)
        Me.GridGroup.Name = "GridGroup"
        Me.GridGroup.Size = New System.Drawing.Size(742, 319)
        Me.GridGroup.TabIndex = 0
        Me.GridGroup.Text = " "
        '
        'SourceGridGroup
        '
        Me.SourceGridGroup.Controls.Add(Me.SourceGrid)
        Me.SourceGridGroup.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.SourceGridGroup.Location = New System.Drawing.Point(2, 132)
        Me.SourceGridGroup.Name = "SourceGridGroup"
        Me.SourceGridGroup.Size = New System.Drawing.Size(738, 185)
        Me.SourceGridGroup.TabIndex = 24
        Me.SourceGridGroup.Text = "Detalle de Cuentas a Importar"
        '
        'SourceGrid
        '
        Me.SourceGrid.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.SourceGrid.CaptionVisible = False
        Me.SourceGrid.DataMember = ""
        Me.SourceGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SourceGrid.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.SourceGrid.Location = New System.Drawing.Point(2, 21)
        Me.SourceGrid.Name = "SourceGrid"
        Me.SourceGrid.ReadOnly = True
        Me.SourceGrid.Size = New System.Drawing.Size(734, 162)
        Me.SourceGrid.TabIndex = 0
        '
        'MappingGroup
        '
        Me.MappingGroup.Controls.Add(Me.MappingGrid)
        Me.MappingGroup.Dock = System.Windows.Forms.DockStyle.Top
        Me.MappingGroup.Location = New System.Drawing.Point(2, 21)
        Me.MappingGroup.Name = "MappingGroup"
        Me.MappingGroup.Size = New System.Drawing.Size(738, 94)
        Me.MappingGroup.TabIndex = 23
        Me.MappingGroup.Text = "Columnas del libro"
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
        Me.MappingGrid.Size = New System.Drawing.Size(734, 71)
        Me.MappingGrid.TabIndex = 0
        '
        'MappingPage
        '
        Me.MappingPage.Controls.Add(Me.ColumnGroup)
        Me.MappingPage.DescriptionText = String.Empty
        Me.MappingPage.Name = "MappingPage"
        Me.MappingPage.Size = New System.Drawing.Size(742, 319)
        Me.MappingPage.Text = "Columnas del Libro"
        Me.MappingPage.Visible = False
        '
        'ColumnGroup
        '
        Me.ColumnGroup.Controls.Add(Me.ColumnFieldsGroup)
        Me.ColumnGroup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ColumnGroup.Location = New System.Drawing.Point(0, 0)
        Me.ColumnGroup.Name = "ColumnGroup"
        Me.ColumnGroup.Size = New System.Drawing.Size(742, 319)
        Me.ColumnGroup.TabIndex = 0
        Me.ColumnGroup.Text = " "
        '
        'ColumnFieldsGroup
        '
        Me.ColumnFieldsGroup.Controls.Add(Me.KeyColumnButton)
        Me.ColumnFieldsGroup.Controls.Add(Me.KeyColumnBox)
        Me.ColumnFieldsGroup.Controls.Add(Me.KeyColumnLabel)
        Me.ColumnFieldsGroup.Controls.Add(Me.RowOneGroup)
        Me.ColumnFieldsGroup.Controls.Add(Me.RowTwoGroup)
        Me.ColumnFieldsGroup.Controls.Add(Me.RowThreeGroup)
        Me.ColumnFieldsGroup.Controls.Add(Me.RowFourGroup)
        Me.ColumnFieldsGroup.Controls.Add(Me.RowFiveGroup)
        Me.ColumnFieldsGroup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ColumnFieldsGroup.Location = New System.Drawing.Point(2, 21)
        Me.ColumnFieldsGroup.Name = "ColumnFieldsGroup"
        Me.ColumnFieldsGroup.Size = New System.Drawing.Size(738, 296)
        Me.ColumnFieldsGroup.TabIndex = 16
        Me.ColumnFieldsGroup.Text = "Definicion"
        '
        'KeyColumnButton
        '
        Me.KeyColumnButton.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyColumnButton.Appearance.Options.UseFont = True
        Me.KeyColumnButton.Location = New System.Drawing.Point(509, 267)
        Me.KeyColumnButton.Name = "KeyColumnButton"
        Me.KeyColumnButton.Size = New System.Drawing.Size(75, 23)
        Me.KeyColumnButton.TabIndex = 28
        Me.KeyColumnButton.Text = "Siguiente"
        '
        'KeyColumnBox
        '
        Me.KeyColumnBox.Location = New System.Drawing.Point(207, 267)
        Me.KeyColumnBox.Name = "KeyColumnBox"
        Me.KeyColumnBox.Size = New System.Drawing.Size(297, 20)
        Me.KeyColumnBox.TabIndex = 27
        '
        'KeyColumnLabel
        '
        Me.KeyColumnLabel.AutoSize = True
        Me.KeyColumnLabel.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyColumnLabel.Location = New System.Drawing.Point(110, 270)
        Me.KeyColumnLabel.Name = "KeyColumnLabel"
        Me.KeyColumnLabel.Size = New System.Drawing.Size(98, 15)
        Me.KeyColumnLabel.TabIndex = 26
        Me.KeyColumnLabel.Text = "Rango Titulo:"
        '
        'RowOneGroup
        '
        Me.RowOneGroup.Controls.Add(Me.RowOneValueBox)
        Me.RowOneGroup.Controls.Add(Me.RowOneValueLabel)
        Me.RowOneGroup.Controls.Add(Me.RowOneNameBox)
        Me.RowOneGroup.Controls.Add(Me.RowOneNameLabel)
        Me.RowOneGroup.Location = New System.Drawing.Point(14, 213)
        Me.RowOneGroup.Name = "RowOneGroup"
        Me.RowOneGroup.Size = New System.Drawing.Size(723, 42)
        Me.RowOneGroup.TabIndex = 4
        Me.RowOneGroup.Text = ResourceStrings.a(566387292)
        '
        'RowOneValueBox
        '
        Me.RowOneValueBox.Location = New System.Drawing.Point(399, 20)
        Me.RowOneValueBox.Name = "RowOneValueBox"
        Me.RowOneValueBox.Size = New System.Drawing.Size(201, 20)
        Me.RowOneValueBox.TabIndex = 3
        '
        'RowOneValueLabel
        '
        Me.RowOneValueLabel.AutoSize = True
        Me.RowOneValueLabel.Location = New System.Drawing.Point(354, 21)
        Me.RowOneValueLabel.Name = "RowOneValueLabel"
        Me.RowOneValueLabel.Size = New System.Drawing.Size(42, 13)
        Me.RowOneValueLabel.TabIndex = 2
        Me.RowOneValueLabel.Text = "Celdas:"
        '
        'RowOneNameBox
        '
        Me.RowOneNameBox.Location = New System.Drawing.Point(132, 20)
        Me.RowOneNameBox.Name = "RowOneNameBox"
        Me.RowOneNameBox.Size = New System.Drawing.Size(201, 20)
        Me.RowOneNameBox.TabIndex = 1
        '
        'RowOneNameLabel
        '
        Me.RowOneNameLabel.AutoSize = True
        Me.RowOneNameLabel.Location = New System.Drawing.Point(78, 22)
        Me.RowOneNameLabel.Name = "RowOneNameLabel"
        Me.RowOneNameLabel.Size = New System.Drawing.Size(45, 13)
        Me.RowOneNameLabel.TabIndex = 0
        Me.RowOneNameLabel.Text = "Columna"
        '
        'RowTwoGroup
        '
        Me.RowTwoGroup.Controls.Add(Me.RowTwoValueBox)
        Me.RowTwoGroup.Controls.Add(Me.RowTwoValueLabel)
        Me.RowTwoGroup.Controls.Add(Me.RowTwoNameBox)
        Me.RowTwoGroup.Controls.Add(Me.RowTwoNameLabel)
        Me.RowTwoGroup.Location = New System.Drawing.Point(14, 165)
        Me.RowTwoGroup.Name = "RowTwoGroup"
        Me.RowTwoGroup.Size = New System.Drawing.Size(723, 42)
        Me.RowTwoGroup.TabIndex = 3
        Me.RowTwoGroup.Text = ResourceStrings.a(566387419)
        '
        'RowTwoValueBox
        '
        Me.RowTwoValueBox.Location = New System.Drawing.Point(399, 20)
        Me.RowTwoValueBox.Name = "RowTwoValueBox"
        Me.RowTwoValueBox.Size = New System.Drawing.Size(201, 20)
        Me.RowTwoValueBox.TabIndex = 3
        '
        'RowTwoValueLabel
        '
        Me.RowTwoValueLabel.AutoSize = True
        Me.RowTwoValueLabel.Location = New System.Drawing.Point(354, 21)
        Me.RowTwoValueLabel.Name = "RowTwoValueLabel"
        Me.RowTwoValueLabel.Size = New System.Drawing.Size(42, 13)
        Me.RowTwoValueLabel.TabIndex = 2
        Me.RowTwoValueLabel.Text = "Celdas:"
        '
        'RowTwoNameBox
        '
        Me.RowTwoNameBox.Location = New System.Drawing.Point(132, 20)
        Me.RowTwoNameBox.Name = "RowTwoNameBox"
        Me.RowTwoNameBox.Size = New System.Drawing.Size(201, 20)
        Me.RowTwoNameBox.TabIndex = 1
        '
        'RowTwoNameLabel
        '
        Me.RowTwoNameLabel.AutoSize = True
        Me.RowTwoNameLabel.Location = New System.Drawing.Point(78, 22)
        Me.RowTwoNameLabel.Name = "RowTwoNameLabel"
        Me.RowTwoNameLabel.Size = New System.Drawing.Size(45, 13)
        Me.RowTwoNameLabel.TabIndex = 0
        Me.RowTwoNameLabel.Text = "Columna"
        '
        'RowThreeGroup
        '
        Me.RowThreeGroup.Controls.Add(Me.RowThreeValueBox)
        Me.RowThreeGroup.Controls.Add(Me.RowThreeValueLabel)
        Me.RowThreeGroup.Controls.Add(Me.RowThreeNameBox)
        Me.RowThreeGroup.Controls.Add(Me.RowThreeNameLabel)
        Me.RowThreeGroup.Location = New System.Drawing.Point(14, 117)
        Me.RowThreeGroup.Name = "RowThreeGroup"
        Me.RowThreeGroup.Size = New System.Drawing.Size(723, 42)
        Me.RowThreeGroup.TabIndex = 2
        Me.RowThreeGroup.Text = "Columna de Nombre de Cuenta"
        '
        'RowThreeValueBox
        '
        Me.RowThreeValueBox.Location = New System.Drawing.Point(399, 20)
        Me.RowThreeValueBox.Name = "RowThreeValueBox"
        Me.RowThreeValueBox.Size = New System.Drawing.Size(201, 20)
        Me.RowThreeValueBox.TabIndex = 3
        '
        'RowThreeValueLabel
        '
        Me.RowThreeValueLabel.AutoSize = True
        Me.RowThreeValueLabel.Location = New System.Drawing.Point(354, 21)
        Me.RowThreeValueLabel.Name = "RowThreeValueLabel"
        Me.RowThreeValueLabel.Size = New System.Drawing.Size(42, 13)
        Me.RowThreeValueLabel.TabIndex = 2
        Me.RowThreeValueLabel.Text = "Celdas:"
        '
        'RowThreeNameBox
        '
        Me.RowThreeNameBox.Location = New System.Drawing.Point(132, 20)
        Me.RowThreeNameBox.Name = "RowThreeNameBox"
        Me.RowThreeNameBox.Size = New System.Drawing.Size(201, 20)
        Me.RowThreeNameBox.TabIndex = 1
        '
        'RowThreeNameLabel
        '
        Me.RowThreeNameLabel.AutoSize = True
        Me.RowThreeNameLabel.Location = New System.Drawing.Point(78, 22)
        Me.RowThreeNameLabel.Name = "RowThreeNameLabel"
        Me.RowThreeNameLabel.Size = New System.Drawing.Size(45, 13)
        Me.RowThreeNameLabel.TabIndex = 0
        Me.RowThreeNameLabel.Text = "Columna"
        '
        'RowFourGroup
        '
        Me.RowFourGroup.Controls.Add(Me.RowFourValueBox)
        Me.RowFourGroup.Controls.Add(Me.RowFourValueLabel)
        Me.RowFourGroup.Controls.Add(Me.RowFourNameBox)
        Me.RowFourGroup.Controls.Add(Me.RowFourNameLabel)
        Me.RowFourGroup.Location = New System.Drawing.Point(15, 69)
        Me.RowFourGroup.Name = "RowFourGroup"
        Me.RowFourGroup.Size = New System.Drawing.Size(723, 42)
        Me.RowFourGroup.TabIndex = 1
        Me.RowFourGroup.Text = ResourceStrings.a(566387991)
        '
        'RowFourValueBox
        '
        Me.RowFourValueBox.Location = New System.Drawing.Point(399, 20)
        Me.RowFourValueBox.Name = "RowFourValueBox"
        Me.RowFourValueBox.Size = New System.Drawing.Size(201, 20)
        Me.RowFourValueBox.TabIndex = 3
        '
        'RowFourValueLabel
        '
        Me.RowFourValueLabel.AutoSize = True
        Me.RowFourValueLabel.Location = New System.Drawing.Point(354, 21)
        Me.RowFourValueLabel.Name = "RowFourValueLabel"
        Me.RowFourValueLabel.Size = New System.Drawing.Size(42, 13)
        Me.RowFourValueLabel.TabIndex = 2
        Me.RowFourValueLabel.Text = "Celdas:"
        '
        'RowFourNameBox
        '
        Me.RowFourNameBox.Location = New System.Drawing.Point(132, 20)
        Me.RowFourNameBox.Name = "RowFourNameBox"
        Me.RowFourNameBox.Size = New System.Drawing.Size(201, 20)
        Me.RowFourNameBox.TabIndex = 1
        '
        'RowFourNameLabel
        '
        Me.RowFourNameLabel.AutoSize = True
        Me.RowFourNameLabel.Location = New System.Drawing.Point(78, 22)
        Me.RowFourNameLabel.Name = "RowFourNameLabel"
        Me.RowFourNameLabel.Size = New System.Drawing.Size(45, 13)
        Me.RowFourNameLabel.TabIndex = 0
        Me.RowFourNameLabel.Text = "Columna"
        '
        'RowFiveGroup
        '
        Me.RowFiveGroup.Controls.Add(Me.RowFiveValueBox)
        Me.RowFiveGroup.Controls.Add(Me.RowFiveValueLabel)
        Me.RowFiveGroup.Controls.Add(Me.RowFiveNameBox)
        Me.RowFiveGroup.Controls.Add(Me.RowFiveNameLabel)
        Me.RowFiveGroup.Location = New System.Drawing.Point(15, 21)
        Me.RowFiveGroup.Name = "RowFiveGroup"
        Me.RowFiveGroup.Size = New System.Drawing.Size(723, 42)
        Me.RowFiveGroup.TabIndex = 0
        Me.RowFiveGroup.Text = "Columna de Nombre de SubArea 2"
        '
        'RowFiveValueBox
        '
        Me.RowFiveValueBox.Location = New System.Drawing.Point(399, 20)
        Me.RowFiveValueBox.Name = "RowFiveValueBox"
        Me.RowFiveValueBox.Size = New System.Drawing.Size(201, 20)
        Me.RowFiveValueBox.TabIndex = 3
        '
        'RowFiveValueLabel
        '
        Me.RowFiveValueLabel.AutoSize = True
        Me.RowFiveValueLabel.Location = New System.Drawing.Point(354, 21)
        Me.RowFiveValueLabel.Name = "RowFiveValueLabel"
        Me.RowFiveValueLabel.Size = New System.Drawing.Size(42, 13)
        Me.RowFiveValueLabel.TabIndex = 2
        Me.RowFiveValueLabel.Text = "Celdas:"
        '
        'RowFiveNameBox
        '
        Me.RowFiveNameBox.Location = New System.Drawing.Point(132, 20)
        Me.RowFiveNameBox.Name = "RowFiveNameBox"
        Me.RowFiveNameBox.Size = New System.Drawing.Size(201, 20)
        Me.RowFiveNameBox.TabIndex = 1
        '
        'RowFiveNameLabel
        '
        Me.RowFiveNameLabel.AutoSize = True
        Me.RowFiveNameLabel.Location = New System.Drawing.Point(78, 22)
        Me.RowFiveNameLabel.Name = "RowFiveNameLabel"
        Me.RowFiveNameLabel.Size = New System.Drawing.Size(45, 13)
        Me.RowFiveNameLabel.TabIndex = 0
        Me.RowFiveNameLabel.Text = "Columna"
        '
        'ExcelImportForm2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(774, 544)
        Me.KeyPreview = True
        Me.Name = "ExcelImportForm2"
        Me.Text = "Importador de Libro de Excel a Archivos Planos"
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ClientPanel.ResumeLayout(False)
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Wizard, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Wizard.ResumeLayout(False)
        Me.FilePage.ResumeLayout(False)
        CType(Me.BookInfoGroup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BookInfoGroup.ResumeLayout(False)
        Me.BookInfoGroup.PerformLayout()
        CType(Me.BookNameBox.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FileGroup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FileGroup.ResumeLayout(False)
        Me.FileGroup.PerformLayout()
        CType(Me.FileNameBox.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SheetPage.ResumeLayout(False)
        CType(Me.SheetGroup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SheetGroup.ResumeLayout(False)
        Me.PreviewPage.ResumeLayout(False)
        CType(Me.GridGroup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GridGroup.ResumeLayout(False)
        CType(Me.SourceGridGroup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SourceGridGroup.ResumeLayout(False)
        CType(Me.SourceGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MappingGroup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MappingGroup.ResumeLayout(False)
        CType(Me.MappingGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MappingPage.ResumeLayout(False)
        CType(Me.ColumnGroup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ColumnGroup.ResumeLayout(False)
        CType(Me.ColumnFieldsGroup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ColumnFieldsGroup.ResumeLayout(False)
        Me.ColumnFieldsGroup.PerformLayout()
        CType(Me.KeyColumnBox.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RowOneGroup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RowOneGroup.ResumeLayout(False)
        Me.RowOneGroup.PerformLayout()
        CType(Me.RowOneValueBox.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RowOneNameBox.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RowTwoGroup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RowTwoGroup.ResumeLayout(False)
        Me.RowTwoGroup.PerformLayout()
        CType(Me.RowTwoValueBox.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RowTwoNameBox.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RowThreeGroup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RowThreeGroup.ResumeLayout(False)
        Me.RowThreeGroup.PerformLayout()
        CType(Me.RowThreeValueBox.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RowThreeNameBox.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RowFourGroup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RowFourGroup.ResumeLayout(False)
        Me.RowFourGroup.PerformLayout()
        CType(Me.RowFourValueBox.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RowFourNameBox.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RowFiveGroup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RowFiveGroup.ResumeLayout(False)
        Me.RowFiveGroup.PerformLayout()
        CType(Me.RowFiveValueBox.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RowFiveNameBox.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ValueContextMenu As System.Windows.Forms.ContextMenu
    Friend WithEvents ValueMenuItemOne As System.Windows.Forms.MenuItem
    Friend WithEvents ValueMenuItemTwo As System.Windows.Forms.MenuItem
    Friend WithEvents ValueMenuItemThree As System.Windows.Forms.MenuItem
    Friend WithEvents ValueMenuItemFour As System.Windows.Forms.MenuItem
    Friend WithEvents NameContextMenu As System.Windows.Forms.ContextMenu
    Friend WithEvents NameMenuItemOne As System.Windows.Forms.MenuItem
    Friend WithEvents Wizard As DevExpress.XtraWizard.WizardControl
    Friend WithEvents WelcomePage As DevExpress.XtraWizard.WelcomeWizardPage
    Friend WithEvents FilePage As DevExpress.XtraWizard.WizardPage
    Friend WithEvents CompletionPage As DevExpress.XtraWizard.CompletionWizardPage
    Friend WithEvents SheetPage As DevExpress.XtraWizard.WizardPage
    Friend WithEvents PreviewPage As DevExpress.XtraWizard.WizardPage
    Friend WithEvents MappingPage As DevExpress.XtraWizard.WizardPage
    Friend WithEvents BookInfoGroup As DevExpress.XtraEditors.GroupControl
    Friend WithEvents BookNameBox As DevExpress.XtraEditors.TextEdit
    Friend WithEvents BookNameLabel As System.Windows.Forms.Label
    Friend WithEvents FileGroup As DevExpress.XtraEditors.GroupControl
    Friend WithEvents CheckFileButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents FileNameLabel As System.Windows.Forms.Label
    Friend WithEvents FileNameBox As DevExpress.XtraEditors.TextEdit
    Friend WithEvents BrowseButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SheetGroup As DevExpress.XtraEditors.GroupControl
    Friend WithEvents SheetListBox As System.Windows.Forms.ListBox
    Friend WithEvents GridGroup As DevExpress.XtraEditors.GroupControl
    Friend WithEvents SourceGridGroup As DevExpress.XtraEditors.GroupControl
    Friend WithEvents SourceGrid As System.Windows.Forms.DataGrid
    Friend WithEvents MappingGroup As DevExpress.XtraEditors.GroupControl
    Friend WithEvents MappingGrid As System.Windows.Forms.DataGrid
    Friend WithEvents ColumnGroup As DevExpress.XtraEditors.GroupControl
    Friend WithEvents ColumnFieldsGroup As DevExpress.XtraEditors.GroupControl
    Friend WithEvents RowOneGroup As DevExpress.XtraEditors.GroupControl
    Friend WithEvents RowOneValueBox As DevExpress.XtraEditors.TextEdit
    Friend WithEvents RowOneValueLabel As System.Windows.Forms.Label
    Friend WithEvents RowOneNameBox As DevExpress.XtraEditors.TextEdit
    Friend WithEvents RowOneNameLabel As System.Windows.Forms.Label
    Friend WithEvents RowTwoGroup As DevExpress.XtraEditors.GroupControl
    Friend WithEvents RowTwoValueBox As DevExpress.XtraEditors.TextEdit
    Friend WithEvents RowTwoValueLabel As System.Windows.Forms.Label
    Friend WithEvents RowTwoNameBox As DevExpress.XtraEditors.TextEdit
    Friend WithEvents RowTwoNameLabel As System.Windows.Forms.Label
    Friend WithEvents RowThreeGroup As DevExpress.XtraEditors.GroupControl
    Friend WithEvents RowThreeValueBox As DevExpress.XtraEditors.TextEdit
    Friend WithEvents RowThreeValueLabel As System.Windows.Forms.Label
    Friend WithEvents RowThreeNameBox As DevExpress.XtraEditors.TextEdit
    Friend WithEvents RowThreeNameLabel As System.Windows.Forms.Label
    Friend WithEvents RowFourGroup As DevExpress.XtraEditors.GroupControl
    Friend WithEvents RowFourValueBox As DevExpress.XtraEditors.TextEdit
    Friend WithEvents RowFourValueLabel As System.Windows.Forms.Label
    Friend WithEvents RowFourNameBox As DevExpress.XtraEditors.TextEdit
    Friend WithEvents RowFourNameLabel As System.Windows.Forms.Label
    Friend WithEvents RowFiveGroup As DevExpress.XtraEditors.GroupControl
    Friend WithEvents RowFiveValueBox As DevExpress.XtraEditors.TextEdit
    Friend WithEvents RowFiveValueLabel As System.Windows.Forms.Label
    Friend WithEvents RowFiveNameBox As DevExpress.XtraEditors.TextEdit
    Friend WithEvents RowFiveNameLabel As System.Windows.Forms.Label
    Friend WithEvents KeyColumnButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents KeyColumnBox As DevExpress.XtraEditors.TextEdit
    Friend WithEvents KeyColumnLabel As System.Windows.Forms.Label
    Friend WithEvents NameMenuItemTwo As System.Windows.Forms.MenuItem
End Class
