Namespace Forms
    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
    Partial Class xCNC270010

        Private components As System.ComponentModel.IContainer
        Friend WithEvents wzd As DevExpress.XtraWizard.WizardControl
        Friend WithEvents wzpWelcome As DevExpress.XtraWizard.WelcomeWizardPage
        Friend WithEvents wzpProcess As DevExpress.XtraWizard.WizardPage
        Friend WithEvents gvsisprocess As DevExpress.XtraGrid.GridControl
        Friend WithEvents gvProcess As DevExpress.XtraGrid.Views.Grid.GridView
        Friend WithEvents wzpComplete As DevExpress.XtraWizard.CompletionWizardPage
        Friend WithEvents colStep As DevExpress.XtraGrid.Columns.GridColumn
        Friend WithEvents colDescription As DevExpress.XtraGrid.Columns.GridColumn
        Friend WithEvents colStatus As DevExpress.XtraGrid.Columns.GridColumn
        Friend WithEvents colProgress As DevExpress.XtraGrid.Columns.GridColumn
        Friend WithEvents colMessage As DevExpress.XtraGrid.Columns.GridColumn
        Friend WithEvents repPicStatus As DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
        Friend WithEvents repProgress As DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
        Private WithEvents imgStatus As DevExpress.Utils.ImageCollection
        Friend WithEvents lblWelcome As DevExpress.XtraEditors.LabelControl
        Friend WithEvents lblCompleteWizardInfo As DevExpress.XtraEditors.LabelControl
        Friend WithEvents wzprerrequirements As DevExpress.XtraWizard.WizardPage
        Friend WithEvents gvsistarget As DevExpress.XtraGrid.GridControl
        Friend WithEvents gvTarget As DevExpress.XtraGrid.Views.Grid.GridView
        Friend WithEvents btnCheck As DevExpress.XtraEditors.SimpleButton
        Friend WithEvents colVerifyStep As DevExpress.XtraGrid.Columns.GridColumn
        Friend WithEvents colVerifyDescription As DevExpress.XtraGrid.Columns.GridColumn
        Friend WithEvents colVerifyStatus As DevExpress.XtraGrid.Columns.GridColumn
        Friend WithEvents colVerifyMessage As DevExpress.XtraGrid.Columns.GridColumn
        Friend WithEvents repPicVerifyStatus As DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
        Friend WithEvents scrollComplete As DevExpress.XtraEditors.XtraScrollableControl
        Friend WithEvents DoBackup As DevExpress.XtraEditors.CheckEdit

        <System.Diagnostics.DebuggerStepThrough()>
        Private Sub InitializeComponent()
            Me.components = New System.ComponentModel.Container()
            Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xCNC270010))
            Me.wzd = New DevExpress.XtraWizard.WizardControl()
            Me.wzpWelcome = New DevExpress.XtraWizard.WelcomeWizardPage()
            Me.DoBackup = New DevExpress.XtraEditors.CheckEdit()
            Me.lblWelcome = New DevExpress.XtraEditors.LabelControl()
            Me.wzpProcess = New DevExpress.XtraWizard.WizardPage()
            Me.gvsisprocess = New DevExpress.XtraGrid.GridControl()
            Me.gvProcess = New DevExpress.XtraGrid.Views.Grid.GridView()
            Me.colStep = New DevExpress.XtraGrid.Columns.GridColumn()
            Me.colDescription = New DevExpress.XtraGrid.Columns.GridColumn()
            Me.colStatus = New DevExpress.XtraGrid.Columns.GridColumn()
            Me.repPicStatus = New DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit()
            Me.colProgress = New DevExpress.XtraGrid.Columns.GridColumn()
            Me.repProgress = New DevExpress.XtraEditors.Repository.RepositoryItemProgressBar()
            Me.colMessage = New DevExpress.XtraGrid.Columns.GridColumn()
            Me.wzpComplete = New DevExpress.XtraWizard.CompletionWizardPage()
            Me.scrollComplete = New DevExpress.XtraEditors.XtraScrollableControl()
            Me.lblCompleteWizardInfo = New DevExpress.XtraEditors.LabelControl()
            Me.wzprerrequirements = New DevExpress.XtraWizard.WizardPage()
            Me.btnCheck = New DevExpress.XtraEditors.SimpleButton()
            Me.gvsistarget = New DevExpress.XtraGrid.GridControl()
            Me.gvTarget = New DevExpress.XtraGrid.Views.Grid.GridView()
            Me.colVerifyStep = New DevExpress.XtraGrid.Columns.GridColumn()
            Me.colVerifyDescription = New DevExpress.XtraGrid.Columns.GridColumn()
            Me.colVerifyStatus = New DevExpress.XtraGrid.Columns.GridColumn()
            Me.repPicVerifyStatus = New DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit()
            Me.colVerifyMessage = New DevExpress.XtraGrid.Columns.GridColumn()
            Me.imgStatus = New DevExpress.Utils.ImageCollection(Me.components)
            CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.ClientPanel.SuspendLayout()
            CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.wzd, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.wzd.SuspendLayout()
            Me.wzpWelcome.SuspendLayout()
            CType(Me.DoBackup.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.wzpProcess.SuspendLayout()
            CType(Me.gvsisprocess, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.gvProcess, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.repPicStatus, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.repProgress, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.wzpComplete.SuspendLayout()
            Me.scrollComplete.SuspendLayout()
            Me.wzprerrequirements.SuspendLayout()
            CType(Me.gvsistarget, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.gvTarget, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.repPicVerifyStatus, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.imgStatus, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.SuspendLayout()
            '
            'RibbonControl
            '
            Me.RibbonControl.ApplicationButtonImageOptions.Image = CType(resources.GetObject("RibbonControl.ApplicationButtonImageOptions.Image"), System.Drawing.Image)
            Me.RibbonControl.ExpandCollapseItem.Id = 0
            Me.RibbonControl.SearchEditItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
            Me.RibbonControl.SearchEditItem.EditWidth = 150
            Me.RibbonControl.SearchEditItem.Id = -5000
            Me.RibbonControl.SearchEditItem.ImageOptions.AllowGlyphSkinning = DevExpress.Utils.DefaultBoolean.[True]
            Me.RibbonControl.Size = New System.Drawing.Size(634, 58)
            Me.RibbonControl.Toolbar.ShowCustomizeItem = False
            '
            'ClientPanel
            '
            Me.ClientPanel.Controls.Add(Me.wzd)
            Me.ClientPanel.Size = New System.Drawing.Size(634, 397)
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
            'wzd
            '
            Me.wzd.Controls.Add(Me.wzpWelcome)
            Me.wzd.Controls.Add(Me.wzpProcess)
            Me.wzd.Controls.Add(Me.wzpComplete)
            Me.wzd.Controls.Add(Me.wzprerrequirements)
            Me.wzd.Dock = System.Windows.Forms.DockStyle.Fill
            Me.wzd.Name = "wzd"
            Me.wzd.Pages.AddRange(New DevExpress.XtraWizard.BaseWizardPage() {Me.wzpWelcome, Me.wzprerrequirements, Me.wzpProcess, Me.wzpComplete})
            Me.wzd.Size = New System.Drawing.Size(634, 397)
            Me.wzd.Text = ""
            Me.wzd.UseCancelButton = False
            Me.wzd.WizardStyle = DevExpress.XtraWizard.WizardStyle.WizardAero
            '
            'wzpWelcome
            '
            Me.wzpWelcome.Controls.Add(Me.DoBackup)
            Me.wzpWelcome.Controls.Add(Me.lblWelcome)
            Me.wzpWelcome.Name = "wzpWelcome"
            Me.wzpWelcome.Size = New System.Drawing.Size(574, 230)
            Me.wzpWelcome.Text = ""
            '
            'DoBackup
            '
            Me.DoBackup.Location = New System.Drawing.Point(3, 207)
            Me.DoBackup.MenuManager = Me.RibbonControl
            Me.DoBackup.Name = "DoBackup"
            Me.DoBackup.Properties.Caption = ""
            Me.DoBackup.Size = New System.Drawing.Size(255, 20)
            Me.DoBackup.TabIndex = 4
            '
            'lblWelcome
            '
            Me.lblWelcome.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
            Me.lblWelcome.LineLocation = DevExpress.XtraEditors.LineLocation.Bottom
            Me.lblWelcome.LineStyle = System.Drawing.Drawing2D.DashStyle.Custom
            Me.lblWelcome.LineVisible = True
            Me.lblWelcome.Location = New System.Drawing.Point(0, 3)
            Me.lblWelcome.Name = "lblWelcome"
            Me.lblWelcome.Size = New System.Drawing.Size(489, 26)
            Me.lblWelcome.TabIndex = 0
            Me.lblWelcome.Text = ""
            '
            'wzpProcess
            '
            Me.wzpProcess.AllowBack = False
            Me.wzpProcess.Controls.Add(Me.gvsisprocess)
            Me.wzpProcess.Name = "wzpProcess"
            Me.wzpProcess.Size = New System.Drawing.Size(574, 230)
            Me.wzpProcess.Text = ""
            '
            'gvsisprocess
            '
            Me.gvsisprocess.Dock = System.Windows.Forms.DockStyle.Fill
            Me.gvsisprocess.Location = New System.Drawing.Point(0, 0)
            Me.gvsisprocess.MainView = Me.gvProcess
            Me.gvsisprocess.MenuManager = Me.RibbonControl
            Me.gvsisprocess.Name = "gvsisprocess"
            Me.gvsisprocess.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.repPicStatus, Me.repProgress})
            Me.gvsisprocess.Size = New System.Drawing.Size(574, 230)
            Me.gvsisprocess.TabIndex = 0
            Me.gvsisprocess.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvProcess})
            '
            'gvProcess
            '
            Me.gvProcess.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colStep, Me.colDescription, Me.colStatus, Me.colProgress, Me.colMessage})
            Me.gvProcess.GridControl = Me.gvsisprocess
            Me.gvProcess.Name = "gvProcess"
            Me.gvProcess.OptionsView.ShowGroupPanel = False
            '
            'colStep
            '
            Me.colStep.Caption = ""
            Me.colStep.FieldName = My.Resources.StepTypeColumnName
            Me.colStep.Name = "colStep"
            Me.colStep.OptionsColumn.AllowEdit = False
            Me.colStep.OptionsColumn.ReadOnly = True
            Me.colStep.Visible = True
            Me.colStep.VisibleIndex = 0
            Me.colStep.Width = 62
            '
            'colDescription
            '
            Me.colDescription.Caption = ""
            Me.colDescription.FieldName = ""
            Me.colDescription.Name = "colDescription"
            Me.colDescription.OptionsColumn.AllowEdit = False
            Me.colDescription.OptionsColumn.ReadOnly = True
            Me.colDescription.Visible = True
            Me.colDescription.VisibleIndex = 1
            Me.colDescription.Width = 183
            '
            'colStatus
            '
            Me.colStatus.Caption = My.Resources.LStatus
            Me.colStatus.ColumnEdit = Me.repPicStatus
            Me.colStatus.FieldName = My.Resources.LStatus
            Me.colStatus.Name = "colStatus"
            Me.colStatus.OptionsColumn.AllowEdit = False
            Me.colStatus.OptionsColumn.ReadOnly = True
            Me.colStatus.Visible = True
            Me.colStatus.VisibleIndex = 2
            Me.colStatus.Width = 183
            '
            'repPicStatus
            '
            Me.repPicStatus.Name = "repPicStatus"
            '
            'colProgress
            '
            Me.colProgress.Caption = My.Resources.progress
            Me.colProgress.ColumnEdit = Me.repProgress
            Me.colProgress.FieldName = My.Resources.progress
            Me.colProgress.Name = "colProgress"
            Me.colProgress.OptionsColumn.AllowEdit = False
            Me.colProgress.OptionsColumn.ReadOnly = True
            Me.colProgress.Visible = True
            Me.colProgress.VisibleIndex = 3
            Me.colProgress.Width = 183
            '
            'repProgress
            '
            Me.repProgress.Name = "repProgress"
            Me.repProgress.ProgressViewStyle = DevExpress.XtraEditors.Controls.ProgressViewStyle.Broken
            Me.repProgress.ShowTitle = True
            '
            'colMessage
            '
            Me.colMessage.Caption = My.Resources.LMessage
            Me.colMessage.FieldName = My.Resources.LMessage
            Me.colMessage.Name = "colMessage"
            Me.colMessage.OptionsColumn.AllowEdit = False
            Me.colMessage.OptionsColumn.ReadOnly = True
            Me.colMessage.Visible = True
            Me.colMessage.VisibleIndex = 4
            Me.colMessage.Width = 184
            '
            'wzpComplete
            '
            Me.wzpComplete.AllowBack = False
            Me.wzpComplete.Controls.Add(Me.scrollComplete)
            Me.wzpComplete.Name = "wzpComplete"
            Me.wzpComplete.Size = New System.Drawing.Size(574, 230)
            Me.wzpComplete.Text = ""
            '
            'scrollComplete
            '
            Me.scrollComplete.Controls.Add(Me.lblCompleteWizardInfo)
            Me.scrollComplete.Dock = System.Windows.Forms.DockStyle.Fill
            Me.scrollComplete.Location = New System.Drawing.Point(0, 0)
            Me.scrollComplete.Name = "scrollComplete"
            Me.scrollComplete.Size = New System.Drawing.Size(574, 230)
            Me.scrollComplete.TabIndex = 1
            '
            'lblCompleteWizardInfo
            '
            Me.lblCompleteWizardInfo.AllowHtmlString = True
            Me.lblCompleteWizardInfo.Appearance.Options.UseTextOptions = True
            Me.lblCompleteWizardInfo.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
            Me.lblCompleteWizardInfo.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
            Me.lblCompleteWizardInfo.LineLocation = DevExpress.XtraEditors.LineLocation.Bottom
            Me.lblCompleteWizardInfo.LineStyle = System.Drawing.Drawing2D.DashStyle.Custom
            Me.lblCompleteWizardInfo.LineVisible = True
            Me.lblCompleteWizardInfo.Location = New System.Drawing.Point(0, 3)
            Me.lblCompleteWizardInfo.Name = "lblCompleteWizardInfo"
            Me.lblCompleteWizardInfo.Size = New System.Drawing.Size(511, 72)
            Me.lblCompleteWizardInfo.TabIndex = 0
            Me.lblCompleteWizardInfo.Text = resources.GetString("lblCompleteWizardInfo.Text")
            '
            'wzprerrequirements
            '
            Me.wzprerrequirements.Controls.Add(Me.btnCheck)
            Me.wzprerrequirements.Controls.Add(Me.gvsistarget)
            Me.wzprerrequirements.Name = "wzprerrequirements"
            Me.wzprerrequirements.Size = New System.Drawing.Size(574, 230)
            Me.wzprerrequirements.Text = ""
            '
            'btnCheck
            '
            Me.btnCheck.Appearance.Image = My.Resources.Refresh
            Me.btnCheck.Appearance.Options.UseImage = True
            Me.btnCheck.ImageOptions.Image = My.Resources.Refresh
            Me.btnCheck.Location = New System.Drawing.Point(493, 196)
            Me.btnCheck.Name = "btnCheck"
            Me.btnCheck.Size = New System.Drawing.Size(69, 23)
            Me.btnCheck.TabIndex = 1
            Me.btnCheck.Text = ""
            '
            'gvsistarget
            '
            Me.gvsistarget.Location = New System.Drawing.Point(3, 3)
            Me.gvsistarget.MainView = Me.gvTarget
            Me.gvsistarget.MenuManager = Me.RibbonControl
            Me.gvsistarget.Name = "gvsistarget"
            Me.gvsistarget.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.repPicVerifyStatus})
            Me.gvsistarget.Size = New System.Drawing.Size(560, 188)
            Me.gvsistarget.TabIndex = 0
            Me.gvsistarget.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvTarget})
            '
            'gvTarget
            '
            Me.gvTarget.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colVerifyStep, Me.colVerifyDescription, Me.colVerifyStatus, Me.colVerifyMessage})
            Me.gvTarget.GridControl = Me.gvsistarget
            Me.gvTarget.Name = "gvTarget"
            Me.gvTarget.OptionsView.ShowGroupPanel = False
            '
            'colVerifyStep
            '
            Me.colVerifyStep.Caption = ""
            Me.colVerifyStep.FieldName = My.Resources.StepTypeColumnName
            Me.colVerifyStep.Name = "colVerifyStep"
            Me.colVerifyStep.OptionsColumn.AllowEdit = False
            Me.colVerifyStep.OptionsColumn.ReadOnly = True
            Me.colVerifyStep.Visible = True
            Me.colVerifyStep.VisibleIndex = 0
            Me.colVerifyStep.Width = 73
            '
            'colVerifyDescription
            '
            Me.colVerifyDescription.Caption = ""
            Me.colVerifyDescription.FieldName = ""
            Me.colVerifyDescription.Name = "colVerifyDescription"
            Me.colVerifyDescription.OptionsColumn.AllowEdit = False
            Me.colVerifyDescription.OptionsColumn.ReadOnly = True
            Me.colVerifyDescription.Visible = True
            Me.colVerifyDescription.VisibleIndex = 1
            Me.colVerifyDescription.Width = 152
            '
            'colVerifyStatus
            '
            Me.colVerifyStatus.Caption = ""
            Me.colVerifyStatus.ColumnEdit = Me.repPicVerifyStatus
            Me.colVerifyStatus.FieldName = My.Resources.LStatus
            Me.colVerifyStatus.Name = "colVerifyStatus"
            Me.colVerifyStatus.OptionsColumn.AllowEdit = False
            Me.colVerifyStatus.OptionsColumn.ReadOnly = True
            Me.colVerifyStatus.Visible = True
            Me.colVerifyStatus.VisibleIndex = 2
            Me.colVerifyStatus.Width = 67
            '
            'repPicVerifyStatus
            '
            Me.repPicVerifyStatus.Name = "repPicVerifyStatus"
            '
            'colVerifyMessage
            '
            Me.colVerifyMessage.Caption = ""
            Me.colVerifyMessage.FieldName = My.Resources.LMessage
            Me.colVerifyMessage.Name = "colVerifyMessage"
            Me.colVerifyMessage.OptionsColumn.AllowEdit = False
            Me.colVerifyMessage.OptionsColumn.ReadOnly = True
            Me.colVerifyMessage.Visible = True
            Me.colVerifyMessage.VisibleIndex = 3
            Me.colVerifyMessage.Width = 400
            '
            'imgStatus
            '
            Me.imgStatus.ImageStream = CType(resources.GetObject("imgStatus.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
            Me.imgStatus.Images.SetKeyName(0, "")
            Me.imgStatus.Images.SetKeyName(1, "")
            Me.imgStatus.Images.SetKeyName(2, "")
            Me.imgStatus.Images.SetKeyName(3, "")
            '
            'xCNC270010
            '
            Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
            Me.ClientSize = New System.Drawing.Size(634, 479)
            Me.ControlBox = False
            Me.IconOptions.Icon = CType(resources.GetObject("xCNC270010.IconOptions.Icon"), System.Drawing.Icon)
            Me.Name = "xCNC270010"
            Me.Text = ""
            CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
            Me.ClientPanel.ResumeLayout(False)
            CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.wzd, System.ComponentModel.ISupportInitialize).EndInit()
            Me.wzd.ResumeLayout(False)
            Me.wzpWelcome.ResumeLayout(False)
            CType(Me.DoBackup.Properties, System.ComponentModel.ISupportInitialize).EndInit()
            Me.wzpProcess.ResumeLayout(False)
            CType(Me.gvsisprocess, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.gvProcess, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.repPicStatus, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.repProgress, System.ComponentModel.ISupportInitialize).EndInit()
            Me.wzpComplete.ResumeLayout(False)
            Me.scrollComplete.ResumeLayout(False)
            Me.wzprerrequirements.ResumeLayout(False)
            CType(Me.gvsistarget, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.gvTarget, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.repPicVerifyStatus, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.imgStatus, System.ComponentModel.ISupportInitialize).EndInit()
            Me.ResumeLayout(False)
            Me.PerformLayout()

        End Sub
    End Class
End Namespace
