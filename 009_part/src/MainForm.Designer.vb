<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
    Inherits LORVAVEX.MINETRA.WinForms.MinetraMainMenuRibbonMDIForm

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.ChangePasswordBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.ProgramInfoBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.ExitBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.UserShortcutNavBarControl = New DevExpress.XtraNavBar.NavBarControl()
        Me.UserShortcutNavBarGroup = New DevExpress.XtraNavBar.NavBarGroup()
        Me.UserShortcutMessageNavBarGroup = New DevExpress.XtraNavBar.NavBarGroup()
        Me.AddShortcutNavBarItem = New DevExpress.XtraNavBar.NavBarItem()
        Me.UserShortcutContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.NuevoAccesoDirectoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExtendedNavBarItemContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AbrirToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BorrarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.PropiedadesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PopupMenu1 = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.MenuSysConfigBarSubItem = New DevExpress.XtraBars.BarSubItem()
        Me.CtrL_Alertas1 = New LORVAVEX.MINETRA.WinForms.eBook.Controls.CTRL_Alertas()
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LargeImage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SmallImageStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MainApplicationMenu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UserShortcutNavBarControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UserShortcutContextMenuStrip.SuspendLayout()
        Me.ExtendedNavBarItemContextMenuStrip.SuspendLayout()
        CType(Me.PopupMenu1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.ApplicationButtonDropDownControl = Me.MainApplicationMenu
        Me.RibbonControl.ApplicationButtonImageOptions.Image = CType(resources.GetObject("RibbonControl.ApplicationButtonImageOptions.Image"), System.Drawing.Image)
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.ChangePasswordBarButtonItem, Me.ProgramInfoBarButtonItem, Me.ExitBarButtonItem, Me.MenuSysConfigBarSubItem})
        Me.RibbonControl.MaxItemId = 57
        Me.RibbonControl.SetPopupContextMenu(Me.RibbonControl, Me.PopupMenu1)
        Me.RibbonControl.SearchEditItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Far
        Me.RibbonControl.SearchEditItem.EditWidth = 150
        Me.RibbonControl.SearchEditItem.Id = -5000
        Me.RibbonControl.SearchEditItem.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.RibbonControl.Size = New System.Drawing.Size(902, 58)
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        Me.RibbonControl.AutoHideEmptyItems = True
        '
        'LargeImage
        '
        Me.LargeImage.ImageStream = CType(resources.GetObject("LargeImage.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.LargeImage.Images.SetKeyName(0, "gnome-settings-2.png")
        Me.LargeImage.Images.SetKeyName(1, "gnome-settings.png")
        Me.LargeImage.Images.SetKeyName(2, "input-accounts.png")
        Me.LargeImage.Images.SetKeyName(3, "input-cards.png")
        Me.LargeImage.Images.SetKeyName(4, "configuration_128x128.png")
        Me.LargeImage.Images.SetKeyName(5, "configuration.png")
        Me.LargeImage.Images.SetKeyName(6, "package_128x128.png")
        Me.LargeImage.Images.SetKeyName(7, "binary.png")
        Me.LargeImage.Images.SetKeyName(8, "business_128x128.png")
        Me.LargeImage.Images.SetKeyName(9, "business_4.png")
        Me.LargeImage.Images.SetKeyName(10, "credits.png")
        Me.LargeImage.Images.SetKeyName(11, "exit.png")
        Me.LargeImage.Images.SetKeyName(12, "FACTURACION.png")
        Me.LargeImage.Images.SetKeyName(13, "USUARIOS.png")
        Me.LargeImage.Images.SetKeyName(14, "Aperture.png")
        Me.LargeImage.Images.SetKeyName(15, "SIST.PNG")
        Me.LargeImage.Images.SetKeyName(16, "Naruto_cpt.png")
        Me.LargeImage.Images.SetKeyName(17, "PLAN.png")
        Me.LargeImage.Images.SetKeyName(18, "WIN31.PNG")
        Me.LargeImage.Images.SetKeyName(19, "CFG.PNG")
        Me.LargeImage.Images.SetKeyName(20, "InformationGreen.png")
        Me.LargeImage.Images.SetKeyName(21, "application-exit-5.png")
        Me.LargeImage.Images.SetKeyName(22, "idea.png")
        Me.LargeImage.Images.SetKeyName(23, "view-conversation-balloon-5.png")
        Me.LargeImage.Images.SetKeyName(24, "Naruto_cpt.png")
        Me.LargeImage.Images.SetKeyName(25, "SIST.PNG")
        Me.LargeImage.Images.SetKeyName(26, "internet-news-reader.png")
        Me.LargeImage.Images.SetKeyName(27, "mail-message-3.png")
        Me.LargeImage.Images.SetKeyName(28, "mail-message.png")
        Me.LargeImage.Images.SetKeyName(29, "dialog-close-3.png")
        Me.LargeImage.Images.SetKeyName(30, "events_folder_red.png")
        Me.LargeImage.Images.SetKeyName(31, "Apps-folder-red-1.png")
        '
        'SmallImageStatus
        '
        Me.SmallImageStatus.ImageStream = CType(resources.GetObject("SmallImageStatus.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.SmallImageStatus.Images.SetKeyName(0, "OUTLOOK.png")
        Me.SmallImageStatus.Images.SetKeyName(1, "business_128x128.png")
        Me.SmallImageStatus.Images.SetKeyName(2, "OUTLOOK.PNG")
        Me.SmallImageStatus.Images.SetKeyName(3, "USUARIOS.PNG")
        Me.SmallImageStatus.Images.SetKeyName(4, "WIN31.PNG")
        Me.SmallImageStatus.Images.SetKeyName(5, "MDI_USUARIOS.png")
        Me.SmallImageStatus.Images.SetKeyName(6, "USUARIO.PNG")
        Me.SmallImageStatus.Images.SetKeyName(7, "internet-news-reader.png")
        Me.SmallImageStatus.Images.SetKeyName(8, "mail-message-3.png")
        Me.SmallImageStatus.Images.SetKeyName(9, "mail-message.png")
        Me.SmallImageStatus.Images.SetKeyName(10, "dialog-close-3.png")
        Me.SmallImageStatus.Images.SetKeyName(11, "events_folder_red.png")
        Me.SmallImageStatus.Images.SetKeyName(12, "Apps-folder-red-1.png")
        '
        'XtraMinetraToolBar1
        '
        Me.XtraMinetraToolBar1.Location = New System.Drawing.Point(855, 58)
        Me.XtraMinetraToolBar1.Size = New System.Drawing.Size(47, 342)
        '
        'MainApplicationMenu
        '
        Me.MainApplicationMenu.ItemLinks.Add(Me.ChangePasswordBarButtonItem)
        '
        'ChangePasswordBarButtonItem
        '
        Me.ChangePasswordBarButtonItem.Caption = "Cambiar Contraseña"
        Me.ChangePasswordBarButtonItem.Description = "Cambiar Contraseña"
        Me.ChangePasswordBarButtonItem.Id = 49
        Me.ChangePasswordBarButtonItem.ImageOptions.LargeImageIndex = 24
        Me.ChangePasswordBarButtonItem.Name = "ChangePasswordBarButtonItem"
        '
        'ProgramInfoBarButtonItem
        '
        Me.ProgramInfoBarButtonItem.Caption = "Acerca de Minetra Welravia 2.0"
        Me.ProgramInfoBarButtonItem.Description = "Acerca de.."
        Me.ProgramInfoBarButtonItem.Id = 50
        Me.ProgramInfoBarButtonItem.ImageOptions.LargeImageIndex = 22
        Me.ProgramInfoBarButtonItem.Name = "ProgramInfoBarButtonItem"
        '
        'ExitBarButtonItem
        '
        Me.ExitBarButtonItem.Caption = "Cerrar"
        Me.ExitBarButtonItem.Description = "Cerrar"
        Me.ExitBarButtonItem.Id = 51
        Me.ExitBarButtonItem.ImageOptions.LargeImageIndex = 18
        Me.ExitBarButtonItem.Name = "ExitBarButtonItem"
        '
        'UserShortcutNavBarControl
        '
        Me.UserShortcutNavBarControl.ActiveGroup = Me.UserShortcutNavBarGroup
        Me.UserShortcutNavBarControl.ContentButtonHint = Nothing
        Me.UserShortcutNavBarControl.Dock = System.Windows.Forms.DockStyle.Left
        Me.UserShortcutNavBarControl.Groups.AddRange(New DevExpress.XtraNavBar.NavBarGroup() {Me.UserShortcutNavBarGroup, Me.UserShortcutMessageNavBarGroup})
        Me.UserShortcutNavBarControl.Items.AddRange(New DevExpress.XtraNavBar.NavBarItem() {Me.AddShortcutNavBarItem})
        Me.UserShortcutNavBarControl.LargeImages = Me.LargeImage
        Me.UserShortcutNavBarControl.Location = New System.Drawing.Point(0, 58)
        Me.UserShortcutNavBarControl.Name = "UserShortcutNavBarControl"
        Me.UserShortcutNavBarControl.OptionsNavPane.ExpandButtonMode = DevExpress.Utils.Controls.ExpandButtonMode.Inverted
        Me.UserShortcutNavBarControl.OptionsNavPane.ExpandedWidth = 140
        Me.UserShortcutNavBarControl.OptionsNavPane.NavPaneState = DevExpress.XtraNavBar.NavPaneState.Collapsed
        Me.UserShortcutNavBarControl.PaintStyleKind = DevExpress.XtraNavBar.NavBarViewKind.NavigationPane
        Me.UserShortcutNavBarControl.Size = New System.Drawing.Size(35, 342)
        Me.UserShortcutNavBarControl.SmallImages = Me.SmallImageStatus
        Me.UserShortcutNavBarControl.TabIndex = 11
        Me.UserShortcutNavBarControl.Text = "Accesos Directos"
        '
        'UserShortcutNavBarGroup
        '
        Me.UserShortcutNavBarGroup.Caption = "Accesos Directos"
        Me.UserShortcutNavBarGroup.Expanded = True
        Me.UserShortcutNavBarGroup.GroupStyle = DevExpress.XtraNavBar.NavBarGroupStyle.SmallIconsText
        Me.UserShortcutNavBarGroup.ImageOptions.LargeImageIndex = 26
        Me.UserShortcutNavBarGroup.ImageOptions.SmallImageIndex = 7
        Me.UserShortcutNavBarGroup.Name = "UserShortcutNavBarGroup"
        '
        'UserShortcutMessageNavBarGroup
        '
        Me.UserShortcutMessageNavBarGroup.Caption = "Mensajes"
        Me.UserShortcutMessageNavBarGroup.GroupStyle = DevExpress.XtraNavBar.NavBarGroupStyle.SmallIconsText
        Me.UserShortcutMessageNavBarGroup.Hint = "Mensajes"
        Me.UserShortcutMessageNavBarGroup.ImageOptions.LargeImageIndex = 27
        Me.UserShortcutMessageNavBarGroup.ImageOptions.SmallImageIndex = 8
        Me.UserShortcutMessageNavBarGroup.ItemLinks.AddRange(New DevExpress.XtraNavBar.NavBarItemLink() {New DevExpress.XtraNavBar.NavBarItemLink(Me.AddShortcutNavBarItem)})
        Me.UserShortcutMessageNavBarGroup.Name = "UserShortcutMessageNavBarGroup"
        '
        'AddShortcutNavBarItem
        '
        Me.AddShortcutNavBarItem.Caption = "Agrega Accesos Directos"
        Me.AddShortcutNavBarItem.Hint = "Agrega Accesos Directos"
        Me.AddShortcutNavBarItem.ImageOptions.LargeImageIndex = 28
        Me.AddShortcutNavBarItem.ImageOptions.SmallImageIndex = 9
        Me.AddShortcutNavBarItem.Name = "AddShortcutNavBarItem"
        '
        'UserShortcutContextMenuStrip
        '
        Me.UserShortcutContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NuevoAccesoDirectoToolStripMenuItem})
        Me.UserShortcutContextMenuStrip.Name = "UserShortcutContextMenuStrip"
        Me.UserShortcutContextMenuStrip.Size = New System.Drawing.Size(192, 26)
        '
        'NuevoAccesoDirectoToolStripMenuItem
        '
        Me.NuevoAccesoDirectoToolStripMenuItem.Name = "NuevoAccesoDirectoToolStripMenuItem"
        Me.NuevoAccesoDirectoToolStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.NuevoAccesoDirectoToolStripMenuItem.Text = "Nuevo Acceso Directo"
        '
        'ExtendedNavBarItemContextMenuStrip
        '
        Me.ExtendedNavBarItemContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AbrirToolStripMenuItem, Me.BorrarToolStripMenuItem, Me.ToolStripSeparator1, Me.PropiedadesToolStripMenuItem})
        Me.ExtendedNavBarItemContextMenuStrip.Name = "ExtendedNavBarItemContextMenuStrip"
        Me.ExtendedNavBarItemContextMenuStrip.Size = New System.Drawing.Size(140, 76)
        '
        'AbrirToolStripMenuItem
        '
        Me.AbrirToolStripMenuItem.Name = "AbrirToolStripMenuItem"
        Me.AbrirToolStripMenuItem.Size = New System.Drawing.Size(139, 22)
        Me.AbrirToolStripMenuItem.Text = "Abrir"
        '
        'BorrarToolStripMenuItem
        '
        Me.BorrarToolStripMenuItem.Name = "BorrarToolStripMenuItem"
        Me.BorrarToolStripMenuItem.Size = New System.Drawing.Size(139, 22)
        Me.BorrarToolStripMenuItem.Text = "Borrar"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(136, 6)
        '
        'PropiedadesToolStripMenuItem
        '
        Me.PropiedadesToolStripMenuItem.Name = "PropiedadesToolStripMenuItem"
        Me.PropiedadesToolStripMenuItem.Size = New System.Drawing.Size(139, 22)
        Me.PropiedadesToolStripMenuItem.Text = "Modificar"
        '
        'PopupMenu1
        '
        Me.PopupMenu1.ItemLinks.Add(Me.ExitBarButtonItem)
        Me.PopupMenu1.Name = "PopupMenu1"
        Me.PopupMenu1.Ribbon = Me.RibbonControl
        '
        'MenuSysConfigBarSubItem
        '
        Me.MenuSysConfigBarSubItem.Caption = "Configuración del programa"
        Me.MenuSysConfigBarSubItem.Id = 54
        Me.MenuSysConfigBarSubItem.ImageOptions.ImageIndex = 11
        Me.MenuSysConfigBarSubItem.ImageOptions.LargeImageIndex = 25
        Me.MenuSysConfigBarSubItem.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.ChangePasswordBarButtonItem), New DevExpress.XtraBars.LinkPersistInfo(Me.ProgramInfoBarButtonItem)})
        Me.MenuSysConfigBarSubItem.Name = "MenuSysConfigBarSubItem"
        '
        'CtrL_Alertas1
        '
        Me.CtrL_Alertas1.Alertas = Nothing
        Me.CtrL_Alertas1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CtrL_Alertas1.Location = New System.Drawing.Point(607, 207)
        Me.CtrL_Alertas1.Name = "CtrL_Alertas1"
        Me.CtrL_Alertas1.Size = New System.Drawing.Size(242, 153)
        Me.CtrL_Alertas1.TabIndex = 12
        Me.CtrL_Alertas1.Visible = False
        '
        'MainForm
        '
        Me.Appearance.Image = CType(resources.GetObject("da.Appearance.Image"), System.Drawing.Image)
        Me.Appearance.Options.UseImage = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(902, 420)
        Me.Controls.Add(Me.CtrL_Alertas1)
        Me.Controls.Add(Me.UserShortcutNavBarControl)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.IconOptions.Icon = CType(resources.GetObject("da.IconOptions.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(0, 0)
        Me.Name = "MainForm"
        Me.Text = "Minetra Lorvavex Studer"
        Me.Controls.SetChildIndex(Me.RibbonControl, 0)
        Me.Controls.SetChildIndex(Me.XtraMinetraToolBar1, 0)
        Me.Controls.SetChildIndex(Me.UserShortcutNavBarControl, 0)
        Me.Controls.SetChildIndex(Me.CtrL_Alertas1, 0)
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LargeImage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SmallImageStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MainApplicationMenu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UserShortcutNavBarControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UserShortcutContextMenuStrip.ResumeLayout(False)
        Me.ExtendedNavBarItemContextMenuStrip.ResumeLayout(False)
        CType(Me.PopupMenu1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ChangePasswordBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ProgramInfoBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ExitBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents UserShortcutNavBarControl As DevExpress.XtraNavBar.NavBarControl
    Friend WithEvents UserShortcutNavBarGroup As DevExpress.XtraNavBar.NavBarGroup
    Friend WithEvents UserShortcutMessageNavBarGroup As DevExpress.XtraNavBar.NavBarGroup
    Friend WithEvents AddShortcutNavBarItem As DevExpress.XtraNavBar.NavBarItem
    Friend WithEvents UserShortcutContextMenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents NuevoAccesoDirectoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExtendedNavBarItemContextMenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents AbrirToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BorrarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PropiedadesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PopupMenu1 As DevExpress.XtraBars.PopupMenu
    Friend WithEvents MenuSysConfigBarSubItem As DevExpress.XtraBars.BarSubItem
    Friend WithEvents CtrL_Alertas1 As LORVAVEX.MINETRA.WinForms.eBook.Controls.CTRL_Alertas

End Class
