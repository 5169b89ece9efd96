Namespace Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xCNC300010
    Inherits eBookGeneralRibbonForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xCNC300010))
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem1 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipTitleItem2 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip2 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem3 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem2 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipTitleItem4 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip3 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem5 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem3 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipTitleItem6 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim SuperToolTip4 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem7 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem4 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim ToolTipTitleItem8 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Me.wizardControl = New DevExpress.XtraWizard.WizardControl()
        Me.welcomeWizardPage = New DevExpress.XtraWizard.WelcomeWizardPage()
        Me.initializeWizardPage = New DevExpress.XtraWizard.WizardPage()
        Me.layoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.txtName = New DevExpress.XtraEditors.TextEdit()
        Me.txtPassword = New DevExpress.XtraEditors.TextEdit()
        Me.txtUser = New DevExpress.XtraEditors.TextEdit()
        Me.txtServer = New DevExpress.XtraEditors.TextEdit()
        Me.layoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.layoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.emptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.layoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.layoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.layoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.emptySpaceItem2 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.emptySpaceItem3 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.completionWizardPage1 = New DevExpress.XtraWizard.CompletionWizardPage()
        Me.chkOpenProjects = New DevExpress.XtraEditors.CheckEdit()
        Me.wizardPage2 = New DevExpress.XtraWizard.WizardPage()
        Me.layoutControl2 = New DevExpress.XtraLayout.LayoutControl()
        Me.XtraCreateSuperUserUserControl = New DORVOVIK.Controls.BasicCreateSuperUserUserControl()
        Me.layoutControlGroup2 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.emptySpaceItem7 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.layoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.emptySpaceItem6 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.wizardPage1 = New DevExpress.XtraWizard.WizardPage()
        Me.migrateProjectsXtraUserControl = New Chk_NET.Controls.MigrateProjectsXtraUserControl()
        Me.wizardPage3 = New DevExpress.XtraWizard.WizardPage()
        Me.layoutControl3 = New DevExpress.XtraLayout.LayoutControl()
        Me.btnUpdate = New DevExpress.XtraEditors.SimpleButton()
        Me.updateProductsXtraUserControl = New Chk_NET.Controls.UpdateProductsXtraUserControl()
        Me.layoutControlGroup3 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.layoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.layoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.emptySpaceItem8 = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ClientPanel.SuspendLayout()
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.wizardControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.wizardControl.SuspendLayout()
        Me.initializeWizardPage.SuspendLayout()
        CType(Me.layoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.layoutControl1.SuspendLayout()
        CType(Me.txtName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPassword.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUser.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtServer.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.layoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.layoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.emptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.layoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.layoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.layoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.emptySpaceItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.emptySpaceItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.completionWizardPage1.SuspendLayout()
        CType(Me.chkOpenProjects.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.wizardPage2.SuspendLayout()
        CType(Me.layoutControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.layoutControl2.SuspendLayout()
        CType(Me.layoutControlGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.emptySpaceItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.layoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.emptySpaceItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.wizardPage1.SuspendLayout()
        Me.wizardPage3.SuspendLayout()
        CType(Me.layoutControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.layoutControl3.SuspendLayout()
        CType(Me.layoutControlGroup3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.layoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.layoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.emptySpaceItem8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Size = New System.Drawing.Size(788, 49)
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.wizardControl)
        Me.ClientPanel.Size = New System.Drawing.Size(788, 499)
        '
        'GeneralSmallImageCollection
        '
        Me.GeneralSmallImageCollection.ImageStream = CType(resources.GetObject("GeneralSmallImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.GeneralSmallImageCollection.Images.SetKeyName(0, "")
        Me.GeneralSmallImageCollection.Images.SetKeyName(1, "")
        Me.GeneralSmallImageCollection.Images.SetKeyName(2, "")
        Me.GeneralSmallImageCollection.Images.SetKeyName(3, "")
        Me.GeneralSmallImageCollection.Images.SetKeyName(4, "")
        '
        'wizardControl
        '
        Me.wizardControl.Controls.Add(Me.welcomeWizardPage)
        Me.wizardControl.Controls.Add(Me.initializeWizardPage)
        Me.wizardControl.Controls.Add(Me.completionWizardPage1)
        Me.wizardControl.Controls.Add(Me.wizardPage2)
        Me.wizardControl.Controls.Add(Me.wizardPage1)
        Me.wizardControl.Controls.Add(Me.wizardPage3)
        Me.wizardControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wizardControl.Image = My.Resources.WizardSideImage
        Me.wizardControl.ImageWidth = 150
        Me.wizardControl.Location = New System.Drawing.Point(0, 0)
        Me.wizardControl.Name = "wizardControl"
        Me.wizardControl.Pages.AddRange(New DevExpress.XtraWizard.BaseWizardPage() {Me.welcomeWizardPage, Me.initializeWizardPage, Me.wizardPage2, Me.wizardPage1, Me.wizardPage3, Me.completionWizardPage1})
        Me.wizardControl.ShowHeaderImage = True
        Me.wizardControl.Size = New System.Drawing.Size(788, 499)
        Me.wizardControl.Text = ""
        Me.wizardControl.TitleImage = My.Resources.WizardTitleImage
        Me.wizardControl.UseCancelButton = False
        '
        'welcomeWizardPage
        '
        Me.welcomeWizardPage.IntroductionText = ""
        Me.welcomeWizardPage.Name = "welcomeWizardPage"
        Me.welcomeWizardPage.Size = New System.Drawing.Size(606, 366)
        '
        'initializeWizardPage
        '
        Me.initializeWizardPage.AllowBack = False
        Me.initializeWizardPage.AllowCancel = False
        Me.initializeWizardPage.Controls.Add(Me.layoutControl1)
        Me.initializeWizardPage.DescriptionText = ""
        Me.initializeWizardPage.Name = "initializeWizardPage"
        Me.initializeWizardPage.Size = New System.Drawing.Size(756, 354)
        Me.initializeWizardPage.Text = ""
        '
        'layoutControl1
        '
        Me.layoutControl1.Controls.Add(Me.txtName)
        Me.layoutControl1.Controls.Add(Me.txtPassword)
        Me.layoutControl1.Controls.Add(Me.txtUser)
        Me.layoutControl1.Controls.Add(Me.txtServer)
        Me.layoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.layoutControl1.Location = New System.Drawing.Point(0, 0)
        Me.layoutControl1.Name = "layoutControl1"
        Me.layoutControl1.Root = Me.layoutControlGroup1
        Me.layoutControl1.Size = New System.Drawing.Size(756, 354)
        Me.layoutControl1.TabIndex = 0
        Me.layoutControl1.Text = "layoutControl1"
        '
        'txtName
        '
        Me.txtName.EditValue = ""
        Me.txtName.Location = New System.Drawing.Point(183, 74)
        Me.txtName.MenuManager = Me.RibbonControl
        Me.txtName.Name = "txtName"
        Me.txtName.Properties.ReadOnly = True
        Me.txtName.Size = New System.Drawing.Size(461, 20)
        Me.txtName.StyleController = Me.layoutControl1
        ToolTipTitleItem1.Text = ""
        ToolTipItem1.LeftIndent = 6
        ToolTipItem1.Text = ""
        ToolTipTitleItem2.LeftIndent = 6
        ToolTipTitleItem2.Text = ""
        SuperToolTip1.Items.Add(ToolTipTitleItem1)
        SuperToolTip1.Items.Add(ToolTipItem1)
        SuperToolTip1.Items.Add(ToolTipTitleItem2)
        Me.txtName.SuperTip = SuperToolTip1
        Me.txtName.TabIndex = 7
        '
        'txtPassword
        '
        Me.txtPassword.EditValue = String.Empty
        Me.txtPassword.Location = New System.Drawing.Point(183, 50)
        Me.txtPassword.MenuManager = Me.RibbonControl
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.Properties.PasswordChar = "*"c
        Me.txtPassword.Size = New System.Drawing.Size(461, 20)
        Me.txtPassword.StyleController = Me.layoutControl1
        ToolTipTitleItem3.Text = ""
        ToolTipItem2.LeftIndent = 6
        ToolTipItem2.Text = ""
        ToolTipTitleItem4.LeftIndent = 6
        ToolTipTitleItem4.Text = ""
        SuperToolTip2.Items.Add(ToolTipTitleItem3)
        SuperToolTip2.Items.Add(ToolTipItem2)
        SuperToolTip2.Items.Add(ToolTipTitleItem4)
        Me.txtPassword.SuperTip = SuperToolTip2
        Me.txtPassword.TabIndex = 6
        '
        'txtUser
        '
        Me.txtUser.EditValue = String.Empty
        Me.txtUser.Location = New System.Drawing.Point(183, 26)
        Me.txtUser.MenuManager = Me.RibbonControl
        Me.txtUser.Name = "txtUser"
        Me.txtUser.Size = New System.Drawing.Size(461, 20)
        Me.txtUser.StyleController = Me.layoutControl1
        ToolTipTitleItem5.Text = ""
        ToolTipItem3.LeftIndent = 6
        ToolTipItem3.Text = ""
        ToolTipTitleItem6.LeftIndent = 6
        ToolTipTitleItem6.Text = ""
        SuperToolTip3.Items.Add(ToolTipTitleItem5)
        SuperToolTip3.Items.Add(ToolTipItem3)
        SuperToolTip3.Items.Add(ToolTipTitleItem6)
        Me.txtUser.SuperTip = SuperToolTip3
        Me.txtUser.TabIndex = 5
        '
        'txtServer
        '
        Me.txtServer.EditValue = ""
        Me.txtServer.Location = New System.Drawing.Point(183, 2)
        Me.txtServer.MenuManager = Me.RibbonControl
        Me.txtServer.Name = "txtServer"
        Me.txtServer.Size = New System.Drawing.Size(461, 20)
        Me.txtServer.StyleController = Me.layoutControl1
        ToolTipTitleItem7.Text = ""
        ToolTipItem4.LeftIndent = 6
        ToolTipItem4.Text = ""
        ToolTipTitleItem8.LeftIndent = 6
        ToolTipTitleItem8.Text = ""
        SuperToolTip4.Items.Add(ToolTipTitleItem7)
        SuperToolTip4.Items.Add(ToolTipItem4)
        SuperToolTip4.Items.Add(ToolTipTitleItem8)
        Me.txtServer.SuperTip = SuperToolTip4
        Me.txtServer.TabIndex = 4
        '
        'layoutControlGroup1
        '
        Me.layoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.layoutControlGroup1.GroupBordersVisible = False
        Me.layoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.layoutControlItem1, Me.emptySpaceItem1, Me.layoutControlItem2, Me.layoutControlItem3, Me.layoutControlItem4, Me.emptySpaceItem2, Me.emptySpaceItem3})
        Me.layoutControlGroup1.Name = "layoutControlGroup1"
        Me.layoutControlGroup1.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 0, 0)
        Me.layoutControlGroup1.Size = New System.Drawing.Size(756, 354)
        Me.layoutControlGroup1.TextVisible = False
        '
        'layoutControlItem1
        '
        Me.layoutControlItem1.AppearanceItemCaption.Font = New System.Drawing.Font("", 8.25!, System.Drawing.FontStyle.Bold)
        Me.layoutControlItem1.AppearanceItemCaption.ForeColor = System.Drawing.Color.Red
        Me.layoutControlItem1.AppearanceItemCaption.Options.UseFont = True
        Me.layoutControlItem1.AppearanceItemCaption.Options.UseForeColor = True
        Me.layoutControlItem1.Control = Me.txtServer
        Me.layoutControlItem1.Location = New System.Drawing.Point(100, 0)
        Me.layoutControlItem1.Name = "layoutControlItem1"
        Me.layoutControlItem1.Size = New System.Drawing.Size(536, 24)
        Me.layoutControlItem1.Text = ""
        Me.layoutControlItem1.TextSize = New System.Drawing.Size(68, 13)
        '
        'emptySpaceItem1
        '
        Me.emptySpaceItem1.AllowHotTrack = False
        Me.emptySpaceItem1.Location = New System.Drawing.Point(100, 96)
        Me.emptySpaceItem1.Name = "emptySpaceItem1"
        Me.emptySpaceItem1.Size = New System.Drawing.Size(536, 258)
        Me.emptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
        '
        'layoutControlItem2
        '
        Me.layoutControlItem2.AppearanceItemCaption.Font = New System.Drawing.Font("", 8.25!, System.Drawing.FontStyle.Bold)
        Me.layoutControlItem2.AppearanceItemCaption.ForeColor = System.Drawing.Color.Red
        Me.layoutControlItem2.AppearanceItemCaption.Options.UseFont = True
        Me.layoutControlItem2.AppearanceItemCaption.Options.UseForeColor = True
        Me.layoutControlItem2.Control = Me.txtUser
        Me.layoutControlItem2.Location = New System.Drawing.Point(100, 24)
        Me.layoutControlItem2.Name = "layoutControlItem2"
        Me.layoutControlItem2.Size = New System.Drawing.Size(536, 24)
        Me.layoutControlItem2.Text = ""
        Me.layoutControlItem2.TextSize = New System.Drawing.Size(68, 13)
        '
        'layoutControlItem3
        '
        Me.layoutControlItem3.AppearanceItemCaption.Font = New System.Drawing.Font("", 8.25!, System.Drawing.FontStyle.Bold)
        Me.layoutControlItem3.AppearanceItemCaption.ForeColor = System.Drawing.Color.Red
        Me.layoutControlItem3.AppearanceItemCaption.Options.UseFont = True
        Me.layoutControlItem3.AppearanceItemCaption.Options.UseForeColor = True
        Me.layoutControlItem3.Control = Me.txtPassword
        Me.layoutControlItem3.Location = New System.Drawing.Point(100, 48)
        Me.layoutControlItem3.Name = "layoutControlItem3"
        Me.layoutControlItem3.Size = New System.Drawing.Size(536, 24)
        Me.layoutControlItem3.Text = ""
        Me.layoutControlItem3.TextSize = New System.Drawing.Size(68, 13)
        '
        'layoutControlItem4
        '
        Me.layoutControlItem4.Control = Me.txtName
        Me.layoutControlItem4.Location = New System.Drawing.Point(100, 72)
        Me.layoutControlItem4.Name = "layoutControlItem4"
        Me.layoutControlItem4.Size = New System.Drawing.Size(536, 24)
        Me.layoutControlItem4.Text = ""
        Me.layoutControlItem4.TextSize = New System.Drawing.Size(68, 13)
        '
        'emptySpaceItem2
        '
        Me.emptySpaceItem2.AllowHotTrack = False
        Me.emptySpaceItem2.Location = New System.Drawing.Point(0, 0)
        Me.emptySpaceItem2.MaxSize = New System.Drawing.Size(100, 147)
        Me.emptySpaceItem2.MinSize = New System.Drawing.Size(100, 147)
        Me.emptySpaceItem2.Name = "emptySpaceItem2"
        Me.emptySpaceItem2.Size = New System.Drawing.Size(100, 354)
        Me.emptySpaceItem2.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.emptySpaceItem2.TextSize = New System.Drawing.Size(0, 0)
        '
        'emptySpaceItem3
        '
        Me.emptySpaceItem3.AllowHotTrack = False
        Me.emptySpaceItem3.Location = New System.Drawing.Point(636, 0)
        Me.emptySpaceItem3.MaxSize = New System.Drawing.Size(100, 147)
        Me.emptySpaceItem3.MinSize = New System.Drawing.Size(100, 147)
        Me.emptySpaceItem3.Name = "emptySpaceItem3"
        Me.emptySpaceItem3.Size = New System.Drawing.Size(100, 354)
        Me.emptySpaceItem3.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.emptySpaceItem3.TextSize = New System.Drawing.Size(0, 0)
        '
        'completionWizardPage1
        '
        Me.completionWizardPage1.AllowBack = False
        Me.completionWizardPage1.AllowCancel = False
        Me.completionWizardPage1.Controls.Add(Me.chkOpenProjects)
        Me.completionWizardPage1.FinishText = ""
        Me.completionWizardPage1.Name = "completionWizardPage1"
        Me.completionWizardPage1.Size = New System.Drawing.Size(606, 366)
        '
        'chkOpenProjects
        '
        Me.chkOpenProjects.EditValue = True
        Me.chkOpenProjects.Location = New System.Drawing.Point(20, 307)
        Me.chkOpenProjects.MenuManager = Me.RibbonControl
        Me.chkOpenProjects.Name = "chkOpenProjects"
        Me.chkOpenProjects.Properties.Caption = ""
        Me.chkOpenProjects.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.[Default]
        Me.chkOpenProjects.Size = New System.Drawing.Size(190, 19)
        Me.chkOpenProjects.TabIndex = 0
        '
        'wizardPage2
        '
        Me.wizardPage2.AllowBack = False
        Me.wizardPage2.AllowCancel = False
        Me.wizardPage2.Controls.Add(Me.layoutControl2)
        Me.wizardPage2.DescriptionText = ""
        Me.wizardPage2.Name = "wizardPage2"
        Me.wizardPage2.Size = New System.Drawing.Size(756, 354)
        Me.wizardPage2.Text = ""
        '
        'layoutControl2
        '
        Me.layoutControl2.Controls.Add(Me.XtraCreateSuperUserUserControl)
        Me.layoutControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.layoutControl2.Location = New System.Drawing.Point(0, 0)
        Me.layoutControl2.Name = "layoutControl2"
        Me.layoutControl2.Root = Me.layoutControlGroup2
        Me.layoutControl2.Size = New System.Drawing.Size(756, 354)
        Me.layoutControl2.TabIndex = 0
        Me.layoutControl2.Text = "layoutControl2"
        '
        'XtraCreateSuperUserUserControl
        '
        Me.XtraCreateSuperUserUserControl.Cursor = System.Windows.Forms.Cursors.Default
        Me.XtraCreateSuperUserUserControl.License = Nothing
        Me.XtraCreateSuperUserUserControl.Location = New System.Drawing.Point(222, 2)
        Me.XtraCreateSuperUserUserControl.Margin = New System.Windows.Forms.Padding(0)
        Me.XtraCreateSuperUserUserControl.MaximumSize = New System.Drawing.Size(350, 180)
        Me.XtraCreateSuperUserUserControl.Name = "XtraCreateSuperUserUserControl"
        Me.XtraCreateSuperUserUserControl.Size = New System.Drawing.Size(306, 180)
        Me.XtraCreateSuperUserUserControl.TabIndex = 4
        '
        'layoutControlGroup2
        '
        Me.layoutControlGroup2.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.layoutControlGroup2.GroupBordersVisible = False
        Me.layoutControlGroup2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.emptySpaceItem7, Me.layoutControlItem5, Me.emptySpaceItem6})
        Me.layoutControlGroup2.Name = "layoutControlGroup2"
        Me.layoutControlGroup2.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 0, 0)
        Me.layoutControlGroup2.Size = New System.Drawing.Size(756, 354)
        Me.layoutControlGroup2.TextVisible = False
        '
        'emptySpaceItem7
        '
        Me.emptySpaceItem7.AllowHotTrack = False
        Me.emptySpaceItem7.Location = New System.Drawing.Point(520, 0)
        Me.emptySpaceItem7.MaxSize = New System.Drawing.Size(210, 214)
        Me.emptySpaceItem7.MinSize = New System.Drawing.Size(90, 214)
        Me.emptySpaceItem7.Name = "emptySpaceItem7"
        Me.emptySpaceItem7.Size = New System.Drawing.Size(216, 354)
        Me.emptySpaceItem7.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.emptySpaceItem7.TextSize = New System.Drawing.Size(0, 0)
        '
        'layoutControlItem5
        '
        Me.layoutControlItem5.Control = Me.XtraCreateSuperUserUserControl
        Me.layoutControlItem5.Location = New System.Drawing.Point(210, 0)
        Me.layoutControlItem5.MaxSize = New System.Drawing.Size(310, 214)
        Me.layoutControlItem5.MinSize = New System.Drawing.Size(310, 214)
        Me.layoutControlItem5.Name = "layoutControlItem5"
        Me.layoutControlItem5.Size = New System.Drawing.Size(310, 354)
        Me.layoutControlItem5.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.layoutControlItem5.TextSize = New System.Drawing.Size(0, 0)
        Me.layoutControlItem5.TextVisible = False
        '
        'emptySpaceItem6
        '
        Me.emptySpaceItem6.AllowHotTrack = False
        Me.emptySpaceItem6.Location = New System.Drawing.Point(0, 0)
        Me.emptySpaceItem6.MaxSize = New System.Drawing.Size(210, 214)
        Me.emptySpaceItem6.MinSize = New System.Drawing.Size(90, 214)
        Me.emptySpaceItem6.Name = "emptySpaceItem6"
        Me.emptySpaceItem6.Size = New System.Drawing.Size(210, 354)
        Me.emptySpaceItem6.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.emptySpaceItem6.TextSize = New System.Drawing.Size(0, 0)
        '
        'wizardPage1
        '
        Me.wizardPage1.AllowBack = False
        Me.wizardPage1.AllowCancel = False
        Me.wizardPage1.Controls.Add(Me.migrateProjectsXtraUserControl)
        Me.wizardPage1.DescriptionText = ""
        Me.wizardPage1.Name = "wizardPage1"
        Me.wizardPage1.Size = New System.Drawing.Size(756, 354)
        Me.wizardPage1.Text = ""
        '
        'migrateProjectsXtraUserControl
        '
        Me.migrateProjectsXtraUserControl.Complete = False
        Me.migrateProjectsXtraUserControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.migrateProjectsXtraUserControl.LicenseInfo = Nothing
        Me.migrateProjectsXtraUserControl.LicenseServiceProxy = Nothing
        Me.migrateProjectsXtraUserControl.Location = New System.Drawing.Point(0, 0)
        Me.migrateProjectsXtraUserControl.Name = "migrateProjectsXtraUserControl"
        Me.migrateProjectsXtraUserControl.Size = New System.Drawing.Size(756, 354)
        Me.migrateProjectsXtraUserControl.TabIndex = 0
        '
        'wizardPage3
        '
        Me.wizardPage3.Controls.Add(Me.layoutControl3)
        Me.wizardPage3.Name = "wizardPage3"
        Me.wizardPage3.Size = New System.Drawing.Size(756, 354)
        '
        'layoutControl3
        '
        Me.layoutControl3.Controls.Add(Me.btnUpdate)
        Me.layoutControl3.Controls.Add(Me.updateProductsXtraUserControl)
        Me.layoutControl3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.layoutControl3.Location = New System.Drawing.Point(0, 0)
        Me.layoutControl3.Name = "layoutControl3"
        Me.layoutControl3.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Drawing.Rectangle(104, 224, 650, 400)
        Me.layoutControl3.Root = Me.layoutControlGroup3
        Me.layoutControl3.Size = New System.Drawing.Size(756, 354)
        Me.layoutControl3.TabIndex = 2
        Me.layoutControl3.Text = "layoutControl3"
        '
        'btnUpdate
        '
        Me.btnUpdate.Location = New System.Drawing.Point(634, 320)
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.Size = New System.Drawing.Size(110, 22)
        Me.btnUpdate.StyleController = Me.layoutControl3
        Me.btnUpdate.TabIndex = 1
        Me.btnUpdate.Text = ""
        '
        'updateProductsXtraUserControl
        '
        Me.updateProductsXtraUserControl.Location = New System.Drawing.Point(12, 12)
        Me.updateProductsXtraUserControl.Name = "updateProductsXtraUserControl"
        Me.updateProductsXtraUserControl.Size = New System.Drawing.Size(732, 304)
        Me.updateProductsXtraUserControl.TabIndex = 0
        '
        'layoutControlGroup3
        '
        Me.layoutControlGroup3.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.layoutControlGroup3.GroupBordersVisible = False
        Me.layoutControlGroup3.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.layoutControlItem6, Me.layoutControlItem7, Me.emptySpaceItem8})
        Me.layoutControlGroup3.Name = "layoutControlGroup3"
        Me.layoutControlGroup3.Size = New System.Drawing.Size(756, 354)
        Me.layoutControlGroup3.TextVisible = False
        '
        'layoutControlItem6
        '
        Me.layoutControlItem6.Control = Me.updateProductsXtraUserControl
        Me.layoutControlItem6.Location = New System.Drawing.Point(0, 0)
        Me.layoutControlItem6.Name = "layoutControlItem6"
        Me.layoutControlItem6.Size = New System.Drawing.Size(736, 308)
        Me.layoutControlItem6.TextSize = New System.Drawing.Size(0, 0)
        Me.layoutControlItem6.TextVisible = False
        '
        'layoutControlItem7
        '
        Me.layoutControlItem7.Control = Me.btnUpdate
        Me.layoutControlItem7.Location = New System.Drawing.Point(622, 308)
        Me.layoutControlItem7.Name = "layoutControlItem7"
        Me.layoutControlItem7.Size = New System.Drawing.Size(114, 26)
        Me.layoutControlItem7.TextSize = New System.Drawing.Size(0, 0)
        Me.layoutControlItem7.TextVisible = False
        '
        'emptySpaceItem8
        '
        Me.emptySpaceItem8.AllowHotTrack = False
        Me.emptySpaceItem8.Location = New System.Drawing.Point(0, 308)
        Me.emptySpaceItem8.Name = "emptySpaceItem8"
        Me.emptySpaceItem8.Size = New System.Drawing.Size(622, 26)
        Me.emptySpaceItem8.TextSize = New System.Drawing.Size(0, 0)
        '
        'xCNC300010
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(788, 579)
        Me.DescripcionFormulario = ""
        Me.FechaCreacionFormulario = New Date(2020, 1, 7, 12, 40, 48, 0)
        Me.KeyPreview = True
        Me.Name = "xCNC300010"
        Me.ProgramadorAutor = ""
        Me.Text = ""
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ClientPanel.ResumeLayout(False)
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.wizardControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.wizardControl.ResumeLayout(False)
        Me.initializeWizardPage.ResumeLayout(False)
        CType(Me.layoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.layoutControl1.ResumeLayout(False)
        CType(Me.txtName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPassword.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUser.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtServer.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.layoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.layoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.emptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.layoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.layoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.layoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.emptySpaceItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.emptySpaceItem3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.completionWizardPage1.ResumeLayout(False)
        CType(Me.chkOpenProjects.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.wizardPage2.ResumeLayout(False)
        CType(Me.layoutControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.layoutControl2.ResumeLayout(False)
        CType(Me.layoutControlGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.emptySpaceItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.layoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.emptySpaceItem6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.wizardPage1.ResumeLayout(False)
        Me.wizardPage3.ResumeLayout(False)
        CType(Me.layoutControl3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.layoutControl3.ResumeLayout(False)
        CType(Me.layoutControlGroup3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.layoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.layoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.emptySpaceItem8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    'Wizard
    Friend WithEvents wizardControl As DevExpress.XtraWizard.WizardControl
    Friend WithEvents welcomeWizardPage As DevExpress.XtraWizard.WelcomeWizardPage
    Friend WithEvents initializeWizardPage As DevExpress.XtraWizard.WizardPage
    Friend WithEvents layoutControl1 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtPassword As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtUser As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtServer As DevExpress.XtraEditors.TextEdit
    Friend WithEvents layoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents layoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents emptySpaceItem1 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents layoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents layoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents layoutControlItem4 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents completionWizardPage1 As DevExpress.XtraWizard.CompletionWizardPage

    Friend WithEvents wizardPage2 As DevExpress.XtraWizard.WizardPage

    Friend WithEvents layoutControl2 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents layoutControlGroup2 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents emptySpaceItem2 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents emptySpaceItem3 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents chkOpenProjects As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents XtraCreateSuperUserUserControl As DORVOVIK.Controls.BasicCreateSuperUserUserControl
    Friend WithEvents emptySpaceItem6 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents emptySpaceItem7 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents layoutControlItem5 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents wizardPage1 As DevExpress.XtraWizard.WizardPage
    Friend WithEvents migrateProjectsXtraUserControl As Chk_NET.Controls.MigrateProjectsXtraUserControl
    Friend WithEvents wizardPage3 As DevExpress.XtraWizard.WizardPage
    Friend WithEvents updateProductsXtraUserControl As Chk_NET.Controls.UpdateProductsXtraUserControl
    Friend WithEvents layoutControl3 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents btnUpdate As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents layoutControlGroup3 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents layoutControlItem6 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents layoutControlItem7 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents emptySpaceItem8 As DevExpress.XtraLayout.EmptySpaceItem
End Class
End Namespace
