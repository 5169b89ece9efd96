<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainRibbonForm
    Inherits LORVAVEX.MINETRA.WinForms.MinetraMainMenuRibbonMDIForm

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainRibbonForm))
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem1 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem2 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip2 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem3 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem2 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem2 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim SuperToolTip3 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem4 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem3 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem3 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem5 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip4 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem6 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem4 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem4 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem7 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip5 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem8 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem5 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem5 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem9 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip6 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem10 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem6 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem6 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem11 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip7 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem12 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem7 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem7 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem13 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip8 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem14 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem8 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem8 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem15 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip9 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem16 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem9 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem9 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem17 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip10 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem18 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem10 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipSeparatorItem10 As DevExpress.Utils.ToolTipSeparatorItem = New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTipTitleItem19 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Me.RibbonMenu01 = New DevExpress.XtraBars.BarSubItem()
        Me.RibbonMenu06 = New DevExpress.XtraBars.BarSubItem()
        Me.RibbonButton07 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonButton09 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonButton10 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonButton11 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonButton12 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonMenu08 = New DevExpress.XtraBars.BarSubItem()
        Me.RibbonMenu13 = New DevExpress.XtraBars.BarSubItem()
        Me.RibbonButton25 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonButton26 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonButton27 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonButton28 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonButton86 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonButton15 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonButton22 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonButton24 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonMenu88 = New DevExpress.XtraBars.BarSubItem()
        Me.RibbonButton50 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonButton87 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonMenu78 = New DevExpress.XtraBars.BarSubItem()
        Me.RibbonButton53 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonButton79 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonButton54 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonButton55 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonButton56 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonButton74 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonButton66 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonButton82 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonButton89 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonButton91 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonMenu02 = New DevExpress.XtraBars.BarSubItem()
        Me.RibbonButton31 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonButton32 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonMenu77 = New DevExpress.XtraBars.BarSubItem()
        Me.RibbonButton16 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonButton17 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonButton45 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonButton19 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonButton44 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonButton57 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonButton46 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonButton49 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonMenu18 = New DevExpress.XtraBars.BarSubItem()
        Me.RibbonButton43 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonButton20 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonButton21 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonButton23 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonMenu14 = New DevExpress.XtraBars.BarSubItem()
        Me.RibbonButton29 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonButton30 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonMenu03 = New DevExpress.XtraBars.BarSubItem()
        Me.RibbonButton33 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonButton34 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonMenu83 = New DevExpress.XtraBars.BarSubItem()
        Me.RibbonButton84 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonButton85 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonMenu04 = New DevExpress.XtraBars.BarSubItem()
        Me.RibbonButton72 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonButton80 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonButton52 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonButton35 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonMenu05 = New DevExpress.XtraBars.BarSubItem()
        Me.RibbonMenu60 = New DevExpress.XtraBars.BarSubItem()
        Me.RibbonButton76 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonButton81 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonButton90 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonMenu61 = New DevExpress.XtraBars.BarSubItem()
        Me.RibbonButton37 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonButton38 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonButton39 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonButton40 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonButton41 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonButton42 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonButton51 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonButton47 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonButton48 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonButton75 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonButton36 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonButton58 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonButton59 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonMenu62 = New DevExpress.XtraBars.BarSubItem()
        Me.RibbonButton63 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonButton64 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonMenu65 = New DevExpress.XtraBars.BarSubItem()
        Me.RibbonButton67 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonMenu68 = New DevExpress.XtraBars.BarSubItem()
        Me.RibbonButton69 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonButton70 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonButton71 = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonButton73 = New DevExpress.XtraBars.BarButtonItem()
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LargeImage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SmallImageStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MainApplicationMenu, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.ApplicationButtonDropDownControl = Me.MainApplicationMenu
        Me.RibbonControl.ApplicationButtonImageOptions.Image = CType(resources.GetObject("RibbonControl.ApplicationButtonImageOptions.Image"), System.Drawing.Image)
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.RibbonMenu01, Me.RibbonMenu02, Me.RibbonMenu03, Me.RibbonMenu04, Me.RibbonMenu05, Me.RibbonMenu06, Me.RibbonMenu08, Me.RibbonButton07, Me.RibbonButton09, Me.RibbonButton10, Me.RibbonButton11, Me.RibbonButton12, Me.RibbonMenu13, Me.RibbonMenu14, Me.RibbonButton15, Me.RibbonButton16, Me.RibbonButton17, Me.RibbonMenu18, Me.RibbonButton19, Me.RibbonButton20, Me.RibbonButton21, Me.RibbonButton22, Me.RibbonButton23, Me.RibbonButton24, Me.RibbonButton25, Me.RibbonButton26, Me.RibbonButton27, Me.RibbonButton28, Me.RibbonButton29, Me.RibbonButton30, Me.RibbonButton31, Me.RibbonButton32, Me.RibbonButton33, Me.RibbonButton34, Me.RibbonButton35, Me.RibbonButton36, Me.RibbonButton37, Me.RibbonButton38, Me.RibbonButton39, Me.RibbonButton40, Me.RibbonButton41, Me.RibbonButton42, Me.RibbonButton43, Me.RibbonButton44, Me.RibbonButton45, Me.RibbonButton46, Me.RibbonButton47, Me.RibbonButton48, Me.RibbonButton49, Me.RibbonButton50, Me.RibbonButton51, Me.RibbonButton52, Me.RibbonButton53, Me.RibbonButton54, Me.RibbonButton55, Me.RibbonButton56, Me.RibbonButton57, Me.RibbonButton58, Me.RibbonButton59, Me.RibbonMenu60, Me.RibbonMenu61, Me.RibbonMenu62, Me.RibbonButton63, Me.RibbonButton64, Me.RibbonMenu65, Me.RibbonButton66, Me.RibbonButton67, Me.RibbonMenu68, Me.RibbonButton69, Me.RibbonButton70, Me.RibbonButton71, Me.RibbonButton72, Me.RibbonButton73, Me.RibbonButton74, Me.RibbonButton75, Me.RibbonButton76, Me.RibbonMenu77, Me.RibbonMenu78, Me.RibbonButton79, Me.RibbonButton80, Me.RibbonButton81, Me.RibbonButton82, Me.RibbonMenu83, Me.RibbonButton84, Me.RibbonButton85, Me.RibbonButton86, Me.RibbonButton87, Me.RibbonMenu88, Me.RibbonButton89, Me.RibbonButton90, Me.RibbonButton91})
        Me.RibbonControl.MaxItemId = 149
        Me.RibbonControl.SearchEditItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.RibbonControl.SearchEditItem.EditWidth = 150
        Me.RibbonControl.SearchEditItem.Id = -5000
        Me.RibbonControl.SearchEditItem.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
        Me.RibbonControl.Size = New System.Drawing.Size(704, 49)
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        '
        'MainDefaultLookAndFeel
        '
        Me.MainDefaultLookAndFeel.LookAndFeel.SkinName = "Office 2010 Black"
        '
        'LargeImage
        '
        Me.LargeImage.ImageStream = CType(resources.GetObject("LargeImage.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.LargeImage.Images.SetKeyName(0, "")
        Me.LargeImage.Images.SetKeyName(1, "")
        Me.LargeImage.Images.SetKeyName(2, "")
        Me.LargeImage.Images.SetKeyName(3, "")
        Me.LargeImage.Images.SetKeyName(4, "")
        Me.LargeImage.Images.SetKeyName(5, "")
        Me.LargeImage.Images.SetKeyName(6, "")
        Me.LargeImage.Images.SetKeyName(7, "")
        Me.LargeImage.Images.SetKeyName(8, "")
        Me.LargeImage.Images.SetKeyName(9, "")
        Me.LargeImage.Images.SetKeyName(10, "")
        Me.LargeImage.Images.SetKeyName(11, "")
        Me.LargeImage.Images.SetKeyName(12, "")
        Me.LargeImage.Images.SetKeyName(13, "")
        Me.LargeImage.Images.SetKeyName(14, "")
        Me.LargeImage.Images.SetKeyName(15, "")
        Me.LargeImage.Images.SetKeyName(16, "")
        Me.LargeImage.Images.SetKeyName(17, "")
        Me.LargeImage.Images.SetKeyName(18, "")
        Me.LargeImage.Images.SetKeyName(19, "")
        Me.LargeImage.Images.SetKeyName(20, "")
        Me.LargeImage.Images.SetKeyName(21, "")
        Me.LargeImage.Images.SetKeyName(22, "")
        Me.LargeImage.Images.SetKeyName(23, "")
        Me.LargeImage.Images.SetKeyName(24, "")
        Me.LargeImage.Images.SetKeyName(25, "")
        Me.LargeImage.Images.SetKeyName(26, "")
        Me.LargeImage.Images.SetKeyName(27, "")
        Me.LargeImage.Images.SetKeyName(28, "")
        Me.LargeImage.Images.SetKeyName(29, "")
        Me.LargeImage.Images.SetKeyName(30, "")
        Me.LargeImage.Images.SetKeyName(31, "")
        Me.LargeImage.Images.SetKeyName(32, "")
        Me.LargeImage.Images.SetKeyName(33, "")
        Me.LargeImage.Images.SetKeyName(34, "")
        Me.LargeImage.Images.SetKeyName(35, "")
        Me.LargeImage.Images.SetKeyName(36, "")
        Me.LargeImage.Images.SetKeyName(37, "")
        Me.LargeImage.Images.SetKeyName(38, "")
        Me.LargeImage.Images.SetKeyName(39, "")
        Me.LargeImage.Images.SetKeyName(40, "")
        Me.LargeImage.Images.SetKeyName(41, "")
        Me.LargeImage.Images.SetKeyName(42, "")
        Me.LargeImage.Images.SetKeyName(43, "")
        Me.LargeImage.Images.SetKeyName(44, "recepcion.png")
        Me.LargeImage.Images.SetKeyName(45, "Test.png")
        Me.LargeImage.Images.SetKeyName(46, "")
        Me.LargeImage.Images.SetKeyName(47, "")
        Me.LargeImage.Images.SetKeyName(48, "")
        Me.LargeImage.Images.SetKeyName(49, "")
        Me.LargeImage.Images.SetKeyName(50, "")
        Me.LargeImage.Images.SetKeyName(51, "")
        Me.LargeImage.Images.SetKeyName(52, "Notebook_32x32.png")
        Me.LargeImage.Images.SetKeyName(53, "")
        Me.LargeImage.Images.SetKeyName(54, "")
        Me.LargeImage.Images.SetKeyName(55, "")
        Me.LargeImage.Images.SetKeyName(56, "")
        Me.LargeImage.Images.SetKeyName(57, "")
        Me.LargeImage.Images.SetKeyName(58, "")
        Me.LargeImage.Images.SetKeyName(59, "")
        Me.LargeImage.Images.SetKeyName(60, "")
        Me.LargeImage.Images.SetKeyName(61, "")
        Me.LargeImage.Images.SetKeyName(62, "Notebook_32x32.png")
        Me.LargeImage.Images.SetKeyName(63, "")
        Me.LargeImage.Images.SetKeyName(64, "")
        Me.LargeImage.Images.SetKeyName(65, "")
        Me.LargeImage.Images.SetKeyName(66, "")
        Me.LargeImage.Images.SetKeyName(67, "")
        Me.LargeImage.Images.SetKeyName(68, "")
        Me.LargeImage.Images.SetKeyName(69, "")
        Me.LargeImage.Images.SetKeyName(70, "Notebook_32x32.png")
        Me.LargeImage.Images.SetKeyName(71, "")
        Me.LargeImage.Images.SetKeyName(72, "Prestamo.png")
        Me.LargeImage.Images.SetKeyName(73, "Prestamo1.png")
        Me.LargeImage.Images.SetKeyName(74, "Prestamo2.png")
        '
        'SmallImageStatus
        '
        Me.SmallImageStatus.ImageStream = CType(resources.GetObject("SmallImageStatus.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.SmallImageStatus.Images.SetKeyName(0, "")
        Me.SmallImageStatus.Images.SetKeyName(1, "")
        Me.SmallImageStatus.Images.SetKeyName(2, "halflight_16x16.png")
        Me.SmallImageStatus.Images.SetKeyName(3, "tag-3_16x16.png")
        Me.SmallImageStatus.Images.SetKeyName(4, "volume_16x16.png")
        Me.SmallImageStatus.Images.SetKeyName(5, "")
        Me.SmallImageStatus.Images.SetKeyName(6, "movie_16x16.png")
        Me.SmallImageStatus.Images.SetKeyName(7, "")
        Me.SmallImageStatus.Images.SetKeyName(8, "")
        Me.SmallImageStatus.Images.SetKeyName(9, "")
        Me.SmallImageStatus.Images.SetKeyName(10, "")
        Me.SmallImageStatus.Images.SetKeyName(11, "")
        Me.SmallImageStatus.Images.SetKeyName(12, "")
        Me.SmallImageStatus.Images.SetKeyName(13, "")
        Me.SmallImageStatus.Images.SetKeyName(14, "movie_16x16.png")
        Me.SmallImageStatus.Images.SetKeyName(15, "")
        Me.SmallImageStatus.Images.SetKeyName(16, "")
        Me.SmallImageStatus.Images.SetKeyName(17, "")
        Me.SmallImageStatus.Images.SetKeyName(18, "")
        Me.SmallImageStatus.Images.SetKeyName(19, "voice_16x16.png")
        Me.SmallImageStatus.Images.SetKeyName(20, "")
        Me.SmallImageStatus.Images.SetKeyName(21, "")
        Me.SmallImageStatus.Images.SetKeyName(22, "")
        Me.SmallImageStatus.Images.SetKeyName(23, "")
        Me.SmallImageStatus.Images.SetKeyName(24, "")
        Me.SmallImageStatus.Images.SetKeyName(25, "")
        Me.SmallImageStatus.Images.SetKeyName(26, "")
        Me.SmallImageStatus.Images.SetKeyName(27, "")
        Me.SmallImageStatus.Images.SetKeyName(28, "")
        Me.SmallImageStatus.Images.SetKeyName(29, "")
        Me.SmallImageStatus.Images.SetKeyName(30, "Notebook_32x32.png")
        Me.SmallImageStatus.Images.SetKeyName(31, "")
        Me.SmallImageStatus.Images.SetKeyName(32, "")
        Me.SmallImageStatus.Images.SetKeyName(33, "")
        Me.SmallImageStatus.Images.SetKeyName(34, "")
        Me.SmallImageStatus.Images.SetKeyName(35, "")
        Me.SmallImageStatus.Images.SetKeyName(36, "")
        Me.SmallImageStatus.Images.SetKeyName(37, "")
        Me.SmallImageStatus.Images.SetKeyName(38, "")
        '
        'XtraMinetraToolBar1
        '
        Me.XtraMinetraToolBar1.Location = New System.Drawing.Point(657, 49)
        Me.XtraMinetraToolBar1.Size = New System.Drawing.Size(47, 356)
        '
        'MainApplicationMenu
        '
        Me.MainApplicationMenu.ItemLinks.Add(Me.RibbonMenu65)
        Me.MainApplicationMenu.ItemLinks.Add(Me.RibbonMenu01)
        Me.MainApplicationMenu.ItemLinks.Add(Me.RibbonMenu04)
        Me.MainApplicationMenu.ItemLinks.Add(Me.RibbonMenu03)
        Me.MainApplicationMenu.ItemLinks.Add(Me.RibbonMenu62)
        Me.MainApplicationMenu.ItemLinks.Add(Me.RibbonMenu68)
        Me.MainApplicationMenu.ItemLinks.Add(Me.RibbonMenu05)
        Me.MainApplicationMenu.ItemLinks.Add(Me.RibbonButton36)
        '
        'RibbonMenu01
        '
        Me.RibbonMenu01.Caption = "Recepción"
        Me.RibbonMenu01.Id = 48
        Me.RibbonMenu01.ImageOptions.ImageIndex = 10
        Me.RibbonMenu01.ImageOptions.LargeImageIndex = 24
        Me.RibbonMenu01.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.RibbonMenu06), New DevExpress.XtraBars.LinkPersistInfo(Me.RibbonMenu08), New DevExpress.XtraBars.LinkPersistInfo(Me.RibbonMenu02)})
        Me.RibbonMenu01.Name = "RibbonMenu01"
        '
        'RibbonMenu06
        '
        Me.RibbonMenu06.Caption = "Muestras"
        Me.RibbonMenu06.Id = 53
        Me.RibbonMenu06.ImageOptions.ImageIndex = 10
        Me.RibbonMenu06.ImageOptions.LargeImageIndex = 24
        Me.RibbonMenu06.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.RibbonButton07), New DevExpress.XtraBars.LinkPersistInfo(Me.RibbonButton09), New DevExpress.XtraBars.LinkPersistInfo(Me.RibbonButton10), New DevExpress.XtraBars.LinkPersistInfo(Me.RibbonButton11), New DevExpress.XtraBars.LinkPersistInfo(Me.RibbonButton12)})
        Me.RibbonMenu06.MenuDrawMode = DevExpress.XtraBars.MenuDrawMode.LargeImagesTextDescription
        Me.RibbonMenu06.Name = "RibbonMenu06"
        '
        'RibbonButton07
        '
        Me.RibbonButton07.Caption = "Clientes"
        Me.RibbonButton07.Id = 55
        Me.RibbonButton07.ImageOptions.ImageIndex = 16
        Me.RibbonButton07.ImageOptions.LargeImageIndex = 30
        Me.RibbonButton07.Name = "RibbonButton07"
        '
        'RibbonButton09
        '
        Me.RibbonButton09.Caption = "Plantas"
        Me.RibbonButton09.Id = 56
        Me.RibbonButton09.ImageOptions.ImageIndex = 12
        Me.RibbonButton09.ImageOptions.LargeImageIndex = 27
        Me.RibbonButton09.Name = "RibbonButton09"
        '
        'RibbonButton10
        '
        Me.RibbonButton10.Caption = "Personal"
        Me.RibbonButton10.Id = 57
        Me.RibbonButton10.ImageOptions.ImageIndex = 15
        Me.RibbonButton10.ImageOptions.LargeImageIndex = 29
        Me.RibbonButton10.Name = "RibbonButton10"
        '
        'RibbonButton11
        '
        Me.RibbonButton11.Caption = "Equipos Lab."
        Me.RibbonButton11.Id = 58
        Me.RibbonButton11.ImageOptions.ImageIndex = 17
        Me.RibbonButton11.ImageOptions.LargeImageIndex = 26
        Me.RibbonButton11.Name = "RibbonButton11"
        '
        'RibbonButton12
        '
        Me.RibbonButton12.Caption = "Servicios"
        Me.RibbonButton12.Id = 59
        Me.RibbonButton12.ImageOptions.ImageIndex = 13
        Me.RibbonButton12.ImageOptions.LargeImageIndex = 28
        Me.RibbonButton12.Name = "RibbonButton12"
        '
        'RibbonMenu08
        '
        Me.RibbonMenu08.Caption = "Programación"
        Me.RibbonMenu08.Id = 54
        Me.RibbonMenu08.ImageOptions.ImageIndex = 10
        Me.RibbonMenu08.ImageOptions.LargeImageIndex = 24
        Me.RibbonMenu08.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.RibbonMenu13), New DevExpress.XtraBars.LinkPersistInfo(Me.RibbonButton15), New DevExpress.XtraBars.LinkPersistInfo(Me.RibbonButton22), New DevExpress.XtraBars.LinkPersistInfo(Me.RibbonButton24), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.RibbonMenu88, "End In New Container"), New DevExpress.XtraBars.LinkPersistInfo(Me.RibbonMenu78), New DevExpress.XtraBars.LinkPersistInfo(Me.RibbonButton54), New DevExpress.XtraBars.LinkPersistInfo(Me.RibbonButton55), New DevExpress.XtraBars.LinkPersistInfo(Me.RibbonButton56), New DevExpress.XtraBars.LinkPersistInfo(Me.RibbonButton74), New DevExpress.XtraBars.LinkPersistInfo(Me.RibbonButton66), New DevExpress.XtraBars.LinkPersistInfo(Me.RibbonButton82), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.RibbonButton89, "End In New Container"), New DevExpress.XtraBars.LinkPersistInfo(Me.RibbonButton91)})
        Me.RibbonMenu08.MenuDrawMode = DevExpress.XtraBars.MenuDrawMode.LargeImagesTextDescription
        Me.RibbonMenu08.Name = "RibbonMenu08"
        '
        'RibbonMenu13
        '
        Me.RibbonMenu13.Caption = "Recepciones"
        Me.RibbonMenu13.Id = 60
        Me.RibbonMenu13.ImageOptions.ImageIndex = 25
        Me.RibbonMenu13.ImageOptions.LargeImageIndex = 45
        Me.RibbonMenu13.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.RibbonButton25), New DevExpress.XtraBars.LinkPersistInfo(Me.RibbonButton26), New DevExpress.XtraBars.LinkPersistInfo(Me.RibbonButton27), New DevExpress.XtraBars.LinkPersistInfo(Me.RibbonButton28), New DevExpress.XtraBars.LinkPersistInfo(Me.RibbonButton86)})
        Me.RibbonMenu13.MenuDrawMode = DevExpress.XtraBars.MenuDrawMode.LargeImagesTextDescription
        Me.RibbonMenu13.Name = "RibbonMenu13"
        '
        'RibbonButton25
        '
        Me.RibbonButton25.Caption = "Recepción de muestras"
        Me.RibbonButton25.Id = 72
        Me.RibbonButton25.ImageOptions.ImageIndex = 25
        Me.RibbonButton25.ImageOptions.LargeImageIndex = 45
        Me.RibbonButton25.Name = "RibbonButton25"
        '
        'RibbonButton26
        '
        Me.RibbonButton26.Caption = "Retirar muestras"
        Me.RibbonButton26.Id = 73
        Me.RibbonButton26.ImageOptions.ImageIndex = 25
        Me.RibbonButton26.ImageOptions.LargeImageIndex = 44
        Me.RibbonButton26.Name = "RibbonButton26"
        '
        'RibbonButton27
        '
        Me.RibbonButton27.Caption = "Muestras rechazadas"
        Me.RibbonButton27.Id = 74
        Me.RibbonButton27.ImageOptions.ImageIndex = 25
        Me.RibbonButton27.ImageOptions.LargeImageIndex = 45
        Me.RibbonButton27.Name = "RibbonButton27"
        '
        'RibbonButton28
        '
        Me.RibbonButton28.Caption = "Recepciones de inmediato"
        Me.RibbonButton28.Id = 75
        Me.RibbonButton28.ImageOptions.ImageIndex = 25
        Me.RibbonButton28.ImageOptions.LargeImageIndex = 32
        Me.RibbonButton28.Name = "RibbonButton28"
        '
        'RibbonButton86
        '
        Me.RibbonButton86.Caption = "Devolucion de Excepciones"
        Me.RibbonButton86.Id = 143
        Me.RibbonButton86.ImageOptions.ImageIndex = 25
        Me.RibbonButton86.ImageOptions.LargeImageIndex = 45
        Me.RibbonButton86.Name = "RibbonButton86"
        '
        'RibbonButton15
        '
        Me.RibbonButton15.Caption = "Estado"
        Me.RibbonButton15.Id = 62
        Me.RibbonButton15.ImageOptions.ImageIndex = 5
        Me.RibbonButton15.ImageOptions.LargeImageIndex = 47
        Me.RibbonButton15.Name = "RibbonButton15"
        '
        'RibbonButton22
        '
        Me.RibbonButton22.Caption = "Desactivar Metales"
        Me.RibbonButton22.Description = "Herramientaenloquesedesactivanmetaleslabadosporerroresduranteellaborador."
        Me.RibbonButton22.Id = 69
        Me.RibbonButton22.ImageOptions.ImageIndex = 24
        Me.RibbonButton22.ImageOptions.LargeImageIndex = 43
        Me.RibbonButton22.Name = "RibbonButton22"
        '
        'RibbonButton24
        '
        Me.RibbonButton24.Caption = "Pedido de Servicios"
        Me.RibbonButton24.Id = 71
        Me.RibbonButton24.ImageOptions.ImageIndex = 19
        Me.RibbonButton24.ImageOptions.LargeImageIndex = 45
        Me.RibbonButton24.Name = "RibbonButton24"
        '
        'RibbonMenu88
        '
        Me.RibbonMenu88.Caption = "Herramientas"
        Me.RibbonMenu88.Id = 145
        Me.RibbonMenu88.ImageOptions.LargeImageIndex = 46
        Me.RibbonMenu88.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Caption, Me.RibbonButton50, "End In New Container"), New DevExpress.XtraBars.LinkPersistInfo(CType((DevExpress.XtraBars.BarLinkUserDefines.Caption Or DevExpress.XtraBars.BarLinkUserDefines.KeyTip), DevExpress.XtraBars.BarLinkUserDefines), Me.RibbonButton87, "End", False, True, True, 0, Nothing, DevExpress.XtraBars.BarItemPaintStyle.Standard, "", "")})
        Me.RibbonMenu88.Name = "RibbonMenu88"
        '
        'RibbonButton50
        '
        Me.RibbonButton50.Caption = "Renumerar Líneas"
        Me.RibbonButton50.Description = "Utilidaddeenumeraciónporstatusdelasmuestraseninstantáneosdemonitoreorelacionadosconlínea"
        Me.RibbonButton50.Id = 98
        Me.RibbonButton50.ImageOptions.LargeImageIndex = 46
        Me.RibbonButton50.Name = "RibbonButton50"
        '
        'RibbonButton87
        '
        Me.RibbonButton87.Caption = "BarButtonItem1"
        Me.RibbonButton87.Id = 144
        Me.RibbonButton87.ImageOptions.LargeImageIndex = 46
        Me.RibbonButton87.Name = "RibbonButton87"
        '
        'RibbonMenu78
        '
        Me.RibbonMenu78.Caption = "Descargas"
        Me.RibbonMenu78.Description = "Descargasporperíodoporlubricanteodeftalanoencasodequepresentelubricanteanillado"
        Me.RibbonMenu78.Id = 135
        Me.RibbonMenu78.ImageOptions.LargeImageIndex = 60
        Me.RibbonMenu78.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.RibbonButton53), New DevExpress.XtraBars.LinkPersistInfo(Me.RibbonButton79)})
        Me.RibbonMenu78.Name = "RibbonMenu78"
        '
        'RibbonButton53
        '
        Me.RibbonButton53.Caption = "Descarga por Período"
        Me.RibbonButton53.Description = "Descargasporperíodoporlubricanteodeftalanoencasodequepresentelubricanteanillado"
        Me.RibbonButton53.Id = 101
        Me.RibbonButton53.ImageOptions.ImageIndex = 16
        Me.RibbonButton53.ImageOptions.LargeImageIndex = 45
        Me.RibbonButton53.Name = "RibbonButton53"
        '
        'RibbonButton79
        '
        Me.RibbonButton79.Caption = "Descargas por Neutralización"
        Me.RibbonButton79.Id = 136
        Me.RibbonButton79.ImageOptions.ImageIndex = 14
        Me.RibbonButton79.ImageOptions.LargeImageIndex = 60
        Me.RibbonButton79.Name = "RibbonButton79"
        '
        'RibbonButton54
        '
        Me.RibbonButton54.Caption = "Interconsulta"
        Me.RibbonButton54.Description = "ReciboR7paralaenviodesolicituddeinterconsulta"
        Me.RibbonButton54.Id = 102
        Me.RibbonButton54.ImageOptions.LargeImageIndex = 61
        Me.RibbonButton54.Name = "RibbonButton54"
        '
        'RibbonButton55
        '
        Me.RibbonButton55.Caption = "BÚSQUEDA DE INFORMES"
        Me.RibbonButton55.Description = "FormulariodebúsquedadeInformesdeLaboratorioemitidos"
        Me.RibbonButton55.Id = 106
        Me.RibbonButton55.ImageOptions.LargeImageIndex = 62
        Me.RibbonButton55.Name = "RibbonButton55"
        '
        'RibbonButton56
        '
        Me.RibbonButton56.Caption = "BarButtonItem1"
        Me.RibbonButton56.Description = "Herramientaparaevaluarunamuestraoequipo"
        Me.RibbonButton56.Id = 108
        Me.RibbonButton56.ImageOptions.LargeImageIndex = 63
        Me.RibbonButton56.Name = "RibbonButton56"
        '
        'RibbonButton74
        '
        Me.RibbonButton74.Caption = "UsuaDER Cyber"
        Me.RibbonButton74.Description = "UsuaDERCyberperfildeclienteUsuadorenlanube."
        Me.RibbonButton74.Id = 130
        Me.RibbonButton74.ImageOptions.LargeImageIndex = 70
        Me.RibbonButton74.Name = "RibbonButton74"
        '
        'RibbonButton66
        '
        Me.RibbonButton66.Caption = "Reclamos de Clientes"
        Me.RibbonButton66.Description = "Sistemaderegistrodeinquietudessugerenciasocomentariosporparteclientesobrelosservicioscontratados."
        Me.RibbonButton66.Id = 120
        Me.RibbonButton66.ImageOptions.LargeImageIndex = 71
        Me.RibbonButton66.Name = "RibbonButton66"
        '
        'RibbonButton82
        '
        Me.RibbonButton82.Caption = "Procknow Auto Detección"
        Me.RibbonButton82.Description = "ProcknowSystemparaeldiagnósticodemanteamientodeequiposHTR(PatentadoporNASASA)"
        Me.RibbonButton82.Id = 139
        Me.RibbonButton82.ImageOptions.LargeImageIndex = 64
        Me.RibbonButton82.Name = "RibbonButton82"
        ToolTipTitleItem1.Text = "Procknow Auto Detección"
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = "Procknow System para el diagnóstico de manteamiento de equipos HTR (Patentado por LORVAVEX SA)"
        ToolTipTitleItem2.LeftIndent = 6
        ToolTipTitleItem2.Text = "Presionef1paraobtenerayuda"
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        SuperToolTip1.Items.Add(ToolTipSeparatorItem1)
        SuperToolTip1.Items.Add(ToolTipTitleItem2)
        Me.RibbonButton82.SuperTip = SuperToolTip1
        '
        'RibbonButton89
        '
        Me.RibbonButton89.Caption = "Diccionario de Datos"
        Me.RibbonButton89.Description = "Diccionariodedatosdelsistema."
        Me.RibbonButton89.Id = 146
        Me.RibbonButton89.ImageOptions.Image = CType(resources.GetObject("cblDLa.ImageOptions.Image"), System.Drawing.Image)
        Me.RibbonButton89.Name = "RibbonButton89"
        '
        'RibbonButton91
        '
        Me.RibbonButton91.Caption = "Acerca de"
        Me.RibbonButton91.Description = "daliriasboaoenaoellausaorlom"
        Me.RibbonButton91.Id = 147
        Me.RibbonButton91.ImageOptions.ImageIndex = 18
        Me.RibbonButton91.Name = "RibbonButton91"
        ToolTipTitleItem3.Text = "Dia"
        ToolTipItem2.Text = "dansnasonsasm,ansnaj"
        SuperToolTip2.Items.Add(ToolTipTitleItem3)
        SuperToolTip2.Items.Add(ToolTipItem2)
        SuperToolTip2.Items.Add(ToolTipSeparatorItem2)
        Me.RibbonButton91.SuperTip = SuperToolTip2
        '
        'RibbonMenu02
        '
        Me.RibbonMenu02.Caption = "Documentación"
        Me.RibbonMenu02.Id = 49
        Me.RibbonMenu02.ImageOptions.ImageIndex = 7
        Me.RibbonMenu02.ImageOptions.LargeImageIndex = 21
        Me.RibbonMenu02.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.RibbonButton31), New DevExpress.XtraBars.LinkPersistInfo(Me.RibbonButton32), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.RibbonMenu77, DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph)})
        Me.RibbonMenu02.MenuDrawMode = DevExpress.XtraBars.MenuDrawMode.LargeImagesTextDescription
        Me.RibbonMenu02.Name = "RibbonMenu02"
        '
        'RibbonButton31
        '
        Me.RibbonButton31.Caption = "Corrosivas"
        Me.RibbonButton31.Id = 78
        Me.RibbonButton31.ImageOptions.ImageIndex = 35
        Me.RibbonButton31.ImageOptions.LargeImageIndex = 53
        Me.RibbonButton31.Name = "RibbonButton31"
        Me.RibbonButton31.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'RibbonButton32
        '
        Me.RibbonButton32.Caption = "Vres. para Ros. GR"
        Me.RibbonButton32.Id = 79
        Me.RibbonButton32.ImageOptions.ImageIndex = 34
        Me.RibbonButton32.ImageOptions.LargeImageIndex = 54
        Me.RibbonButton32.Name = "RibbonButton32"
        '
        'RibbonMenu77
        '
        Me.RibbonMenu77.Caption = "Interes"
        Me.RibbonMenu77.Id = 134
        Me.RibbonMenu77.ImageOptions.LargeImageIndex = 49
        Me.RibbonMenu77.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.RibbonButton16), New DevExpress.XtraBars.LinkPersistInfo(Me.RibbonButton17), New DevExpress.XtraBars.LinkPersistInfo(Me.RibbonButton45), New DevExpress.XtraBars.LinkPersistInfo(Me.RibbonButton19)})
        Me.RibbonMenu77.Name = "RibbonMenu77"
        '
        'RibbonButton16
        '
        Me.RibbonButton16.Caption = "Ensayos"
        Me.RibbonButton16.Id = 63
        Me.RibbonButton16.ImageOptions.ImageIndex = 13
        Me.RibbonButton16.ImageOptions.LargeImageIndex = 38
        Me.RibbonButton16.Name = "RibbonButton16"
        '
        'RibbonButton17
        '
        Me.RibbonButton17.Caption = "Paquetes"
        Me.RibbonButton17.Id = 64
        Me.RibbonButton17.ImageOptions.ImageIndex = 13
        Me.RibbonButton17.ImageOptions.LargeImageIndex = 31
        Me.RibbonButton17.Name = "RibbonButton17"
        '
        'RibbonButton45
        '
        Me.RibbonButton45.Caption = "Tiempo a Entregablesen LIS"
        Me.RibbonButton45.Description = "Tiempodeentregaestándarencondicionesdelsistemaenoperación"
        Me.RibbonButton45.Id = 92
        Me.RibbonButton45.ImageOptions.LargeImageIndex = 58
        Me.RibbonButton45.Name = "RibbonButton45"
        '
        'RibbonButton19
        '
        Me.RibbonButton19.Caption = "Estados"
        Me.RibbonButton19.Id = 66
        Me.RibbonButton19.ImageOptions.ImageIndex = 25
        Me.RibbonButton19.ImageOptions.LargeImageIndex = 45
        Me.RibbonButton19.Name = "RibbonButton19"
        '
        'RibbonButton44
        '
        Me.RibbonButton44.Caption = "Tipos por Aplicación"
        Me.RibbonButton44.Id = 91
        Me.RibbonButton44.ImageOptions.ImageIndex = 32
        Me.RibbonButton44.ImageOptions.LargeImageIndex = 50
        Me.RibbonButton44.Name = "RibbonButton44"
        '
        'RibbonButton57
        '
        Me.RibbonButton57.Caption = "Parámetros Normalizados"
        Me.RibbonButton57.Id = 110
        Me.RibbonButton57.ImageOptions.LargeImageIndex = 20
        Me.RibbonButton57.Name = "RibbonButton57"
        ToolTipTitleItem4.Text = "Corrosivas"
        ToolTipItem3.LeftIndent = 6
        ToolTipItem3.Text = "dansjnsabsnajasdnasdnsa,n"
        ToolTipTitleItem5.LeftIndent = 6
        ToolTipTitleItem5.Text = "Presionef1paraobtenerayuda"
        SuperToolTip3.Items.Add(ToolTipTitleItem4)
        SuperToolTip3.Items.Add(ToolTipItem3)
        SuperToolTip3.Items.Add(ToolTipSeparatorItem3)
        SuperToolTip3.Items.Add(ToolTipTitleItem5)
        Me.RibbonButton57.SuperTip = SuperToolTip3
        '
        'RibbonButton46
        '
        Me.RibbonButton46.Caption = "Parámetros Especiales"
        Me.RibbonButton46.Id = 93
        Me.RibbonButton46.ImageOptions.LargeImageIndex = 24
        Me.RibbonButton46.Name = "RibbonButton46"
        '
        'RibbonButton49
        '
        Me.RibbonButton49.Caption = "Figuras"
        Me.RibbonButton49.Description = "ConjuntodeFigurasydimensionesutilizadasporelsistema"
        Me.RibbonButton49.Id = 97
        Me.RibbonButton49.ImageOptions.LargeImageIndex = 59
        Me.RibbonButton49.Name = "RibbonButton49"
        ToolTipTitleItem6.Text = "Figuras"
        ToolTipItem4.LeftIndent = 6
        ToolTipItem4.Text = "Conjunsondkasksdnasdnasknsadsnqnawhksdnsapzm"
        ToolTipTitleItem7.LeftIndent = 6
        ToolTipTitleItem7.Text = "Presionef1paraobtenerayuda"
        SuperToolTip4.Items.Add(ToolTipTitleItem6)
        SuperToolTip4.Items.Add(ToolTipItem4)
        SuperToolTip4.Items.Add(ToolTipSeparatorItem4)
        SuperToolTip4.Items.Add(ToolTipTitleItem7)
        Me.RibbonButton49.SuperTip = SuperToolTip4
        '
        'RibbonMenu18
        '
        Me.RibbonMenu18.Caption = "Preparación y Lectura"
        Me.RibbonMenu18.Id = 65
        Me.RibbonMenu18.ImageOptions.ImageIndex = 29
        Me.RibbonMenu18.ImageOptions.LargeImageIndex = 46
        Me.RibbonMenu18.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.RibbonButton43), New DevExpress.XtraBars.LinkPersistInfo(Me.RibbonButton44)})
        Me.RibbonMenu18.Name = "RibbonMenu18"
        '
        'RibbonButton43
        '
        Me.RibbonButton43.Caption = "Tipos por Aplicación"
        Me.RibbonButton43.Id = 90
        Me.RibbonButton43.ImageOptions.ImageIndex = 32
        Me.RibbonButton43.ImageOptions.LargeImageIndex = 50
        Me.RibbonButton43.Name = "RibbonButton43"
        '
        'RibbonButton20
        '
        Me.RibbonButton20.Caption = "Frecuencia de Lectura"
        Me.RibbonButton20.Id = 67
        Me.RibbonButton20.ImageOptions.ImageIndex = 25
        Me.RibbonButton20.ImageOptions.LargeImageIndex = 39
        Me.RibbonButton20.Name = "RibbonButton20"
        '
        'RibbonButton21
        '
        Me.RibbonButton21.Caption = "Ponderaciones"
        Me.RibbonButton21.Id = 68
        Me.RibbonButton21.ImageOptions.ImageIndex = 25
        Me.RibbonButton21.ImageOptions.LargeImageIndex = 32
        Me.RibbonButton21.Name = "RibbonButton21"
        '
        'RibbonButton23
        '
        Me.RibbonButton23.Caption = "Metales/CC"
        Me.RibbonButton23.Id = 70
        Me.RibbonButton23.ImageOptions.ImageIndex = 21
        Me.RibbonButton23.ImageOptions.LargeImageIndex = 37
        Me.RibbonButton23.Name = "RibbonButton23"
        '
        'RibbonMenu14
        '
        Me.RibbonMenu14.Caption = "Grados de Referencia KV"
        Me.RibbonMenu14.Id = 61
        Me.RibbonMenu14.ImageOptions.ImageIndex = 29
        Me.RibbonMenu14.ImageOptions.LargeImageIndex = 28
        Me.RibbonMenu14.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.RibbonButton29), New DevExpress.XtraBars.LinkPersistInfo(Me.RibbonButton30)})
        Me.RibbonMenu14.MenuDrawMode = DevExpress.XtraBars.MenuDrawMode.LargeImagesTextDescription
        Me.RibbonMenu14.Name = "RibbonMenu14"
        '
        'RibbonButton29
        '
        Me.RibbonButton29.Caption = "Grados Aplicados"
        Me.RibbonButton29.Id = 76
        Me.RibbonButton29.ImageOptions.ImageIndex = 30
        Me.RibbonButton29.ImageOptions.LargeImageIndex = 51
        Me.RibbonButton29.Name = "RibbonButton29"
        '
        'RibbonButton30
        '
        Me.RibbonButton30.Caption = "Grados EMA"
        Me.RibbonButton30.Id = 77
        Me.RibbonButton30.ImageOptions.ImageIndex = 31
        Me.RibbonButton30.ImageOptions.LargeImageIndex = 52
        Me.RibbonButton30.Name = "RibbonButton30"
        '
        'RibbonMenu03
        '
        Me.RibbonMenu03.Caption = "Estándares"
        Me.RibbonMenu03.Id = 50
        Me.RibbonMenu03.ImageOptions.ImageIndex = 9
        Me.RibbonMenu03.ImageOptions.LargeImageIndex = 23
        Me.RibbonMenu03.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.RibbonButton33), New DevExpress.XtraBars.LinkPersistInfo(Me.RibbonButton34), New DevExpress.XtraBars.LinkPersistInfo(Me.RibbonMenu14), New DevExpress.XtraBars.LinkPersistInfo(Me.RibbonButton23), New DevExpress.XtraBars.LinkPersistInfo(Me.RibbonMenu83)})
        Me.RibbonMenu03.Name = "RibbonMenu03"
        '
        'RibbonButton33
        '
        Me.RibbonButton33.Caption = "Aceites Quemados"
        Me.RibbonButton33.Id = 80
        Me.RibbonButton33.ImageOptions.ImageIndex = 9
        Me.RibbonButton33.ImageOptions.LargeImageIndex = 23
        Me.RibbonButton33.Name = "RibbonButton33"
        '
        'RibbonButton34
        '
        Me.RibbonButton34.Caption = "Normas Internas ASTM"
        Me.RibbonButton34.Id = 81
        Me.RibbonButton34.ImageOptions.ImageIndex = 36
        Me.RibbonButton34.ImageOptions.LargeImageIndex = 55
        Me.RibbonButton34.Name = "RibbonButton34"
        '
        'RibbonMenu83
        '
        Me.RibbonMenu83.Caption = "CAT"
        Me.RibbonMenu83.Id = 140
        Me.RibbonMenu83.ImageOptions.LargeImageIndex = 72
        Me.RibbonMenu83.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.RibbonButton84), New DevExpress.XtraBars.LinkPersistInfo(Me.RibbonButton85)})
        Me.RibbonMenu83.MenuDrawMode = DevExpress.XtraBars.MenuDrawMode.LargeImagesTextDescription
        Me.RibbonMenu83.Name = "RibbonMenu83"
        '
        'RibbonButton84
        '
        Me.RibbonButton84.Caption = "Conversion a Dim-Center-Pot"
        Me.RibbonButton84.Id = 141
        Me.RibbonButton84.ImageOptions.LargeImageIndex = 74
        Me.RibbonButton84.Name = "RibbonButton84"
        '
        'RibbonButton85
        '
        Me.RibbonButton85.Caption = "Conversion a Ratios-Law"
        Me.RibbonButton85.Id = 142
        Me.RibbonButton85.ImageOptions.LargeImageIndex = 73
        Me.RibbonButton85.Name = "RibbonButton85"
        '
        'RibbonMenu04
        '
        Me.RibbonMenu04.Caption = "Equipo e Instrumentos"
        Me.RibbonMenu04.Id = 51
        Me.RibbonMenu04.ImageOptions.ImageIndex = 8
        Me.RibbonMenu04.ImageOptions.LargeImageIndex = 22
        Me.RibbonMenu04.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.RibbonButton72), New DevExpress.XtraBars.LinkPersistInfo(Me.RibbonButton46), New DevExpress.XtraBars.LinkPersistInfo(Me.RibbonButton49), New DevExpress.XtraBars.LinkPersistInfo(Me.RibbonButton80)})
        Me.RibbonMenu04.Name = "RibbonMenu04"
        '
        'RibbonButton72
        '
        Me.RibbonButton72.Caption = "Unidades Físicas"
        Me.RibbonButton72.Id = 127
        Me.RibbonButton72.ImageOptions.LargeImageIndex = 67
        Me.RibbonButton72.Name = "RibbonButton72"
        '
        'RibbonButton80
        '
        Me.RibbonButton80.Caption = "Liniaridad"
        Me.RibbonButton80.Description = "Tablaslinealesconsusfórmulasdetrabajodelaslíneasrectas"
        Me.RibbonButton80.Id = 137
        Me.RibbonButton80.ImageOptions.LargeImageIndex = 43
        Me.RibbonButton80.Name = "RibbonButton80"
        '
        'RibbonButton52
        '
        Me.RibbonButton52.Caption = "Figuras"
        Me.RibbonButton52.Description = "ConjuntodeFigurasydimensionesutilizadasporelsistema"
        Me.RibbonButton52.Id = 100
        Me.RibbonButton52.ImageOptions.ImageIndex = 24
        Me.RibbonButton52.ImageOptions.LargeImageIndex = 48
        Me.RibbonButton52.Name = "RibbonButton52"
        ToolTipTitleItem8.Text = "Figuras"
        ToolTipItem5.LeftIndent = 6
        ToolTipItem5.Text = "Conjunsondkasksdnasdnasknsadsnqnawhksdnsapzm"
        ToolTipTitleItem9.LeftIndent = 6
        ToolTipTitleItem9.Text = "Presionef1paraobtenerayuda"
        SuperToolTip5.Items.Add(ToolTipTitleItem8)
        SuperToolTip5.Items.Add(ToolTipItem5)
        SuperToolTip5.Items.Add(ToolTipSeparatorItem5)
        SuperToolTip5.Items.Add(ToolTipTitleItem9)
        Me.RibbonButton52.SuperTip = SuperToolTip5
        '
        'RibbonButton35
        '
        Me.RibbonButton35.Caption = "Metodos"
        Me.RibbonButton35.Id = 82
        Me.RibbonButton35.ImageOptions.ImageIndex = 37
        Me.RibbonButton35.ImageOptions.LargeImageIndex = 56
        Me.RibbonButton35.Name = "RibbonButton35"
        '
        'RibbonMenu05
        '
        Me.RibbonMenu05.Caption = "Laboratorio"
        Me.RibbonMenu05.Id = 52
        Me.RibbonMenu05.ImageOptions.ImageIndex = 11
        Me.RibbonMenu05.ImageOptions.LargeImageIndex = 25
        Me.RibbonMenu05.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.RibbonMenu60), New DevExpress.XtraBars.LinkPersistInfo(Me.RibbonMenu61)})
        Me.RibbonMenu05.Name = "RibbonMenu05"
        '
        'RibbonMenu60
        '
        Me.RibbonMenu60.Caption = "Análisis"
        Me.RibbonMenu60.Id = 113
        Me.RibbonMenu60.ImageOptions.LargeImageIndex = 25
        Me.RibbonMenu60.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.RibbonButton35), New DevExpress.XtraBars.LinkPersistInfo(Me.RibbonButton45), New DevExpress.XtraBars.LinkPersistInfo(Me.RibbonButton16), New DevExpress.XtraBars.LinkPersistInfo(Me.RibbonButton17), New DevExpress.XtraBars.LinkPersistInfo(Me.RibbonMenu18), New DevExpress.XtraBars.LinkPersistInfo(Me.RibbonButton19), New DevExpress.XtraBars.LinkPersistInfo(Me.RibbonButton20), New DevExpress.XtraBars.LinkPersistInfo(Me.RibbonButton21), New DevExpress.XtraBars.LinkPersistInfo(Me.RibbonButton76), New DevExpress.XtraBars.LinkPersistInfo(Me.RibbonButton81), New DevExpress.XtraBars.LinkPersistInfo(Me.RibbonButton52), New DevExpress.XtraBars.LinkPersistInfo(Me.RibbonButton90)})
        Me.RibbonMenu60.Name = "RibbonMenu60"
        '
        'RibbonButton76
        '
        Me.RibbonButton76.Caption = "Conductimetro"
        Me.RibbonButton76.Id = 133
        Me.RibbonButton76.Name = "RibbonButton76"
        '
        'RibbonButton81
        '
        Me.RibbonButton81.Caption = "Reglas de codificacion"
        Me.RibbonButton81.Description = "Haceclicaquí"
        Me.RibbonButton81.Id = 138
        Me.RibbonButton81.ImageOptions.LargeImageIndex = 45
        Me.RibbonButton81.Name = "RibbonButton81"
        '
        'RibbonButton90
        '
        Me.RibbonButton90.Caption = "Medida de Viscosidad Cinem."
        Me.RibbonButton90.Id = 148
        Me.RibbonButton90.Name = "RibbonButton90"
        '
        'RibbonMenu61
        '
        Me.RibbonMenu61.Caption = "Estándares"
        Me.RibbonMenu61.Id = 114
        Me.RibbonMenu61.ImageOptions.LargeImageIndex = 25
        Me.RibbonMenu61.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.RibbonButton37), New DevExpress.XtraBars.LinkPersistInfo(Me.RibbonButton38), New DevExpress.XtraBars.LinkPersistInfo(Me.RibbonButton39), New DevExpress.XtraBars.LinkPersistInfo(Me.RibbonButton40), New DevExpress.XtraBars.LinkPersistInfo(Me.RibbonButton41), New DevExpress.XtraBars.LinkPersistInfo(Me.RibbonButton42), New DevExpress.XtraBars.LinkPersistInfo(Me.RibbonButton51), New DevExpress.XtraBars.LinkPersistInfo(Me.RibbonButton47), New DevExpress.XtraBars.LinkPersistInfo(Me.RibbonButton48), New DevExpress.XtraBars.LinkPersistInfo(Me.RibbonButton75)})
        Me.RibbonMenu61.Name = "RibbonMenu61"
        '
        'RibbonButton37
        '
        Me.RibbonButton37.Caption = "Materias Primas"
        Me.RibbonButton37.Id = 84
        Me.RibbonButton37.ImageOptions.DisabledImageIndex = 11
        Me.RibbonButton37.ImageOptions.ImageIndex = 11
        Me.RibbonButton37.ImageOptions.LargeImageIndex = 25
        Me.RibbonButton37.Name = "RibbonButton37"
        '
        'RibbonButton38
        '
        Me.RibbonButton38.Caption = "Preparaciones"
        Me.RibbonButton38.Id = 85
        Me.RibbonButton38.ImageOptions.DisabledImageIndex = 11
        Me.RibbonButton38.ImageOptions.ImageIndex = 11
        Me.RibbonButton38.ImageOptions.LargeImageIndex = 25
        Me.RibbonButton38.Name = "RibbonButton38"
        '
        'RibbonButton39
        '
        Me.RibbonButton39.Caption = "Mezclas"
        Me.RibbonButton39.Id = 86
        Me.RibbonButton39.ImageOptions.ImageIndex = 11
        Me.RibbonButton39.ImageOptions.LargeImageIndex = 25
        Me.RibbonButton39.Name = "RibbonButton39"
        '
        'RibbonButton40
        '
        Me.RibbonButton40.Caption = "Patrones Individ."
        Me.RibbonButton40.Id = 87
        Me.RibbonButton40.ImageOptions.ImageIndex = 11
        Me.RibbonButton40.ImageOptions.LargeImageIndex = 25
        Me.RibbonButton40.Name = "RibbonButton40"
        '
        'RibbonButton41
        '
        Me.RibbonButton41.Caption = "Multielementales"
        Me.RibbonButton41.Id = 88
        Me.RibbonButton41.ImageOptions.ImageIndex = 11
        Me.RibbonButton41.ImageOptions.LargeImageIndex = 25
        Me.RibbonButton41.Name = "RibbonButton41"
        '
        'RibbonButton42
        '
        Me.RibbonButton42.Caption = "Solucion de Trabajo"
        Me.RibbonButton42.Id = 89
        Me.RibbonButton42.ImageOptions.ImageIndex = 11
        Me.RibbonButton42.ImageOptions.LargeImageIndex = 25
        Me.RibbonButton42.Name = "RibbonButton42"
        '
        'RibbonButton51
        '
        Me.RibbonButton51.Caption = "Gases"
        Me.RibbonButton51.Description = "Tipos,frascos,presiones"
        Me.RibbonButton51.Id = 99
        Me.RibbonButton51.ImageOptions.LargeImageIndex = 25
        Me.RibbonButton51.Name = "RibbonButton51"
        ToolTipTitleItem10.Text = "Gases"
        ToolTipItem6.LeftIndent = 6
        ToolTipItem6.Text = "Tipos,frascos,presiones"
        ToolTipTitleItem11.LeftIndent = 6
        ToolTipTitleItem11.Text = "Presionef1paraobtenerayuda"
        SuperToolTip6.Items.Add(ToolTipTitleItem10)
        SuperToolTip6.Items.Add(ToolTipItem6)
        SuperToolTip6.Items.Add(ToolTipSeparatorItem6)
        SuperToolTip6.Items.Add(ToolTipTitleItem11)
        Me.RibbonButton51.SuperTip = SuperToolTip6
        '
        'RibbonButton47
        '
        Me.RibbonButton47.Caption = "Cal. Curvas Lin. Rect."
        Me.RibbonButton47.Id = 94
        Me.RibbonButton47.ImageOptions.ImageIndex = 11
        Me.RibbonButton47.ImageOptions.LargeImageIndex = 25
        Me.RibbonButton47.Name = "RibbonButton47"
        Me.RibbonButton47.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'RibbonButton48
        '
        Me.RibbonButton48.Caption = "Calibraciones por Metales"
        Me.RibbonButton48.Id = 96
        Me.RibbonButton48.ImageOptions.ImageIndex = 11
        Me.RibbonButton48.ImageOptions.LargeImageIndex = 25
        Me.RibbonButton48.Name = "RibbonButton48"
        Me.RibbonButton48.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'RibbonButton75
        '
        Me.RibbonButton75.Caption = "Reactividad Agua - Aceite"
        Me.RibbonButton75.Id = 131
        Me.RibbonButton75.ImageOptions.ImageIndex = 11
        Me.RibbonButton75.Name = "RibbonButton75"
        '
        'RibbonButton36
        '
        Me.RibbonButton36.Caption = "Productos Químicos"
        Me.RibbonButton36.Id = 83
        Me.RibbonButton36.ImageOptions.ImageIndex = 38
        Me.RibbonButton36.ImageOptions.LargeImageIndex = 57
        Me.RibbonButton36.Name = "RibbonButton36"
        '
        'RibbonButton58
        '
        Me.RibbonButton58.Caption = "Tiempos de Entrega"
        Me.RibbonButton58.Id = 111
        Me.RibbonButton58.ImageOptions.LargeImageIndex = 64
        Me.RibbonButton58.Name = "RibbonButton58"
        ToolTipTitleItem12.Text = "Corrosivas"
        ToolTipItem7.LeftIndent = 6
        ToolTipItem7.Text = "dnsjanskdnaskdnaknwkdsadl"
        ToolTipTitleItem13.LeftIndent = 6
        ToolTipTitleItem13.Text = "Presionef1paraobtenerayuda"
        SuperToolTip7.Items.Add(ToolTipTitleItem12)
        SuperToolTip7.Items.Add(ToolTipItem7)
        SuperToolTip7.Items.Add(ToolTipSeparatorItem7)
        SuperToolTip7.Items.Add(ToolTipTitleItem13)
        Me.RibbonButton58.SuperTip = SuperToolTip7
        '
        'RibbonButton59
        '
        Me.RibbonButton59.Caption = "Horarios Entrega"
        Me.RibbonButton59.Id = 112
        Me.RibbonButton59.ImageOptions.LargeImageIndex = 65
        Me.RibbonButton59.Name = "RibbonButton59"
        ToolTipTitleItem14.Text = "Corrosivas"
        ToolTipItem8.LeftIndent = 6
        ToolTipItem8.Text = ""
        ToolTipTitleItem15.LeftIndent = 6
        ToolTipTitleItem15.Text = "Presionef1paraobtenerayuda"
        SuperToolTip8.Items.Add(ToolTipTitleItem14)
        SuperToolTip8.Items.Add(ToolTipItem8)
        SuperToolTip8.Items.Add(ToolTipSeparatorItem8)
        SuperToolTip8.Items.Add(ToolTipTitleItem15)
        Me.RibbonButton59.SuperTip = SuperToolTip8
        '
        'RibbonMenu62
        '
        Me.RibbonMenu62.Caption = "Despacho"
        Me.RibbonMenu62.Id = 115
        Me.RibbonMenu62.ImageOptions.LargeImageIndex = 65
        Me.RibbonMenu62.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.RibbonButton59), New DevExpress.XtraBars.LinkPersistInfo(Me.RibbonButton63), New DevExpress.XtraBars.LinkPersistInfo(Me.RibbonButton64)})
        Me.RibbonMenu62.MenuDrawMode = DevExpress.XtraBars.MenuDrawMode.LargeImagesTextDescription
        Me.RibbonMenu62.Name = "RibbonMenu62"
        '
        'RibbonButton63
        '
        Me.RibbonButton63.Caption = "Cartas"
        Me.RibbonButton63.Description = "Ampliarparagenerarcartasynotificacionesdeentregaatransportadoras"
        Me.RibbonButton63.Id = 116
        Me.RibbonButton63.ImageOptions.LargeImageIndex = 16
        Me.RibbonButton63.Name = "RibbonButton63"
        ToolTipTitleItem16.Text = "Dia"
        ToolTipItem9.LeftIndent = 6
        ToolTipItem9.Text = "dansjnsabsnajasdnasdnsa,n"
        ToolTipTitleItem17.LeftIndent = 6
        ToolTipTitleItem17.Text = "Presionef1paraobtenerayuda"
        SuperToolTip9.Items.Add(ToolTipTitleItem16)
        SuperToolTip9.Items.Add(ToolTipItem9)
        SuperToolTip9.Items.Add(ToolTipSeparatorItem9)
        SuperToolTip9.Items.Add(ToolTipTitleItem17)
        Me.RibbonButton63.SuperTip = SuperToolTip9
        '
        'RibbonButton64
        '
        Me.RibbonButton64.Caption = "Certificaciones"
        Me.RibbonButton64.Description = "PantallaparaCambiodeEstadodelasmuestras,enlotesmultiproductos"
        Me.RibbonButton64.Id = 117
        Me.RibbonButton64.ImageOptions.LargeImageIndex = 66
        Me.RibbonButton64.Name = "RibbonButton64"
        ToolTipTitleItem18.Text = "Corrosivas"
        ToolTipItem10.LeftIndent = 6
        ToolTipItem10.Text = "PantallaparaCambiodeEstadodelasmuestras,enlotesmultiproductos"
        ToolTipTitleItem19.LeftIndent = 6
        ToolTipTitleItem19.Text = "Presionef1paraobtenerayuda"
        SuperToolTip10.Items.Add(ToolTipTitleItem18)
        SuperToolTip10.Items.Add(ToolTipItem10)
        SuperToolTip10.Items.Add(ToolTipSeparatorItem10)
        SuperToolTip10.Items.Add(ToolTipTitleItem19)
        Me.RibbonButton64.SuperTip = SuperToolTip10
        '
        'RibbonMenu65
        '
        Me.RibbonMenu65.Caption = "Atención Clientes"
        Me.RibbonMenu65.Id = 119
        Me.RibbonMenu65.ImageOptions.LargeImageIndex = 20
        Me.RibbonMenu65.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.RibbonButton57)})
        Me.RibbonMenu65.Name = "RibbonMenu65"
        '
        'RibbonButton67
        '
        Me.RibbonButton67.Caption = "Curvas de Vida"
        Me.RibbonButton67.Id = 121
        Me.RibbonButton67.ImageOptions.LargeImageIndex = 64
        Me.RibbonButton67.Name = "RibbonButton67"
        '
        'RibbonMenu68
        '
        Me.RibbonMenu68.Caption = "Dir. Comercial"
        Me.RibbonMenu68.Id = 122
        Me.RibbonMenu68.ImageOptions.LargeImageIndex = 64
        Me.RibbonMenu68.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.RibbonButton58), New DevExpress.XtraBars.LinkPersistInfo(Me.RibbonButton67), New DevExpress.XtraBars.LinkPersistInfo(Me.RibbonButton69), New DevExpress.XtraBars.LinkPersistInfo(Me.RibbonButton70)})
        Me.RibbonMenu68.Name = "RibbonMenu68"
        '
        'RibbonButton69
        '
        Me.RibbonButton69.Caption = "Oferta comercial"
        Me.RibbonButton69.Id = 123
        Me.RibbonButton69.ImageOptions.LargeImageIndex = 64
        Me.RibbonButton69.Name = "RibbonButton69"
        '
        'RibbonButton70
        '
        Me.RibbonButton70.Caption = "Tablas de Precio"
        Me.RibbonButton70.Id = 124
        Me.RibbonButton70.ImageOptions.LargeImageIndex = 64
        Me.RibbonButton70.Name = "RibbonButton70"
        '
        'RibbonButton71
        '
        Me.RibbonButton71.Caption = "Zonas"
        Me.RibbonButton71.Id = 126
        Me.RibbonButton71.Name = "Zonas"
        '
        'RibbonButton73
        '
        Me.RibbonButton73.Caption = "Condiciones Generales"
        Me.RibbonButton73.Id = 128
        Me.RibbonButton73.Name = "Condiciones Generales"
        '
        'MainRibbonForm
        '
        Me.Appearance.Image = CType(resources.GetObject("cb.Appearance.Image"), System.Drawing.Image)
        Me.Appearance.Options.UseImage = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.BackgroundImageLayoutStore = System.Windows.Forms.ImageLayout.Stretch
        Me.BackgroundImageStore = Global.My.Resources.Resources.cen
        Me.ClientSize = New System.Drawing.Size(704, 436)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.IconOptions.Icon = CType(resources.GetObject("cb.IconOptions.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(0, 0)
        Me.Name = "MainRibbonForm"
        Me.Text = "MainRibbonForm"
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LargeImage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SmallImageStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MainApplicationMenu, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents RibbonMenu01 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents RibbonMenu02 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents RibbonMenu03 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents RibbonMenu04 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents RibbonMenu05 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents RibbonMenu06 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents RibbonButton07 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonMenu08 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents RibbonButton09 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonButton10 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonButton11 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonButton12 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonMenu13 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents RibbonMenu14 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents RibbonButton15 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonButton16 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonButton17 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonMenu18 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents RibbonButton19 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonButton20 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonButton21 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonButton22 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonButton23 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonButton24 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonButton25 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonButton26 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonButton27 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonButton28 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonButton29 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonButton30 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonButton31 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonButton32 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonButton33 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonButton34 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonButton35 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonButton36 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonButton37 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonButton38 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonButton39 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonButton40 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonButton41 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonButton42 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonButton43 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonButton44 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonButton45 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonButton46 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonButton47 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonButton48 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonButton49 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonButton50 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonButton51 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonButton52 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonButton53 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonButton54 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonButton55 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonButton56 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonButton57 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonButton58 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonButton59 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonMenu60 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents RibbonMenu61 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents RibbonMenu62 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents RibbonButton63 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonButton64 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonMenu65 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents RibbonButton66 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonButton67 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonMenu68 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents RibbonButton69 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonButton70 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonButton71 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonButton72 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonButton73 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonButton74 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonButton75 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonButton76 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonMenu77 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents RibbonMenu78 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents RibbonButton79 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonButton80 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonButton81 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonButton82 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonMenu83 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents RibbonButton84 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonButton85 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonButton86 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonButton87 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonMenu88 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents RibbonButton89 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonButton90 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonButton91 As DevExpress.XtraBars.BarButtonItem
End Class
