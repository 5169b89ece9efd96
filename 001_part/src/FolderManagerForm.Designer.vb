Partial Class FolderManagerForm
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso _
           Not components Is Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer
    Friend WithEvents TreeImages As System.Windows.Forms.ImageList
    Friend WithEvents TreeContextMenu As System.Windows.Forms.ContextMenu
    Friend WithEvents FirstMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents ThirdMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents FifthMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents FourthMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents FolderTree As System.Windows.Forms.TreeView
    Friend WithEvents RibbonPage As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageGroup As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents DragToggleButton As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents LargeImages As DevExpress.Utils.ImageCollection
    Friend WithEvents SecondMenuItem As System.Windows.Forms.MenuItem

#Region " Código generado por el Diseñador de Windows Forms "

    ' NOTA: el Diseñador de Windows Forms requiere el siguiente metodo
    ' Se puede modificar usando el Diseñador de Windows Forms.  
    ' No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FolderManagerForm))
        Me.TreeImages = New System.Windows.Forms.ImageList()
        Me.TreeContextMenu = New System.Windows.Forms.ContextMenu()
        Me.FirstMenuItem = New System.Windows.Forms.MenuItem()
        Me.SecondMenuItem = New System.Windows.Forms.MenuItem()
        Me.ThirdMenuItem = New System.Windows.Forms.MenuItem()
        Me.FourthMenuItem = New System.Windows.Forms.MenuItem()
        Me.FifthMenuItem = New System.Windows.Forms.MenuItem()
        Me.FolderTree = New System.Windows.Forms.TreeView()
        Me.RibbonPage = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroup = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.DragToggleButton = New DevExpress.XtraBars.BarButtonItem()
        Me.LargeImages = New DevExpress.Utils.ImageCollection()
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ClientPanel.SuspendLayout()
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LargeImages, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.DragToggleButton})
        Me.RibbonControl.LargeImages = Me.LargeImages
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPage})
        Me.RibbonControl.Size = New System.Drawing.Size(764, 131)
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.FolderTree)
        Me.ClientPanel.Location = New System.Drawing.Point(0, 131)
        Me.ClientPanel.Size = New System.Drawing.Size(764, 392)
        '
        'GeneralSmallImageCollection
        '
        Me.GeneralSmallImageCollection.ImageStream = CType(resources.GetObject("GeneralSmallImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.GeneralSmallImageCollection.Images.SetKeyName(0, "")
        Me.GeneralSmallImageCollection.Images.SetKeyName(1, "")
        Me.GeneralSmallImageCollection.Images.SetKeyName(2, "")
        Me.GeneralSmallImageCollection.Images.SetKeyName(3, "")
        '
        'TreeImages
        '
        Me.TreeImages.ImageStream = CType(resources.GetObject("TreeImages.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.TreeImages.TransparentColor = System.Drawing.Color.Transparent
        Me.TreeImages.Images.SetKeyName(0, "folder")
        Me.TreeImages.Images.SetKeyName(1, "item")
        Me.TreeImages.Images.SetKeyName(2, "")
        '
        'TreeContextMenu
        '
        Me.TreeContextMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.FirstMenuItem, Me.SecondMenuItem, Me.ThirdMenuItem, Me.FourthMenuItem, Me.FifthMenuItem})
        '
        'FirstMenuItem
        '
        Me.FirstMenuItem.Index = 0
        Me.FirstMenuItem.Text = "Agregar ..."
        '
        'SecondMenuItem
        '
        Me.SecondMenuItem.Index = 1
        Me.SecondMenuItem.Text = ""
        '
        'ThirdMenuItem
        '
        Me.ThirdMenuItem.Index = 2
        Me.ThirdMenuItem.Text = "Editar"
        '
        'FourthMenuItem
        '
        Me.FourthMenuItem.Index = 3
        Me.FourthMenuItem.Text = "Propiedades..."
        '
        'FifthMenuItem
        '
        Me.FifthMenuItem.Index = 4
        Me.FifthMenuItem.Text = "Eliminar"
        '
        'FolderTree
        '
        Me.FolderTree.AllowDrop = True
        Me.FolderTree.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FolderTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FolderTree.Font = New System.Drawing.Font("Arial Narrow", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FolderTree.ImageIndex = 0
        Me.FolderTree.ImageList = Me.TreeImages
        Me.FolderTree.Location = New System.Drawing.Point(0, 0)
        Me.FolderTree.Name = "GeneralOutlookTree"
        Me.FolderTree.SelectedImageIndex = 0
        Me.FolderTree.Size = New System.Drawing.Size(764, 392)
        Me.FolderTree.TabIndex = 6
        '
        'RibbonPage
        '
        Me.RibbonPage.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroup})
        Me.RibbonPage.Name = "TabPageOutlookExplorer"
        Me.RibbonPage.Text = "Inicio"
        '
        'RibbonPageGroup
        '
        Me.RibbonPageGroup.ItemLinks.Add(Me.DragToggleButton)
        Me.RibbonPageGroup.Name = "RibbonPageGroup1"
        Me.RibbonPageGroup.Text = "Organización"
        '
        'DragToggleButton
        '
        Me.DragToggleButton.Caption = "Personalizar"
        Me.DragToggleButton.Id = 8
        Me.DragToggleButton.LargeImageIndex = 1
        Me.DragToggleButton.Name = "FolderOrganizationBarButtonItem"
        '
        'LargeImages
        '
        Me.LargeImages.ImageSize = New System.Drawing.Size(32, 32)
        Me.LargeImages.ImageStream = CType(resources.GetObject("ImgCollectionLarge.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.LargeImages.Images.SetKeyName(0, "")
        Me.LargeImages.Images.SetKeyName(1, "")
        Me.LargeImages.Images.SetKeyName(2, "")
        '
        'FolderManagerForm
        '
        Me.Appearance.Font = New System.Drawing.Font("Arial Narrow", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.ClientSize = New System.Drawing.Size(764, 554)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FolderManagerForm"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "Explorador de Bandejas o Grupos Gráceros"
        Me.UrlDocumentation = "Catalogo/CatalogoOrganiazcion.htm"
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ClientPanel.ResumeLayout(False)
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LargeImages, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
