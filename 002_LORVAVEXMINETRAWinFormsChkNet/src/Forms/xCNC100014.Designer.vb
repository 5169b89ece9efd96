Namespace Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xCNC100014
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xCNC100014))
        Dim superToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim toolTipSeparatorItem1 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim toolTipTitleItem2 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim superToolTip2 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim toolTipTitleItem3 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim toolTipItem2 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim toolTipSeparatorItem2 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim toolTipTitleItem4 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Me.DownloadSatellitesXtraUserControl1 = New LORVAVEX.MINETRA.WinForms.Chk_Net.Controls.DownloadSatellitesXtraUserControl()
        Me.ribbonPage1 = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.ribbonPageGroup1 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.Btn_DownloadSatellites = New DevExpress.XtraBars.BarButtonItem()
        Me.btnImportStations = New DevExpress.XtraBars.BarButtonItem()
        Me.ImageCollection1 = New DevExpress.Utils.ImageCollection(Me.components)
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ClientPanel.SuspendLayout()
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DownloadSatellitesXtraUserControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.ApplicationButtonImageOptions.Image = CType(resources.GetObject("RibbonControl.ApplicationButtonImageOptions.Image"), System.Drawing.Image)
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.Btn_DownloadSatellites, Me.btnImportStations})
        Me.RibbonControl.LargeImages = Me.ImageCollection1
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.ribbonPage1})
        Me.RibbonControl.SearchEditItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.RibbonControl.SearchEditItem.EditWidth = 150
        Me.RibbonControl.SearchEditItem.Id = -5000
        Me.RibbonControl.SearchEditItem.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.RibbonControl.Size = New System.Drawing.Size(848, 130)
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.DownloadSatellitesXtraUserControl1)
        Me.ClientPanel.Location = New System.Drawing.Point(0, 130)
        Me.ClientPanel.Size = New System.Drawing.Size(848, 498)
        '
        'GeneralSmallImageCollection
        '
        Me.GeneralSmallImageCollection.ImageStream = CType(resources.GetObject("GeneralSmallImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.GeneralSmallImageCollection.Images.SetKeyName(0, "License_16x16.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(1, "Banco_Datos_16x16.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(2, "Satellite_Icon_16x16.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(3, "Star.png")
        '
        'DownloadSatellitesXtraUserControl1
        '
        Me.DownloadSatellitesXtraUserControl1.Cursor = System.Windows.Forms.Cursors.Default
        Me.DownloadSatellitesXtraUserControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DownloadSatellitesXtraUserControl1.LicenseServiceProxy = Nothing
        Me.DownloadSatellitesXtraUserControl1.Location = New System.Drawing.Point(0, 0)
        Me.DownloadSatellitesXtraUserControl1.Name = "DownloadSatellitesXtraUserControl1"
        Me.DownloadSatellitesXtraUserControl1.Project = Nothing
        Me.DownloadSatellitesXtraUserControl1.Size = New System.Drawing.Size(848, 498)
        Me.DownloadSatellitesXtraUserControl1.TabIndex = 0
        '
        'ribbonPage1
        '
        Me.ribbonPage1.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.ribbonPageGroup1})
        Me.ribbonPage1.Name = "ribbonPage1"
        Me.ribbonPage1.Text = "Procesos"
        '
        'ribbonPageGroup1
        '
        Me.ribbonPageGroup1.ItemLinks.Add(Me.Btn_DownloadSatellites)
        Me.ribbonPageGroup1.ItemLinks.Add(Me.btnImportStations)
        Me.ribbonPageGroup1.Name = "ribbonPageGroup1"
        Me.ribbonPageGroup1.Text = "Procesos"
        '
        'Btn_DownloadSatellites
        '
        Me.Btn_DownloadSatellites.Caption = "Descargar Satélites"
        Me.Btn_DownloadSatellites.Id = 8
        Me.Btn_DownloadSatellites.ImageOptions.LargeImageIndex = 0
        Me.Btn_DownloadSatellites.Name = "Btn_DownloadSatellites"
        toolTipTitleItem1.Text = "Descargar Satélites"
        toolTipItem1.LeftIndent = 6
        toolTipItem1.Text = "Permite descargar la información de los satélites para el rastreo sobre las acti" & _
    "vidades" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "cartografías del proyecto."
        toolTipTitleItem2.LeftIndent = 6
        toolTipTitleItem2.Text = "Actualizar información"
        superToolTip1.Items.Add(toolTipTitleItem1)
        superToolTip1.Items.Add(toolTipItem1)
        superToolTip1.Items.Add(toolTipSeparatorItem1)
        superToolTip1.Items.Add(toolTipTitleItem2)
        Me.Btn_DownloadSatellites.SuperTip = superToolTip1
        '
        'btnImportStations
        '
        Me.btnImportStations.Caption = "Importar Estaciones"
        Me.btnImportStations.Id = 9
        Me.btnImportStations.ImageOptions.Image = Global.LORVAVEX.MINETRA.WinForms.Chk_Net.My.Resources.Resources.Upload_16
        Me.btnImportStations.ImageOptions.LargeImage = Global.LORVAVEX.MINETRA.WinForms.Chk_Net.My.Resources.Resources.Upload_32
        Me.btnImportStations.Name = "btnImportStations"
        toolTipTitleItem3.Text = "Importar Estaciones"
        toolTipItem2.LeftIndent = 6
        toolTipItem2.Text = "Funcionalidad permite actualizar la red de estaciones VRS de la Entidad CORS para" & _
    " la contrucción del modelo " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ionosférico estatico y d" & _
    "inámico."
        toolTipTitleItem4.LeftIndent = 6
        toolTipTitleItem4.Text = "Actualizar información"
        superToolTip2.Items.Add(toolTipTitleItem3)
        superToolTip2.Items.Add(toolTipItem2)
        superToolTip2.Items.Add(toolTipSeparatorItem2)
        superToolTip2.Items.Add(toolTipTitleItem4)
        Me.btnImportStations.SuperTip = superToolTip2
        '
        'ImageCollection1
        '
        Me.ImageCollection1.ImageSize = New System.Drawing.Size(32, 32)
        Me.ImageCollection1.ImageStream = CType(resources.GetObject("ImageCollection1.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImageCollection1.Images.SetKeyName(0, "download.png")
        '
        'xCNC100014
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(848, 659)
        Me.IconOptions.Icon = CType(resources.GetObject("xCNC100014.IconOptions.Icon"), System.Drawing.Icon)
        Me.Name = "xCNC100014"
        Me.Text = "Actualización información GNSS."
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ClientPanel.ResumeLayout(False)
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DownloadSatellitesXtraUserControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents DownloadSatellitesXtraUserControl1 As Controls.DownloadSatellitesXtraUserControl
    Friend WithEvents Btn_DownloadSatellites As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ImageCollection1 As DevExpress.Utils.ImageCollection
    Friend WithEvents ribbonPage1 As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents ribbonPageGroup1 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents btnImportStations As DevExpress.XtraBars.BarButtonItem
End Class
End Namespace
