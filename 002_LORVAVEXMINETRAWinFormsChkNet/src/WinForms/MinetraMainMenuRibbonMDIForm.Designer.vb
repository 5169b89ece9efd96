Namespace Global.LORVAVEX.MINETRA.WinForms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MinetraMainMenuRibbonMDIForm
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.RibbonControl = New DevExpress.XtraBars.Ribbon.RibbonControl()
        Me.MainApplicationMenu = New DevExpress.XtraBars.Ribbon.ApplicationMenu(Me.components)
        Me.RibbonStatusBar = New DevExpress.XtraBars.Ribbon.RibbonStatusBar()
        Me.blblForma = New DevExpress.XtraBars.BarStaticItem()
        Me.blblVersion = New DevExpress.XtraBars.BarStaticItem()
        Me.blblUsuario = New DevExpress.XtraBars.BarStaticItem()
        Me.blblProyecto = New DevExpress.XtraBars.BarStaticItem()
        Me.ProgramMessageBarStaticItem = New DevExpress.XtraBars.BarStaticItem()
        Me.MailboxBarStaticItem = New DevExpress.XtraBars.BarStaticItem()
        Me.FlagsBarStaticItem = New DevExpress.XtraBars.BarStaticItem()
        Me.ProgressBarEditItem = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemProgressBar1 = New DevExpress.XtraEditors.Repository.RepositoryItemProgressBar()
        Me.AlertBarStaticItem = New DevExpress.XtraBars.BarStaticItem()
        Me.ActualTimeBarStaticItem = New DevExpress.XtraBars.BarStaticItem()
        Me.LargeImage = New DevExpress.Utils.ImageCollection(Me.components)
        Me.SmallImageStatus = New DevExpress.Utils.ImageCollection(Me.components)
        Me.XtraMinetraToolBar1 = New LORVAVEX.MINETRA.WinForms.XtraMinetraToolBar()
        Me.MainAlertControl = New DevExpress.XtraBars.Alerter.AlertControl(Me.components)
        Me.MainDefaultLookAndFeel = New DevExpress.LookAndFeel.DefaultLookAndFeel(Me.components)
        Me.ActualTimeTimer = New System.Windows.Forms.Timer(Me.components)
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MainApplicationMenu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LargeImage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SmallImageStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.ApplicationButtonDropDownControl = Me.MainApplicationMenu
        Me.RibbonControl.Images = Me.SmallImageStatus
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.blblForma, Me.blblVersion, Me.blblUsuario, Me.blblProyecto, Me.ProgramMessageBarStaticItem, Me.MailboxBarStaticItem, Me.FlagsBarStaticItem, Me.ProgressBarEditItem, Me.AlertBarStaticItem, Me.ActualTimeBarStaticItem})
        Me.RibbonControl.LargeImages = Me.LargeImage
        Me.RibbonControl.Name = "RibbonControl"
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        '
        'MainApplicationMenu
        '
        Me.MainApplicationMenu.Name = "MainApplicationMenu"
        Me.MainApplicationMenu.Ribbon = Me.RibbonControl
        '
        'RibbonStatusBar
        '
        Me.RibbonStatusBar.ItemLinks.Add(Me.blblForma)
        Me.RibbonStatusBar.ItemLinks.Add(Me.blblVersion)
        Me.RibbonStatusBar.ItemLinks.Add(Me.blblUsuario)
        Me.RibbonStatusBar.ItemLinks.Add(Me.blblProyecto)
        Me.RibbonStatusBar.ItemLinks.Add(Me.ProgramMessageBarStaticItem)
        Me.RibbonStatusBar.ItemLinks.Add(Me.MailboxBarStaticItem)
        Me.RibbonStatusBar.ItemLinks.Add(Me.FlagsBarStaticItem)
        Me.RibbonStatusBar.ItemLinks.Add(Me.ProgressBarEditItem)
        Me.RibbonStatusBar.ItemLinks.Add(Me.AlertBarStaticItem)
        Me.RibbonStatusBar.ItemLinks.Add(Me.ActualTimeBarStaticItem)
        Me.RibbonStatusBar.Name = "RibbonStatusBar"
        Me.RibbonStatusBar.Ribbon = Me.RibbonControl
        '
        'blblForma
        '
        Me.blblForma.Id = 1
        Me.blblForma.Name = "blblForma"
        '
        'blblVersion
        '
        Me.blblVersion.Id = 2
        Me.blblVersion.Name = "blblVersion"
        '
        'blblUsuario
        '
        Me.blblUsuario.Id = 3
        Me.blblUsuario.Name = "blblUsuario"
        '
        'blblProyecto
        '
        Me.blblProyecto.Id = 4
        Me.blblProyecto.Name = "blblProyecto"
        '
        'ProgramMessageBarStaticItem
        '
        Me.ProgramMessageBarStaticItem.Id = 5
        Me.ProgramMessageBarStaticItem.Name = "ProgramMessageBarStaticItem"
        '
        'MailboxBarStaticItem
        '
        Me.MailboxBarStaticItem.Id = 6
        Me.MailboxBarStaticItem.Name = "MailboxBarStaticItem"
        '
        'FlagsBarStaticItem
        '
        Me.FlagsBarStaticItem.Id = 7
        Me.FlagsBarStaticItem.Name = "FlagsBarStaticItem"
        '
        'ProgressBarEditItem
        '
        Me.ProgressBarEditItem.EditWidth = 120
        Me.ProgressBarEditItem.Id = 8
        Me.ProgressBarEditItem.Name = "ProgressBarEditItem"
        Me.ProgressBarEditItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'RepositoryItemProgressBar1
        '
        Me.RepositoryItemProgressBar1.Name = "RepositoryItemProgressBar1"
        '
        'AlertBarStaticItem
        '
        Me.AlertBarStaticItem.Caption = "Alertas"
        Me.AlertBarStaticItem.Description = "Mostrar las alertas"
        Me.AlertBarStaticItem.Id = 9
        Me.AlertBarStaticItem.Name = "AlertBarStaticItem"
        Me.AlertBarStaticItem.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'ActualTimeBarStaticItem
        '
        Me.ActualTimeBarStaticItem.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.ActualTimeBarStaticItem.Id = 10
        Me.ActualTimeBarStaticItem.Name = "ActualTimeBarStaticItem"
        '
        'XtraMinetraToolBar1
        '
        Me.XtraMinetraToolBar1.Dock = System.Windows.Forms.DockStyle.Right
        Me.XtraMinetraToolBar1.Name = "XtraMinetraToolBar1"
        Me.XtraMinetraToolBar1.TabIndex = 1
        '
        'ActualTimeTimer
        '
        Me.ActualTimeTimer.Interval = 1000
        '
        'MinetraMainMenuRibbonMDIForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 500)
        Me.Controls.Add(Me.XtraMinetraToolBar1)
        Me.Controls.Add(Me.RibbonStatusBar)
        Me.Controls.Add(Me.RibbonControl)
        Me.IsMdiContainer = True
        Me.KeyPreview = True
        Me.Name = "MinetraMainMenuRibbonMDIForm"
        Me.Ribbon = Me.RibbonControl
        Me.StatusBar = Me.RibbonStatusBar
        Me.Text = "MinetraMainMenuRibbonMDIForm"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MainApplicationMenu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LargeImage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SmallImageStatus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Protected Friend WithEvents RibbonControl As DevExpress.XtraBars.Ribbon.RibbonControl
    Protected Friend WithEvents MainApplicationMenu As DevExpress.XtraBars.Ribbon.ApplicationMenu
    Protected Friend WithEvents RibbonStatusBar As DevExpress.XtraBars.Ribbon.RibbonStatusBar
    Protected Friend WithEvents blblForma As DevExpress.XtraBars.BarStaticItem
    Protected Friend WithEvents blblVersion As DevExpress.XtraBars.BarStaticItem
    Protected Friend WithEvents blblUsuario As DevExpress.XtraBars.BarStaticItem
    Protected Friend WithEvents blblProyecto As DevExpress.XtraBars.BarStaticItem
    Protected Friend WithEvents ProgramMessageBarStaticItem As DevExpress.XtraBars.BarStaticItem
    Protected Friend WithEvents MailboxBarStaticItem As DevExpress.XtraBars.BarStaticItem
    Protected Friend WithEvents FlagsBarStaticItem As DevExpress.XtraBars.BarStaticItem
    Protected Friend WithEvents ProgressBarEditItem As DevExpress.XtraBars.BarEditItem
    Protected Friend WithEvents RepositoryItemProgressBar1 As DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
    Protected Friend WithEvents AlertBarStaticItem As DevExpress.XtraBars.BarStaticItem
    Protected Friend WithEvents ActualTimeBarStaticItem As DevExpress.XtraBars.BarStaticItem
    Protected Friend WithEvents LargeImage As DevExpress.Utils.ImageCollection
    Protected Friend WithEvents SmallImageStatus As DevExpress.Utils.ImageCollection
    Protected Friend WithEvents XtraMinetraToolBar1 As LORVAVEX.MINETRA.WinForms.XtraMinetraToolBar
    Protected Friend WithEvents MainAlertControl As DevExpress.XtraBars.Alerter.AlertControl
    Protected Friend WithEvents MainDefaultLookAndFeel As DevExpress.LookAndFeel.DefaultLookAndFeel
    Private WithEvents ActualTimeTimer As System.Windows.Forms.Timer

End Class
End Namespace
